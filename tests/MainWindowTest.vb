Imports SolidWorks.Interop.sldworks
Imports EvreTec

''' <summary>
''' Tests of the main window, opened as PririmexRH3D opens it once past the licence check, with
''' a CAD application of revision 31 and a folder of sample files.
''' </summary>
Public MustInherit Class MainWindowTest
    Protected App As SldWorks
    Protected Work As String
    Protected Ini As String

    <SetUp>
    Public Sub OpenBehindTheLicenceCheck()
        Ini = Path.Combine(My.Application.Info.DirectoryPath, "SetDefault.ini")
        File.Delete(Ini)
        Work = Path.Combine(Path.GetTempPath(), "evretec-test")
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Path.Combine(Work, "sub"))
        File.WriteAllBytes(Path.Combine(Work, "a.sldprt"), New Byte(2999) {})
        File.WriteAllBytes(Path.Combine(Work, "b.SLDASM"), New Byte(1023) {})
        File.WriteAllBytes(Path.Combine(Work, "~$c.sldprt"), New Byte(9) {})
        File.WriteAllBytes(Path.Combine(Work, "d.txt"), New Byte(9) {})
        File.WriteAllBytes(Path.Combine(Work, "sub", "e.sldprt"), New Byte(2047) {})
        App = New SldWorks("31.0.0")
        ConvertFile.swApplication = App
        ConvertFile.g_SWVer = 31
        Dialogs.Seen.Clear()
    End Sub

    <TearDown>
    Public Sub CloseTheWindow()
        ConvertFile.g_LoadSW1 = False
        ConvertFile.Frm_Main.Dispose()
    End Sub

    ''' <summary>Opens the main window as PririmexRH3D does, past its licence check.</summary>
    Friend Function OpenMain() As Frm_初期画面
        ConvertFile.g_LoadSW1 = False
        Dim main As Frm_初期画面 = ConvertFile.Frm_Main
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Drops these files on the list.</summary>
    Friend Sub Drop(ByVal main As Frm_初期画面, ByVal ParamArray names As String())
        Dim data As New DataObject(DataFormats.FileDrop, names.Select(Function(n) Path.Combine(Work, n)).ToArray())
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(main.ListView1, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    Friend Shared Function Rows(ByVal main As Frm_初期画面) As String()
        Return main.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

    ''' <summary>Types these names into a file window and presses its button.</summary>
    Protected Shared Function Choose(ByVal button As String, ByVal ParamArray paths As String()) As Action(Of Form)
        Return Sub(f)
                   Dim box As ComboBox = Dialogs.FindAll(Of ComboBox)(f)(1)
                   box.Text = If(paths.Length = 1, paths(0), String.Join(" ", paths.Select(Function(p) """" & p & """")))
                   Dialogs.Press(button)(f)
               End Sub
    End Function

    Protected Function IniText() As String
        Return File.ReadAllText(Ini)
    End Function
End Class
