Imports EvreTec

''' <summary>The jobs that rest on the Windows services: settings, folder search, the OS caption.</summary>
<TestFixture>
Public Class ServicesTests
    Inherits MainWindowTest

    <Test>
    Public Sub OutputFolderAndTickAreKeptInSetDefaultIni()
        Dim main = OpenMain()
        ' The folder window starts at this preset path, so OK picks Work.
        main.FolderBrowserDialog1.SelectedPath = Work
        Dialogs.Answer(Dialogs.Press("OK"))
        main.cmd_SetFol.PerformClick()
        Assert.AreEqual(Work, main.Text1.Text)
        main.SaveCheck.Checked = True
        Assert.IsFalse(main.Text1.Enabled)
        ' SetUp deleted SetDefault.ini, so this file holds only the folder and the tick stored as
        ' 1. Opening the window again reads both back, and clearing the tick enables the folder
        ' box again.
        main.Cmd_Cancel1.PerformClick()
        Assert.AreEqual("[SetSave]" & vbCrLf & "SavePath=" & Work & vbCrLf & "SaveCheck=1" & vbCrLf, IniText())

        main = OpenMain()
        Assert.AreEqual(Work, main.Text1.Text)
        Assert.IsTrue(main.SaveCheck.Checked)
        main.SaveCheck.Checked = False
        Assert.IsTrue(main.Text1.Enabled)
    End Sub

    <Test>
    Public Sub LoginSettingsKeepThePasswordUnreadableInTheirFile()
        Dim main = OpenMain()
        Dim file As String = Path.Combine(My.Application.Info.DirectoryPath, "PDMW_Property_P.ini")
        ' The file is seeded with a plain password, which the first window shows. The typed
        ' password must not reach the file as plain text, yet the next window shows it again.
        IO.File.WriteAllText(file, "[LogIn]" & vbCrLf & "Password=old" & vbCrLf)
        Dim shown As New List(Of String)
        Dialogs.Answer(Sub(f)
                           Dim login = CType(f, frmLogin2)
                           shown.Add(login.txtPW.Text)
                           login.txtUser.Text = "user1"
                           login.txtPW.Text = "pass-word"
                           login.cmdOK.PerformClick()
                       End Sub)
        main.m4.PerformClick()
        Dialogs.Answer(Sub(f)
                           shown.Add(CType(f, frmLogin2).txtPW.Text)
                           CType(f, frmLogin2).cmdCancel.PerformClick()
                       End Sub)
        main.m4.PerformClick()
        StringAssert.Contains("User=user1", IO.File.ReadAllText(file))
        StringAssert.DoesNotContain("pass-word", IO.File.ReadAllText(file))
        CollectionAssert.AreEqual({"old", "pass-word"}, shown)
    End Sub

    <Test>
    Public Sub FolderAddSearchesSubfoldersOnlyOnYes()
        Dim main = OpenMain()
        main.FolderBrowserDialog1.SelectedPath = Work
        ' Answers go to windows in the order they appear: first the subfolder question, then the
        ' folder window. With No, only a.sldprt and b.SLDASM are listed, and ~$c.sldprt and d.txt
        ' are skipped.
        Dialogs.Answer(Dialogs.Press("No"), Dialogs.Press("OK"))
        main.m21B.PerformClick()
        CollectionAssert.AreEqual({"a.sldprt|" & Work & "|3　KB", "b.SLDASM|" & Work & "|1　KB"}, Rows(main))
        Assert.IsTrue(main.m16.Enabled)

        ' With Yes, a, b and e are added to the two rows already listed, five rows in all, because
        ' repeats are kept. Cancel on the folder window adds nothing.
        Dialogs.Answer(Dialogs.Press("Yes"), Dialogs.Press("OK"))
        main._Toolbar1_Button5.PerformClick()
        Assert.AreEqual("e.sldprt|" & Path.Combine(Work, "sub") & "|2　KB", Rows(main).Last())
        Assert.AreEqual(5, main.ListView1.Items.Count)
        Dialogs.Answer(Dialogs.Press("Yes"), Dialogs.Press("Cancel"))
        main.P21B.PerformClick()
        Assert.AreEqual(5, main.ListView1.Items.Count)
    End Sub

    <Test>
    Public Sub ConvertNeedsRowsAndAFolderAndSizesItsWindowByTheOsCaption()
        Dim main = OpenMain()
        Dim size As Drawing.Size
        ' The answers dismiss the no-rows message, then the no-folder message, then the settings
        ' window after its size is recorded.
        Dialogs.Answer(Dialogs.Press("OK"), Dialogs.Press("OK"), Sub(f)
                                                                     size = f.Size
                                                                     Dialogs.Press("キャンセル")(f)
                                                                 End Sub)
        ' Calling the handler directly reaches the no-rows message without going through the item.
        main.m16_Click(main.m16, EventArgs.Empty)
        Drop(main, "a.sldprt")
        main.m16.PerformClick()
        main.Text1.Text = Work
        main._Toolbar1_Button7.PerformClick()
        StringAssert.EndsWith("ファイルを選択して下さい。", Dialogs.Seen(0))
        StringAssert.EndsWith("登録先フォルダを指定してください。", Dialogs.Seen(1))
        StringAssert.StartsWith("変換設定", Dialogs.Seen(2))
        ' This machine's caption, "Debian GNU/Linux ...", has no "10 ": the smaller layout.
        Assert.AreEqual(New Drawing.Size(420, 480), size)
        ' Cancelling the settings window leaves no Format3D entry in SetDefault.ini.
        Assert.IsFalse(File.Exists(Ini) AndAlso IniText().Contains("Format3D"))
    End Sub
End Class
