Imports EvreTec

''' <summary>The main window's list: add, drop, sets, new, release, sort, open in CAD, close.</summary>
<TestFixture>
Public Class ListTests
    Inherits MainWindowTest

    <Test>
    Public Sub AddFilesByMenuToolbarAndContextMenu()
        Dim main = OpenMain()
        Dim startedIn As String = Nothing
        ' Both paths go into the file window's box as quoted names. The rows show each file's
        ' name, folder and size, with a full-width space before KB: 3000 bytes show as 3 KB and
        ' 1024 bytes as 1 KB.
        Dialogs.Answer(Choose("Open", Path.Combine(Work, "a.sldprt"), Path.Combine(Work, "b.SLDASM")))
        main.M21.PerformClick()
        CollectionAssert.AreEqual({"a.sldprt|" & Work & "|3　KB", "b.SLDASM|" & Work & "|1　KB"}, Rows(main))
        Assert.IsTrue(main.m14.Enabled AndAlso main.m16.Enabled AndAlso main.Toolbar1.Items(7).Enabled)
        Assert.AreEqual("[新規変換セット]", main.Label3.Text)
        StringAssert.Contains("FileFol=" & Work, IniText())

        ' The answer reads InitialDirectory while the file window is open, to check that it starts
        ' in the folder saved as FileFol by the first add.
        Dialogs.Answer(Sub(f)
                           startedIn = main.OpenFileDialog1.InitialDirectory
                           Choose("Open", Path.Combine(Work, "sub", "e.sldprt"))(f)
                       End Sub)
        main._Toolbar1_Button4.PerformClick()
        Assert.AreEqual(Work, startedIn)
        ' Cancel adds nothing, so the count stays at three, and FileFol keeps the sub folder of
        ' the file chosen last.
        Dialogs.Answer(Dialogs.Press("Cancel"))
        main.P21.PerformClick()
        Assert.AreEqual(3, main.ListView1.Items.Count)
        StringAssert.Contains("FileFol=" & Path.Combine(Work, "sub"), IniText())
    End Sub

    <Test>
    Public Sub DroppedFilesAreAddedAndFoldersSkipped()
        Dim main = OpenMain()
        ' The folder and d.txt are skipped, so only b.SLDASM and e.sldprt become rows, each listed
        ' with its own folder.
        Drop(main, "sub", "d.txt", "b.SLDASM", "sub/e.sldprt")
        CollectionAssert.AreEqual({"b.SLDASM|" & Work & "|1　KB", "e.sldprt|" & Path.Combine(Work, "sub") & "|2　KB"}, Rows(main))
        Assert.IsTrue(main.m16.Enabled)
    End Sub

    <Test>
    Public Sub NewSetAsksBeforeClearing()
        Dim main = OpenMain()
        main.m11.PerformClick()
        Assert.AreEqual(0, Dialogs.Seen.Count)
        Drop(main, "a.sldprt")
        ' No keeps the row. Nothing was asked on the empty list, so the question answered Yes is
        ' the second window seen.
        Dialogs.Answer(Dialogs.Press("No"))
        main._Toolbar1_Button1.PerformClick()
        Assert.AreEqual(1, main.ListView1.Items.Count)
        Dialogs.Answer(Dialogs.Press("Yes"))
        main.m11.PerformClick()
        StringAssert.EndsWith("全リストをクリアしますか", Dialogs.Seen(1))
        Assert.AreEqual(0, main.ListView1.Items.Count)
        Assert.IsFalse(main.m14.Enabled OrElse main.m16.Enabled OrElse main.Toolbar1.Items(2).Enabled)
        Assert.AreEqual("[新規変換セット]", main.Label3.Text)
    End Sub

    <Test>
    Public Sub SetsAreSavedAndOpenedAppendedOrReplacing()
        Dim main = OpenMain()
        Drop(main, "a.sldprt", "b.SLDASM")
        Dim setFile As String = Path.Combine(Work, "set1.lst")
        ' Saving writes one line per row with the quoted name, folder and size, separated by
        ' commas. The label then shows the set file's name without its extension.
        Dialogs.Answer(Choose("Save", setFile))
        main.m14.PerformClick()
        CollectionAssert.AreEqual({"""a.sldprt"",""" & Work & """,""3　KB""", """b.SLDASM"",""" & Work & """,""1　KB"""}, File.ReadAllLines(setFile))
        Assert.AreEqual("[set1]", main.Label3.Text)
        StringAssert.Contains("ListPath=" & Work, IniText())

        ' Answering Yes appends the set's two rows to the two already listed and resets the label
        ' to a new set. Answering No replaces the list and names the set again.
        Dialogs.Answer(Choose("Open", setFile), Dialogs.Press("Yes"))
        main.m13.PerformClick()
        Assert.AreEqual(4, main.ListView1.Items.Count)
        Assert.AreEqual("[新規変換セット]", main.Label3.Text)
        Dialogs.Answer(Choose("Open", setFile), Dialogs.Press("No"))
        main._Toolbar1_Button2.PerformClick()
        CollectionAssert.AreEqual({"a.sldprt|" & Work & "|3　KB", "b.SLDASM|" & Work & "|1　KB"}, Rows(main))
        Assert.AreEqual("[set1]", main.Label3.Text)
    End Sub

    <Test>
    Public Sub ReleaseRemovesTheSelectedRows()
        Dim main = OpenMain()
        ' Releasing rows 0 and 1 together leaves only e.sldprt. Releasing that row empties the
        ' list, which disables the release item and toolbar items 6 and 7.
        Drop(main, "a.sldprt", "b.SLDASM", "sub/e.sldprt")
        main.ListView1.Items(0).Selected = True
        main.ListView1.Items(1).Selected = True
        main.m22.PerformClick()
        CollectionAssert.AreEqual({"e.sldprt"}, main.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        main.ListView1.Items(0).Selected = True
        main.P22.PerformClick()
        Assert.AreEqual(0, main.ListView1.Items.Count)
        Assert.IsFalse(main.m22.Enabled OrElse main.Toolbar1.Items(6).Enabled OrElse main.Toolbar1.Items(7).Enabled)
    End Sub

    <Test>
    Public Sub ColumnClickTogglesTheOrder()
        Dim main = OpenMain()
        Drop(main, "b.SLDASM", "sub/e.sldprt", "a.sldprt")
        ' OnColumnClick is protected, so it is called by reflection. From b, e, a, column 1 sorts
        ' ascending by folder: a and b in Work, then e in its sub folder. Column 0 then sorts
        ' descending by name, so the direction flips on each click even when the column changes.
        Dim click = GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        click.Invoke(main.ListView1, {New ColumnClickEventArgs(1)})
        CollectionAssert.AreEqual({"a.sldprt", "b.SLDASM", "e.sldprt"}, main.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        click.Invoke(main.ListView1, {New ColumnClickEventArgs(0)})
        CollectionAssert.AreEqual({"e.sldprt", "b.SLDASM", "a.sldprt"}, main.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
    End Sub

    <Test>
    Public Sub OpenInCadOpensActivatesOrTellsTheFileCannotBeRead()
        Dim main = OpenMain()
        Drop(main, "a.sldprt", "b.SLDASM")
        main.ListView1.Items(1).Selected = True
        ' Opening b.SLDASM shows the CAD application with one document of type 2, an assembly.
        main.m23.PerformClick()
        Assert.IsTrue(App.Visible)
        Assert.AreEqual(2, App.Documents.Single().DocumentType)

        ' With a.sldprt already open, the command is expected to bring it forward as the first
        ' document.
        App.OpenDoc6(Path.Combine(Work, "a.sldprt"), 1, 1, "", 0, 0)
        main.ListView1.Items(1).Selected = False
        main.ListView1.Items(0).Selected = True
        main._Toolbar1_Button9.PerformClick()
        Assert.AreEqual("a.sldprt", App.Documents(0).GetTitle())

        ' Once the file is gone, the command shows a message ending with its path and opens
        ' nothing, so only the assembly stays open.
        File.Delete(Path.Combine(Work, "a.sldprt"))
        App.CloseDoc("a.sldprt")
        Dialogs.Answer(Dialogs.Press("OK"))
        main.P23.PerformClick()
        StringAssert.EndsWith("ファイルが開けません" & vbCrLf & "(" & Work & "\a.sldprt)", Dialogs.Seen.Single())
        Assert.AreEqual(1, App.Documents.Count)
    End Sub

    <Test>
    Public Sub FirstOpeningInARunIsAtLeastTheMinimumSize()
        ' Zeroed stored and window sizes stand for a first opening. The window must still open no
        ' smaller than its minimum size.
        GetIniInfo.g_Width = 0
        GetIniInfo.g_Height = 0
        ConvertFile.Frm_Main.Height = GetIniInfo.g_Height
        ConvertFile.Frm_Main.Width = GetIniInfo.g_Width
        Dim main = OpenMain()
        Assert.GreaterOrEqual(main.Width, main.MinimumSize.Width)
        Assert.GreaterOrEqual(main.Height, main.MinimumSize.Height)
    End Sub

    <Test>
    Public Sub ResizingSizesTheColumnsAndKeepsTheSize()
        Dim main = OpenMain()
        ' DoEvents lets the resize run before the widths are read. The columns take 3, 5, 1 and 1
        ' tenths of the list width, less one each: a 980-pixel list gives 293, 489, 97 and 97.
        main.Size = New Drawing.Size(1000, 700)
        Application.DoEvents()
        Dim width As Integer = main.ListView1.Width
        CollectionAssert.AreEqual({Int(width * 3 / 10) - 1, Int(width * 5 / 10) - 1, Int(width / 10) - 1, Int(width / 10) - 1},
                                  main.ListView1.Columns.Cast(Of ColumnHeader)().Select(Function(c) c.Width))
        Assert.AreEqual(1000, GetIniInfo.g_Width)
        Assert.AreEqual(700, GetIniInfo.g_Height)
        main.m18.PerformClick()
        Assert.IsTrue(main.IsDisposed)
    End Sub
End Class
