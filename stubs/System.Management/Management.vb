' Replacement for WMI (System.Management) as EvreTec uses it: the class Win32_OperatingSystem,
' whose one instance is this machine's operating system, its Caption read from /etc/os-release.
Imports System.IO

Namespace System.Management

    Public Class ManagementObject
        Private ReadOnly m_Properties As Dictionary(Of String, Object)

        Friend Sub New(ByVal properties As Dictionary(Of String, Object))
            m_Properties = properties
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                ' Only Caption exists here, so another name throws KeyNotFoundException. WMI's
                ' Win32_OperatingSystem has many properties and raises ManagementException for an
                ' unknown one.
                Return m_Properties(propertyName)
            End Get
        End Property
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementClass
        Private ReadOnly m_Path As String

        Public Sub New(ByVal path As String)
            m_Path = path
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            If m_Path <> "Win32_OperatingSystem" Then Throw New ManagementException("Invalid class " & m_Path)
            Dim instances As New ManagementObjectCollection
            instances.Add(New ManagementObject(New Dictionary(Of String, Object) From {{"Caption", OsCaption()}}))
            Return instances
        End Function

        ' PRETTY_NAME, else NAME, from os-release; the kernel's own name where neither is found.
        Private Shared Function OsCaption() As String
            Dim values As New Dictionary(Of String, String)
            For Each file As String In {"/etc/os-release", "/usr/lib/os-release"}
                If Not IO.File.Exists(file) Then Continue For
                For Each line As String In IO.File.ReadAllLines(file)
                    Dim eq As Integer = line.IndexOf("="c)
                    If eq > 0 Then values(line.Substring(0, eq)) = line.Substring(eq + 1).Trim(""""c, "'"c)
                Next
                Exit For
            Next
            If values.ContainsKey("PRETTY_NAME") Then Return values("PRETTY_NAME")
            If values.ContainsKey("NAME") Then Return values("NAME")
            Return Environment.OSVersion.VersionString
        End Function
    End Class

    Public Class ManagementException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
