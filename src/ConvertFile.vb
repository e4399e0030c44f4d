Option Strict Off
Option Explicit On
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

''' <summary>
''' What the add-in's parts share: the CAD application given to ConnectToSW, the main window and
''' the conversion of one file.
''' </summary>
Module ConvertFile
    Public swApplication As SldWorks
    Public swDoc As ModelDoc2
    Public g_SWVer As Double
    Public g_LoadSW As Boolean
    Public g_LoadSW1 As Boolean
    Public g_AddinMenuSW As Integer
    Public g_Mono As Boolean
    ''' <summary>The conversion log, opened by Frm_TIFOption.OkCmd_Click.</summary>
    Public FileNo As Integer

    Private m_Frm_Main As Frm_初期画面

    ''' <summary>The one main window, kept between runs; a size not yet kept is its smallest.</summary>
    Public ReadOnly Property Frm_Main() As Frm_初期画面
        Get
            If m_Frm_Main Is Nothing OrElse m_Frm_Main.IsDisposed Then
                m_Frm_Main = New Frm_初期画面
                ' Mono does not hold a form to its MinimumSize, so a run's first opening starts there.
                If g_Width = 0 Then g_Width = m_Frm_Main.MinimumSize.Width
                If g_Height = 0 Then g_Height = m_Frm_Main.MinimumSize.Height
            End If
            Return m_Frm_Main
        End Get
    End Property

    ''' <summary>
    ''' Converts Dst (the source file's path) into the folder Dsc (ending in "\") as Src_temp cut
    ''' at its last dot plus Dstyle; eDrawings gives .easm for an assembly. Returns 1 when saved,
    ''' 0 when the file could not be opened or saved, 3 when the CAD application raises an error.
    ''' </summary>
    Public Function Make_3D(ByVal Dst As String, ByVal Dsc As String, ByVal Src_temp As String, ByVal Dstyle As String) As Integer
        Dim lErr, lWarn As Integer
        Dim OutFile As String = ""
        Dim Saved As Boolean

        Try
            If UCase(Right(Dst, 7)) = ".SLDPRT" Then
                swDoc = swApplication.OpenDoc6(Dst, swDocumentTypes_e.swDocPART, 1, "", lErr, lWarn)
            Else
                swDoc = swApplication.OpenDoc6(Dst, swDocumentTypes_e.swDocASSEMBLY, 1, "", lErr, lWarn)
                If Dstyle = ".eprt" Then Dstyle = ".easm"
            End If
            If Not swDoc Is Nothing Then
                OutFile = Dsc & Left(Src_temp, InStrRev(Src_temp, ".") - 1) & Dstyle
                Saved = swDoc.SaveAs4(OutFile, 0, 1, lErr, lWarn)
                swApplication.CloseDoc(swDoc.GetTitle())
                swDoc = Nothing
            End If
        Catch
            Return 3
        End Try

        If Saved Then
            PrintLine(FileNo, Dst & "　OK　" & OutFile)
            Return 1
        End If
        PrintLine(FileNo, Dst & "　NG")
        Return 0
    End Function

End Module
