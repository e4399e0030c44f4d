' Replacement for the Windows Scripting.FileSystemObject as EvreTec uses it: GetFolder, CreateFolder,
' a folder's Files, SubFolders, Path and Name, and a file's Name, over the real file system.
' Windows paths with "\" are accepted; entries come in name order, as on Windows.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        ''' <summary>Raises an error when the folder does not exist.</summary>
        Public Function GetFolder(ByVal FolderPath As String) As Folder
            Dim info As New DirectoryInfo(LocalPath(FolderPath))
            If Not info.Exists Then Throw New DirectoryNotFoundException("Path not found: " & FolderPath)
            Return New Folder(info)
        End Function

        Public Function CreateFolder(ByVal Path As String) As Folder
            Dim info As New DirectoryInfo(LocalPath(Path))
            If info.Exists Then Throw New IOException("File already exists: " & Path)
            info.Create()
            Return New Folder(info)
        End Function

        Friend Shared Function LocalPath(ByVal path As String) As String
            Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class Folder
        Private ReadOnly m_Info As DirectoryInfo

        Friend Sub New(ByVal info As DirectoryInfo)
            m_Info = info
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return m_Info.FullName.TrimEnd(IO.Path.DirectorySeparatorChar)
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return m_Info.Name
            End Get
        End Property

        Public ReadOnly Property Files As List(Of File)
            Get
                Return m_Info.GetFiles().OrderBy(Function(f) f.Name, StringComparer.OrdinalIgnoreCase).Select(Function(f) New File(f)).ToList()
            End Get
        End Property

        Public ReadOnly Property SubFolders As List(Of Folder)
            Get
                Return m_Info.GetDirectories().OrderBy(Function(d) d.Name, StringComparer.OrdinalIgnoreCase).Select(Function(d) New Folder(d)).ToList()
            End Get
        End Property
    End Class

    Public Class File
        Private ReadOnly m_Info As FileInfo

        Friend Sub New(ByVal info As FileInfo)
            m_Info = info
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_Info.Name
            End Get
        End Property
    End Class

End Namespace
