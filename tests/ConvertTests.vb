Imports EvreTec

''' <summary>変換実行: the options window and the conversion run.</summary>
<TestFixture>
Public Class ConvertTests
    Inherits MainWindowTest

    Private Out As String
    Private Log As String

    <SetUp>
    Public Sub NoLogYet()
        Out = Path.Combine(Work, "out")
        ' The log lies beside the test assembly. It is deleted before each test so that tests can
        ' assert whether a run wrote it at all.
        Log = Path.Combine(My.Application.Info.DirectoryPath, "連続変換.log")
        File.Delete(Log)
    End Sub

    ''' <summary>A window with these rows and the output folder Out.</summary>
    Private Function MainWith(ByVal ParamArray names As String()) As Frm_初期画面
        Dim main = OpenMain()
        Drop(main, names)
        main.Text1.Text = Out
        Return main
    End Function

    ''' <summary>
    ''' Converts through the options window, set as given, then answers the windows after it. When
    ''' the window is still open after OK (the run did not start), it is cancelled.
    ''' </summary>
    Private Sub Convert(ByVal main As Frm_初期画面, ByVal setOptions As Action(Of Frm_TIFOption), ByVal ParamArray after As Action(Of Form)())
        ' Runs as the options window's answer. It applies the settings and presses OK. If OK left
        ' the window open, Cancel closes it so the modal dialog does not hang the test.
        Dim options As Action(Of Form) = Sub(f)
                                             setOptions(CType(f, Frm_TIFOption))
                                             CType(f, Frm_TIFOption).OkCmd.PerformClick()
                                             If f.Visible Then CType(f, Frm_TIFOption).CancelCmd.PerformClick()
                                         End Sub
        ' Dialogs takes the answers in order: first the options window, then each window the run
        ' shows afterwards.
        Dialogs.Answer({options}.Concat(after).ToArray())
        main.m16.PerformClick()
    End Sub

    Private Function Output(ByVal name As String) As String
        Return File.ReadAllText(Path.Combine(Out, name))
    End Function

    Private Shared Function Results(ByVal main As Frm_初期画面) As String()
        ' Column 3 of each row holds the result: "OK", "NG", or "" when the row was not converted.
        Return main.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(3).Text).ToArray()
    End Function

    <Test>
    Public Sub OptionsWindowSwitchesPanelsAndChoicesAndCancelConvertsNothing()
        Dim main = MainWith("a.sldprt")
        Dim seen As New List(Of Boolean)
        Dialogs.Answer(Sub(f)
                           Dim o = CType(f, Frm_TIFOption)
                           o.OP_6.PerformClick()
                           seen.AddRange({o.F_EDRAW3.Visible, o.F_IGES.Visible})
                           o.eDrawCk34.Checked = True
                           seen.AddRange({o.eDrawOpt1.Enabled, o.eDrawOpt2.Enabled, o.eDrawCk35.Enabled})
                           o.eDrawCk34.Checked = False
                           seen.Add(o.eDrawCk35.Enabled)
                           o.OP_7.PerformClick()
                           seen.AddRange({o.F_PARA.Visible, o.F_EDRAW3.Visible})
                           o.OP_8.PerformClick()
                           seen.Add(o.F_STEP.Visible)
                           o.OBStep2.PerformClick()
                           seen.Add(o.CKStep.Enabled)
                           o.OBStep1.PerformClick()
                           seen.Add(o.CKStep.Enabled)
                           o.Cb_StepV.SelectedItem = "AP214"
                           seen.Add(o.CkStep1.Enabled)
                           o.OP_5.PerformClick()
                           seen.AddRange({o.F_IGES.Visible, o.F_STEP.Visible})
                           o.Ch_Solid.Checked = False
                           o.Ch_Wire.Checked = False
                           seen.AddRange({o.Cmb_Solid.Enabled, o.Cmb_Surface.Enabled, o.Cmb_Wire.Enabled})
                           o.Ch_Solid.Checked = True
                           seen.Add(o.Cmb_Solid.Enabled)
                           o.CancelCmd.PerformClick()
                       End Sub)
        main.m16.PerformClick()
        ' Traced in order: eDrawings panel shown and IGES hidden. Check 34 enables both eDrawings
        ' options and check 35, and unchecking it disables 35 again. Parasolid is shown and
        ' eDrawings hidden, then STEP is shown. The second STEP option enables CKStep and the
        ' first disables it. AP214 leaves CkStep1 disabled. IGES is shown and STEP hidden. With
        ' solid and wire unchecked, all three combos are disabled, the surface one too. Checking
        ' solid again re-enables its combo.
        CollectionAssert.AreEqual({True, False, True, True, True, False, True, False, True, True, False, False, True, False, False, False, False, True}, seen)
        ' Cancel must leave no log and must not create the output folder.
        Assert.IsFalse(File.Exists(Log) OrElse Directory.Exists(Out))
    End Sub

    <Test>
    Public Sub IgesRunConvertsEveryRowIntoACreatedFolderAndLogsIt()
        Dim main = MainWith("a.sldprt", "b.SLDASM")
        Dim during As New List(Of String)
        ' Records, at each document load, the working directory and whether the progress message
        ' is showing, to check both during the run.
        AddHandler App.DocumentLoadNotify, Sub(title, path) during.Add(App.GetCurrentWorkingDirectory() & "|" & main.T_Msg.Visible)
        Dim before As String = App.GetCurrentWorkingDirectory()
        Convert(main, Sub(o)
                          o.OP_5.PerformClick()
                          o.Cmb_Solid.Text = "境界ｻｰﾌｪｽ"
                          o.Cmb_Wire.Text = "B-スプライン"
                      End Sub, Dialogs.Press("No"))

        StringAssert.Contains("format=IGES", Output("a.igs"))
        ' The stub writes the preferences set during the run into each output, so this checks that
        ' the IGES choices were applied before saving.
        StringAssert.Contains("integer 83=4", Output("a.igs"))
        StringAssert.Contains("source=" & Work & "\b.SLDASM", Output("b.igs"))
        CollectionAssert.AreEqual({"OK", "OK"}, Results(main))
        Dim lines = File.ReadAllLines(Log)
        ' The four log lines are the start line, one line for each of the two rows, and the end
        ' line.
        Assert.AreEqual(4, lines.Length)
        StringAssert.EndsWith("変換開始", lines(0))
        StringAssert.EndsWith("a.sldprt　OK　" & Out & "\a.igs", lines(1))
        StringAssert.EndsWith("変換終了", lines(3))
        ' Seen(0) is the options window, so the message at the end of the run is Seen(1).
        StringAssert.Contains("変換正常終了", Dialogs.Seen(1))
        ' While each file loads, the working directory is the output folder and T_Msg is visible.
        ' The next asserts show that both are restored afterwards.
        CollectionAssert.AreEqual({Out & "|True", Out & "|True"}, during)
        Assert.AreEqual(before, App.GetCurrentWorkingDirectory())
        Assert.IsFalse(main.T_Msg.Visible)
        Assert.IsTrue(main.m22.Enabled AndAlso main.Toolbar1.Items(7).Enabled)
        StringAssert.Contains("Format3D=6", IniText())
        ' The two combo texts chosen are kept in the INI in this order, and IGESCmb3 is written
        ' empty.
        StringAssert.Contains("IGESCmb1=境界ｻｰﾌｪｽ" & vbCrLf & "IGESCmb2=B-スプライン" & vbCrLf & "IGESCmb3=", IniText())
    End Sub

    <Test>
    Public Sub ParasolidVersionIsAppliedKeptAndShownAgain()
        Dim main = MainWith("a.sldprt")
        Convert(main, Sub(o)
                          o.OP_7.PerformClick()
                          o.ParaVerC.Text = "23.0"
                      End Sub, Dialogs.Press("No"))
        ' The chosen "23.0" is applied as 230, matching the stub's schema values of version times
        ' ten.
        StringAssert.Contains("integer 89=230", Output("a.x_t"))
        StringAssert.Contains("Format3D=8", IniText())
        StringAssert.Contains("PARAVER=23.0", IniText())

        Dim shown As New List(Of String)
        Dim look As Action(Of Form) = Sub(f)
                                          Dim o = CType(f, Frm_TIFOption)
                                          shown.Add(o.ParaVerC.Text & " " & o.OP_7.Checked & " " & o.F_PARA.Visible)
                                          o.CancelCmd.PerformClick()
                                      End Sub
        Dialogs.Answer(look)
        main.m16.PerformClick()
        ' A stored PARAVER that the list does not offer, such as 99.9, is shown as 26.0 when the
        ' window opens again.
        GetIniInfo.WriteValueString("Option", "PARAVER", "99.9", Ini)
        Dialogs.Answer(look)
        main.m16.PerformClick()
        CollectionAssert.AreEqual({"23.0 True True", "26.0 True True"}, shown)
    End Sub

    <Test>
    Public Sub EDrawingsGivesEprtForAPartAndEasmForAnAssembly()
        Dim main = MainWith("a.sldprt", "b.SLDASM")
        Convert(main, Sub(o) o.OP_6.PerformClick(), Dialogs.Press("No"))
        StringAssert.Contains("format=eDrawings", Output("a.eprt"))
        StringAssert.Contains("format=eDrawings", Output("b.easm"))
    End Sub

    <Test>
    Public Sub StepAp214SetsItsSchema()
        Dim main = MainWith("a.sldprt")
        Convert(main, Sub(o)
                          o.OP_8.PerformClick()
                          o.Cb_StepV.SelectedItem = "AP214"
                      End Sub, Dialogs.Press("No"))
        ' AP214 sets preference 75 to 214.
        StringAssert.Contains("integer 75=214", Output("a.step"))
        StringAssert.Contains("STEPVER=AP214", IniText())
    End Sub

    <Test>
    Public Sub AMissingFileIsNgAndTheOthersAreConverted()
        Dim main = MainWith("a.sldprt", "b.SLDASM")
        File.Delete(Path.Combine(Work, "a.sldprt"))
        Convert(main, Sub(o) o.OP_5.PerformClick(), Dialogs.Press("No"))
        CollectionAssert.AreEqual({"NG", "OK"}, Results(main))
        Assert.IsTrue(File.Exists(Path.Combine(Out, "b.igs")))
        StringAssert.EndsWith("a.sldprt　NG", File.ReadAllLines(Log)(1))
        StringAssert.Contains("変換に失敗したファイルがあります", Dialogs.Seen(1))
    End Sub

    <Test>
    Public Sub ARowWithNoFolderIsSkippedUnmarked()
        Dim main = MainWith("a.sldprt", "b.SLDASM")
        ' A row whose folder column is blank is passed over: its result stays "" and the run still
        ' reports a normal end.
        main.ListView1.Items(0).SubItems(1).Text = ""
        Convert(main, Sub(o) o.OP_5.PerformClick(), Dialogs.Press("No"))
        CollectionAssert.AreEqual({"", "OK"}, Results(main))
        StringAssert.Contains("変換正常終了", Dialogs.Seen(1))
    End Sub

    <Test>
    Public Sub ACadErrorStopsTheRunAndGivesTheWindowBack()
        Dim main = MainWith("a.sldprt", "b.SLDASM")
        main.m22.Enabled = False
        Dim before As String = App.GetCurrentWorkingDirectory()
        ' A COMException from inside OpenDoc6 reaches Make_3D's Catch, which returns 3. The run
        ' stops before marking any row, even the first. The working directory, the progress
        ' message and m22 must all be restored.
        AddHandler App.DocumentLoadNotify, Sub(title, path) Throw New Runtime.InteropServices.COMException("gone", -2147417848)
        ' No answer follows the options window because an aborted run is expected to show no
        ' closing dialog.
        Convert(main, Sub(o) o.OP_5.PerformClick())
        CollectionAssert.AreEqual({"", ""}, Results(main))
        Assert.AreEqual(before, App.GetCurrentWorkingDirectory())
        Assert.IsFalse(main.T_Msg.Visible)
        Assert.IsTrue(main.m22.Enabled)
    End Sub

    <Test>
    Public Sub SavingBesideTheSourcesUsesEachRowsFolderAndNeedsOne()
        ' The second row's source lies in a subfolder. With SaveCheck set, each output must appear
        ' beside its own source rather than in Out.
        Dim main = MainWith("a.sldprt", "sub/e.sldprt")
        main.SaveCheck.Checked = True
        Convert(main, Sub(o) o.OP_7.PerformClick(), Dialogs.Press("No"))
        Assert.IsTrue(File.Exists(Path.Combine(Work, "a.x_t")))
        Assert.IsTrue(File.Exists(Path.Combine(Work, "sub", "e.x_t")))

        main.ListView1.Items(0).SubItems(1).Text = ""
        File.Delete(Log)
        ' A blank folder column with SaveCheck set must bring up the warning and stop before the
        ' log is opened.
        Convert(main, Sub(o) o.OP_8.PerformClick(), Dialogs.Press("OK"))
        StringAssert.StartsWith("保存先警告", Dialogs.Seen.Last())
        Assert.IsFalse(File.Exists(Log))
    End Sub

    <Test>
    Public Sub ExistingOutputsAreOverwrittenAfterOneQuestionOrNothingIsConverted()
        Directory.CreateDirectory(Out)
        File.WriteAllText(Path.Combine(Out, "a.igs"), "old")
        File.WriteAllText(Path.Combine(Out, "b.igs"), "old")
        Dim main = MainWith("a.sldprt", "b.SLDASM")
        ' Cancel on the overwrite question aborts the run after one more message. The existing
        ' outputs keep "old", and no log is written.
        Convert(main, Sub(o) o.OP_5.PerformClick(), Dialogs.Press("Cancel"), Dialogs.Press("OK"))
        StringAssert.Contains("変換先に同名ファイルが存在します。", Dialogs.Seen(1))
        StringAssert.EndsWith("変換を中止しました。", Dialogs.Seen(2))
        Assert.AreEqual("old", Output("a.igs"))
        Assert.IsFalse(File.Exists(Log))

        Convert(main, Sub(o) o.OP_5.PerformClick(), Dialogs.Press("OK"), Dialogs.Press("No"))
        ' Seen is not cleared between the two runs, so the second run's messages are at indexes 3
        ' to 5.
        StringAssert.Contains("変換先に同名ファイルが存在します。", Dialogs.Seen(4))
        StringAssert.Contains("変換正常終了", Dialogs.Seen(5))
        StringAssert.Contains("format=IGES", Output("a.igs"))
        StringAssert.Contains("format=IGES", Output("b.igs"))
    End Sub

    <Test>
    Public Sub YesAtTheEndOpensTheLogThroughShellExecute()
        Dim opener As String = Path.Combine(Work, "bin")
        Dim opened As String = Path.Combine(Work, "opened.txt")
        Directory.CreateDirectory(opener)
        ' A fake xdg-open, put first on PATH, writes the path it is given to opened.txt. Opening
        ' the log with ShellExecute therefore leaves a trace the test can read.
        File.WriteAllText(Path.Combine(opener, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(opener, "xdg-open")).WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", opener & ":" & oldPath)
        Try
            Dim main = MainWith("a.sldprt")
            Convert(main, Sub(o) o.OP_5.PerformClick(), Dialogs.Press("Yes"))
            ' The opener runs in its own process, so the test polls for up to 50 × 100 ms = 5
            ' seconds.
            For i = 1 To 50
                If File.Exists(opened) AndAlso File.ReadAllText(opened) <> "" Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' echo appends a newline, hence Log & vbLf.
            Assert.AreEqual(Log & vbLf, File.ReadAllText(opened))
        Finally
            ' PATH is restored even on failure, so later tests do not run the fake opener.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub
End Class
