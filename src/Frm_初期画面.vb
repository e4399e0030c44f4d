' Builds and manages a list of part and assembly files, then hands the list to an option dialog or
' opens chosen entries in the CAD application. Entries come from four sources: a saved .lst file,
' a multi-select file dialog, a folder search that can recurse, or drag and drop. All four fill
' the same three columns (name, folder, size). After every change, the menu items, toolbar buttons
' and context-menu items that need a non-empty list or a selection are switched on or off to
' match. SetDefault.ini beside the executable keeps the last list folder, the last file folder,
' the destination folder and the save-check state between runs. Shown must run before SizeChanged
' resizes columns, because Shown creates the columns and raises g_LoadSW1.
Option Strict Off
Option Explicit On

Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Friend Class Frm_初期画面
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds the answer to the subfolder question asked in m21B_Click. Every recursive
	''' sFolderSearch2 call reads it, so it must be set before the search starts.
	''' </summary>
	Private SFCheck As Short

    Dim wf_unit As New Frm_Unit    '-----追加 2014/02/10

    Private Sub Cmd_Cancel1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Cancel1.Click

        Me.Close()

	End Sub
    ''' <summary>
    ''' Lets the user pick the destination folder into Text1. m16_Click requires that folder, and
    ''' the form saves it on close. On Cancel, Text1 keeps its old text.
    ''' </summary>
    Private Sub cmd_SetFol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_SetFol.Click

        On Error Resume Next
        Dim res As DialogResult
        res = FolderBrowserDialog1.ShowDialog()
        If res = Windows.Forms.DialogResult.OK Then
            Text1.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub
    ''' <summary>
    ''' Writes the destination folder and the checkbox state as "1" or "0" to SetDefault.ini, where
    ''' Shown reads them back. Nothing is written when swApplication is Nothing.
    ''' </summary>
    Private Sub Frm_初期画面_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'ｿﾌﾄ終了チェック
        On Error Resume Next
        If swApplication Is Nothing = False Then
            WriteValueString("SetSave", "SavePath", Text1.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")

            WriteValueString("SetSave", "SaveCheck", If(SaveCheck.Checked, "1", "0"), My.Application.Info.DirectoryPath & "\SetDefault.ini")

        End If

    End Sub
    ''' <summary>
    ''' Re-enables the list-dependent commands when the list gets focus, but only if it has items:
    ''' toolbar 2 and toolbar 6 through 9. LMouseUpSub1 then narrows the open command according to
    ''' how many items are selected.
    ''' </summary>
    Private Sub ListView1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.Enter

        If ListView1.Items.Count > 0 Then
            m14.Enabled = True
            m16.Enabled = True
            m19.Enabled = True
            m22.Enabled = True
            m23.Enabled = True
            Toolbar1.Items(2).Enabled = True
            For lcntr As Integer = 6 To 9
                Toolbar1.Items(lcntr).Enabled = True
            Next lcntr

            ' Keeps toolbar item 5 hidden under the same version condition that Shown uses.
            ' Enabling items never changes their visibility, but every enabling path repeats this
            ' step.
            If g_SWVer > 25 Then
                Toolbar1.Items(5).Visible = False
            End If
            LMouseUpSub1()
        End If
    End Sub

    ''' <summary>
    ''' Disables the remove and open commands (menus m22 and m23, toolbar 6 and 9) when focus leaves
    ''' the list. The Enter handler turns them back on.
    ''' </summary>
    Private Sub ListView1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.Leave

        m22.Enabled = False
        m23.Enabled = False
        Toolbar1.Items(6).Enabled = False
        Toolbar1.Items(9).Enabled = False

    End Sub
    ''' <summary>
    ''' Clears the whole list after a Yes/No confirmation. It does nothing on an empty list, and on
    ''' Yes it also disables every list-dependent command and resets the title label.
    ''' </summary>
    Public Sub m11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m11.Click

        Dim lcntr As Integer


        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        Dim Msg, Style, Title, Response
        Msg = "全リストをクリアしますか"    ' フィールドを定義します。
        ' Yes/No buttons with the question icon, so Response is only ever Yes or No.
        Style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        Title = "新規"    ' フィールドを定義します。
        Response = MsgBox(Msg, Style, Title)
        If Response = MsgBoxResult.Yes Then    ' ユーザーからの応答を評価します。

            ListView1.Items.Clear()


            m14.Enabled = False
            m16.Enabled = False
            m19.Enabled = False
            m22.Enabled = False
            m23.Enabled = False
            Toolbar1.Items(2).Enabled = False

            For lcntr = 6 To 9
                Toolbar1.Items(lcntr).Enabled = False
            Next lcntr

            If g_SWVer > 25 Then
                Toolbar1.Items(5).Visible = False
            End If
            Label3.Text = "[新規変換セット]"
        End If

    End Sub
    ''' <summary>
    ''' Loads a saved list file. The dialog starts in the folder m14_Click last saved to, or in the
    ''' program folder if none is stored. The user can append to the current list or replace it.
    ''' </summary>
    Public Sub m13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m13.Click

        Dim TypStr As String

        Dim lcntr As Integer

        Dim NameSt As String
        NameSt = ""
        Dim FolderSt As String
        FolderSt = ""

        Dim SizeSt As String
        SizeSt = ""

        On Error Resume Next

        ' With sorting turned off, the loaded entries are appended in file order rather than
        ' inserted at sorted positions.
        ListView1.Sorting = Windows.Forms.SortOrder.None


        '初期ディレクトリ設定
        TypStr = GetIniString("SetList", "ListPath", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        OpenFileDialog1.Filter = "ファイルリスト(*.lst) |*.lst"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "変換セット：ファイルを開く"
        OpenFileDialog1.RestoreDirectory = True

        '初期ディレクトリ設定
        If TypStr <> "" Then
            OpenFileDialog1.InitialDirectory = TypStr
        Else
            OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        End If

        OpenFileDialog1.Multiselect = False

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim FilePath As String    ' フィールドを定義します。
            Dim Vari As String
            FilePath = OpenFileDialog1.FileName
            Vari = FilePath
            ' This strips the folder and the four-character extension for the title label. For
            ' example, "C:\sets\a.lst" gives position 8, Right keeps "a.lst", and Left keeps "a".
            lcntr = InStrRev(Vari, IO.Path.DirectorySeparatorChar)
            Vari = Microsoft.VisualBasic.Right(Vari, Len(Vari) - lcntr)
            Vari = Microsoft.VisualBasic.Left(Vari, Len(Vari) - 4)


            If ListView1.Items.Count <> 0 Then
                Dim Msg, Style, Title, Response

                Msg = "現在のリストに追加しますか"    ' フィールドを定義します。
                Style = MsgBoxStyle.YesNo + MsgBoxStyle.Question   ' フィールドを定義します。
                Title = "リスト読込"    ' フィールドを定義します。
                Response = MsgBox(Msg, Style, Title)
                ' On No, the old entries are cleared and the label shows the file's name. On Yes,
                ' the file is appended and the label shows the generic new-set title, since the
                ' list is now a mix.
                If Response = MsgBoxResult.No Then    ' ユーザーからの応答を評価します。
                    ListView1.Items.Clear()
                End If

                If Response = MsgBoxResult.No Then    ' ユーザーからの応答を評価します。
                    Label3.Text = "[" & Vari & "]"
                Else
                    Label3.Text = "[新規変換セット]"
                End If
            Else
                Label3.Text = "[" & Vari & "]"
            End If


            lcntr = 0

            Dim PropLis1 As System.Windows.Forms.ListViewItem    '追加するリスト項目を参照するための宣言
            Dim Filenum As Short
            Filenum = FreeFile()
            ' The file is read with the sequential Input statement. That matches the quoted,
            ' comma-separated lines PrintLine writes in m14_Click, so each record gives back name,
            ' folder and size.
            FileOpen(Filenum, FilePath, OpenMode.Input)

            While (Not (EOF(Filenum)))
                Input(Filenum, NameSt)
                Input(Filenum, FolderSt)
                Input(Filenum, SizeSt)

                ' Each entry gets image index 1 from the list's small image list. The subitems are
                ' filled by index so that column 1 holds the folder and column 2 holds the size
                ' text exactly as saved.
                PropLis1 = ListView1.Items.Add(NameSt, 1)

                If PropLis1.SubItems.Count > 1 Then
                    PropLis1.SubItems(1).Text = FolderSt
                Else
                    PropLis1.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, FolderSt))
                End If

                If PropLis1.SubItems.Count > 2 Then
                    PropLis1.SubItems(2).Text = SizeSt
                Else
                    PropLis1.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, SizeSt))
                End If

                lcntr = lcntr + 1


            End While

            FileClose(Filenum)

            ListView1.Refresh()


            ' Loading enables more commands than the other adding paths: all toolbar items 0
            ' through 9 plus m2, M21, m21B and m21C.
            If ListView1.Items.Count <> 0 Then
                m14.Enabled = True
                m16.Enabled = True
                m19.Enabled = True
                m2.Enabled = True
                M21.Enabled = True
                m21B.Enabled = True
                m21C.Enabled = True
                m22.Enabled = True
                m23.Enabled = True
                For lcntr1 As Integer = 0 To 9
                    Toolbar1.Items(lcntr1).Enabled = True
                Next lcntr1
                If g_SWVer > 25 Then
                    Toolbar1.Items(5).Visible = False
                End If
            End If

        End If
        Err.Clear()

    End Sub
    ''' <summary>
    ''' Saves the current list as one line per entry. The folder part of the chosen path is stored
    ''' as SetList/ListPath, so the next load or save dialog opens there.
    ''' </summary>
    Public Sub m14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m14.Click

        On Error Resume Next

        Dim lcntr As Integer
        Dim Fhandle As Short

        Dim TypStr As String

        Dim FilePath As String
        '初期ディレクトリ設定
        TypStr = GetIniString("SetList", "ListPath", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        '初期ディレクトリ設定
        If TypStr <> "" Then
            SaveFileDialog1.InitialDirectory = TypStr
        Else
            SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        End If


        SaveFileDialog1.Title = "変換セット：名前を付けて保存"
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Filter = "ファイルリスト(*.lst) |*.lst"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If SaveFileDialog1.FileName <> "" Then

                Dim Vari As String
                Vari = SaveFileDialog1.FileName
                lcntr = InStrRev(Vari, IO.Path.DirectorySeparatorChar)
                ' TypStr is reused here to hold the folder part of the chosen path. For
                ' "C:\sets\a.lst", lcntr is 8, so TypStr becomes "C:\sets".
                TypStr = Microsoft.VisualBasic.Left(Vari, lcntr - 1)
                Vari = Microsoft.VisualBasic.Right(Vari, Len(Vari) - lcntr)
                Vari = Microsoft.VisualBasic.Left(Vari, Len(Vari) - 4)


                Fhandle = FreeFile()

                FileOpen(Fhandle, SaveFileDialog1.FileName, OpenMode.Output)

                For lcntr = 0 To ListView1.Items.Count - 1

                    PrintLine(Fhandle, """" & ListView1.Items.Item(lcntr).Text & """,""" _
                    & ListView1.Items.Item(lcntr).SubItems.Item(1).Text & """,""" & ListView1.Items.Item(lcntr). _
                    SubItems.Item(2).Text & """")
                Next lcntr

                FileClose(Fhandle)

                Label3.Text = "[" & Vari & "]"

                WriteValueString("SetList", "ListPath", TypStr, My.Application.Info.DirectoryPath & "\SetDefault.ini")

            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the option dialog, but only when the list has entries and a destination folder is set.
    ''' The dialog size depends on the operating system caption read through WMI.
    ''' </summary>
    Public Sub m16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m16.Click

        g_LoadSW = False
        Dim Frm_Set As New Frm_TIFOption


        If ListView1.Items.Count = 0 Then
            MsgBox("ファイルを選択して下さい。", MsgBoxStyle.Critical)

            Exit Sub
        End If

        Dim wDest As String
        wDest = Trim(Text1.Text)

        If wDest = "" Then
            MsgBox("登録先フォルダを指定してください。", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim Win32_OperatingSystem As System.Management.ManagementClass

        Dim Instances As System.Management.ManagementObjectCollection    '(1)
        Dim Instance As System.Management.ManagementObject
        Win32_OperatingSystem = New System.Management.ManagementClass("Win32_OperatingSystem")    '(2)
        Instances = Win32_OperatingSystem.GetInstances    '(3)

        Dim OS_Name As String
        OS_Name = ""    '(4)
        ' When several instances are returned, the caption of the last one is kept.
        For Each Instance In Instances    '(5)
            OS_Name = CStr(Instance.Item("Caption"))
        Next

        ' The larger layout is chosen only when "10 " appears in the caption after its first
        ' character, since IndexOf returns 0 for a match at the very start.
        If OS_Name.IndexOf("10 ") > 0 Then
            Frm_Set.Width = 540
            Frm_Set.Height = 600
            Frm_Set.Frame2.Left = 30

        Else
            Frm_Set.Width = 420
            Frm_Set.Height = 480
        End If


        Frm_Set.ShowDialog()


    End Sub

    ''' <summary>
    ''' Opens the selected entries in the CAD application. The first loop only checks whether
    ''' anything is selected and stops at the first hit. If nothing is selected, the application is
    ''' not made visible.
    ''' </summary>
    Public Sub m17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m17.Click

        Dim WrkSt As String
        WrkSt = ""

        On Error Resume Next

        Dim lcntr As Integer

        Dim aFCnt As Integer

        aFCnt = 0

        Dim dmy1, dmy As Integer


        Dim ret As Object

        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        For lcntr = 0 To ListView1.Items.Count - 1
            If ListView1.Items(lcntr).Selected = True Then
                aFCnt = aFCnt + 1
                If aFCnt = 1 Then
                    Exit For
                End If
            End If
        Next lcntr

        If aFCnt = 0 Then
            Exit Sub
        End If

        swApplication.Visible = True
        For lcntr = 0 To ListView1.Items.Count - 1
            If ListView1.Items(lcntr).Selected = True Then

                ' An entry with a blank folder column is opened by its name alone. Otherwise the
                ' full path is built and checked with VersionHistory first. If that returns
                ' Nothing, a message is shown and the remaining selections are not processed.
                If Trim(ListView1.Items(lcntr).SubItems(1).Text) = "" Then

                    WrkSt = ListView1.Items(lcntr).Text

                Else
                    WrkSt = ListView1.Items(lcntr).SubItems(1).Text & "\" & ListView1.Items(lcntr).Text
                    ret = swApplication.VersionHistory(WrkSt)
                    If IsNothing(ret) Then
                        MsgBox("ファイルが開けません" & Chr(13) & Chr(10) & "(" & WrkSt & ")", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If
                ' The document type comes from the last seven characters, compared
                ' case-insensitively. "C:\w\a.sldprt" ends in ".SLDPRT" and opens as a part, and
                ' every other name opens as an assembly.
                If UCase(Microsoft.VisualBasic.Right(WrkSt, 7)) = ".SLDPRT" Then
                    swDoc = swApplication.OpenDoc6(WrkSt, swDocumentTypes_e.swDocPART, 1, "", dmy1, dmy)
                Else
                    swDoc = swApplication.OpenDoc6(WrkSt, swDocumentTypes_e.swDocASSEMBLY, 1, "", dmy1, dmy)
                End If

                ' A failed open only shows a message, and the loop moves on to the next selected
                ' entry.
                If swDoc Is Nothing Then
                    MsgBox("ファイルが開けません" & Chr(13) & Chr(10) & "(" & WrkSt & ")", MsgBoxStyle.Critical)
                End If
                ' When the warnings value returned in dmy is 128, the document is activated by the
                ' same path through ActivateDoc2.
                If dmy = 128 Then
                    swDoc = swApplication.ActivateDoc2(WrkSt, True, dmy1)

                End If
            End If
        Next lcntr

        ' Releases the shared document reference once all selections are handled.
        swDoc = Nothing

    End Sub

    Public Sub m18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m18.Click

        Me.Close()
    End Sub
    ''' <summary>
    ''' Adds files picked in a multi-select dialog. The dialog starts in the folder stored under
    ''' ConvFile/FileFol, or in the program folder.
    ''' </summary>
    Public Sub m21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M21.Click

        On Error Resume Next

        ListView1.Sorting = Windows.Forms.SortOrder.None


        Dim TypStr As String
        '初期ディレクトリ設定
        TypStr = GetIniString("ConvFile", "FileFol", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        OpenFileDialog1.Filter = "SolidWorksファイル (*.sldasm;*.sldprt)|*.sldasm;*.sldprt"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "ファイルを開く"
        OpenFileDialog1.RestoreDirectory = True

        '初期ディレクトリ設定
        If TypStr <> "" Then
            OpenFileDialog1.InitialDirectory = TypStr
        Else
            OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        End If

        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True

        Dim IFile As Integer    ' フィールドを定義します。

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim lcntr, lcntr2 As Integer    ' フィールドを定義します。

            If OpenFileDialog1.FileName = "" Then
                Exit Sub
            End If
            Dim Vari As String    ' フィールドを定義します。

            Dim WrkFname As String
            Dim WorkSt As String

            WorkSt = ""    ' フィールドを定義します。

            For lcntr = 0 To UBound(OpenFileDialog1.FileNames) Step 1
                WrkFname = OpenFileDialog1.FileNames(lcntr)

                ' Names with other extensions, and names starting with "~$", are skipped here.
                If NameIsPartOrAssemblyFile(IO.Path.GetFileName(WrkFname)) = False Then
                    Continue For
                End If

                ' The path is split at the last path separator into folder (column 1) and name
                ' (column 0).
                lcntr2 = InStrRev(WrkFname, IO.Path.DirectorySeparatorChar)
                WorkSt = Microsoft.VisualBasic.Left(WrkFname, lcntr2 - 1)

                Vari = Microsoft.VisualBasic.Right(WrkFname, Len(WrkFname) - lcntr2)

                ' If the list was empty before this addition, the title is reset to the generic
                ' new-set label.
                If ListView1.Items.Count = 0 Then Label3.Text = "[新規変換セット]"

                Dim PropLis1 As System.Windows.Forms.ListViewItem    '追加するリスト項目を参照するための宣言

                PropLis1 = ListView1.Items.Add(Vari, 1)

                If PropLis1.SubItems.Count > 1 Then
                    PropLis1.SubItems(1).Text = WorkSt
                Else
                    PropLis1.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, WorkSt))
                End If

                Dim FLe As Double    '# フィールドを定義します。
                FLe = FileLen(WrkFname) / 1024

                If PropLis1.SubItems.Count > 2 Then
                    PropLis1.SubItems(2).Text = FormatNumber(FLe, 0, TriState.False, TriState.False, TriState.True) & "　KB"
                Else
                    PropLis1.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, FormatNumber(FLe, 0, TriState.False, TriState.False, TriState.True) & "　KB"))
                End If

            Next lcntr    ' カウンタ変数を増加します。

            ListView1.Refresh()


            If ListView1.Items.Count <> 0 Then
                m14.Enabled = True
                m16.Enabled = True
                m19.Enabled = True
                m22.Enabled = True
                m23.Enabled = True
                With Toolbar1.Items
                    For IFile = 0 To 9
                        .Item(IFile).Enabled = True
                    Next IFile

                    If g_SWVer > 25 Then    '-----2014/01/24
                        .Item(5).Visible = False    '-----2014/01/24
                    End If    '-----2014/01/24
                End With
            End If

            ' WorkSt holds the folder of the last accepted file, so that folder becomes the next
            ' starting directory. If every pick was filtered out, nothing is written.
            If WorkSt <> "" Then
                WriteValueString("ConvFile", "FileFol", WorkSt, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds every part and assembly file from a chosen folder. The subfolder question is asked
    ''' before the folder dialog, and its answer is stored in SFCheck for the recursive search.
    ''' </summary>
    Public Sub m21B_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m21B.Click

        Dim StartSearch As Object
        Dim fs As Object

        Dim Str As String
        Str = ""
        On Error Resume Next

        ListView1.Sorting = Windows.Forms.SortOrder.None

        SFCheck = MsgBox("サブフォルダ内も検索しますか", MsgBoxStyle.YesNo, "サブフォルダ検索設定")

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Str = FolderBrowserDialog1.SelectedPath
        End If

        ' The folder walk uses the late-bound Scripting.FileSystemObject COM object. A cancelled
        ' folder dialog leaves Str empty, so nothing is searched.
        fs = CreateObject("Scripting.FileSystemObject")

        If Str <> "" Then
            StartSearch = fs.GetFolder(Str)

            If Not StartSearch Is Nothing Then
                sFolderSearch2(StartSearch)
            End If

            If ListView1.Items.Count <> 0 Then
                m14.Enabled = True
                m16.Enabled = True
                m19.Enabled = True
                m22.Enabled = True
                m23.Enabled = True
                With Toolbar1.Items
                    For IFile As Short = 0 To 9
                        .Item(IFile).Enabled = True
                    Next IFile
                    If g_SWVer > 25 Then    '-----2014/01/24
                        .Item(5).Visible = False    '-----2014/01/24
                    End If    '-----2014/01/24
                End With
            End If

        End If
    End Sub

    Public Sub m21C_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m21C.Click
        'ｗpdmから
    End Sub
    ''' <summary>
    ''' Adds the matching files of one folder first, then descends depth-first into each subfolder,
    ''' but only when SFCheck holds Yes. Column 1 receives this folder's path.
    ''' </summary>
    Private Sub sFolderSearch2(ByVal myFolder As Object)

        Dim FileStr As String
        Dim myFile, SbFolder As Object

        For Each myFile In myFolder.Files
            If NameIsPartOrAssemblyFile(myFile.Name) Then

                FileStr = myFolder.path & "\" & myFile.name

                If ListView1.Items.Count = 0 Then Label3.Text = "[新規変換セット]"

                Dim PropLis1 As System.Windows.Forms.ListViewItem    '追加するリスト項目を参照するための宣言

                PropLis1 = ListView1.Items.Add(myFile.name, 1)

                If PropLis1.SubItems.Count > 1 Then
                    PropLis1.SubItems(1).Text = myFolder.path
                Else
                    PropLis1.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, myFolder.path))
                End If

                Dim FLe As Double   '# フィールドを定義します。
                ' The size is computed the same way as in m21_Click, so all adding paths show
                ' sizes in the same form.
                FLe = FileLen(FileStr) / 1024
                If PropLis1.SubItems.Count > 2 Then
                    PropLis1.SubItems(2).Text = FormatNumber(FLe, 0, TriState.False, TriState.False, TriState.True) & "　KB"
                Else
                    PropLis1.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, FormatNumber(FLe, 0, TriState.False, TriState.False, TriState.True) & "　KB"))
                End If

            End If
        Next

        ListView1.Refresh()

        If SFCheck = MsgBoxResult.Yes Then
            With myFolder
                If .SubFolders.Count > 0 Then
                    For Each SbFolder In .SubFolders
                        sFolderSearch2(SbFolder)
                    Next
                End If
            End With
        End If

        myFile = Nothing
        SbFolder = Nothing

    End Sub
    ''' <summary>
    ''' Removes every selected entry. The index only advances when the current item is kept, because
    ''' RemoveAt shifts later items down. For example, with A and B selected and C not: A is removed
    ''' at 0, B moves to 0 and is removed, then C is kept and the loop ends.
    ''' </summary>
    Public Sub m22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m22.Click

        Dim i As Integer
        On Error Resume Next
        i = 0
        Do While i <= ListView1.Items.Count - 1
            If ListView1.Items(i).Selected = True Then
                ListView1.Items.RemoveAt(i)
            Else
                i = i + 1
            End If
        Loop
        If Err.Number <> 0 Then
            Err.Clear()
        End If

        ' An empty list disables all list-dependent commands, and no item is given focus.
        If ListView1.Items.Count = 0 Then
            m14.Enabled = False
            m16.Enabled = False
            m19.Enabled = False
            m22.Enabled = False
            m23.Enabled = False
            Toolbar1.Items(2).Enabled = False

            For i = 6 To 9
                Toolbar1.Items(i).Enabled = False
            Next i

            Exit Sub
        End If
        ' The first remaining item gets focus so the list still has a current item, and toolbar
        ' item 8 is enabled.
        ListView1.FocusedItem = ListView1.Items.Item(0)


        Toolbar1.Items(8).Enabled = True
        If g_SWVer > 25 Then    '-----2014/01/24
            Toolbar1.Items(5).Visible = False    '-----2014/01/24
        End If    '-----2014/01/24

    End Sub

    ''' <summary>
    ''' Delegates to m17_Click. The P handlers below do the same for the context menu, each
    ''' forwarding to its matching menu handler.
    ''' </summary>
    Public Sub m23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m23.Click
        m17_Click(m17, New System.EventArgs())
    End Sub
    Public Sub m3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m3.Click

        Dim FVer As Frm_バージョン

        FVer = New Frm_バージョン
        FVer.ShowDialog()

    End Sub
    Public Sub P21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P21.Click

        m21_Click(M21, New System.EventArgs())

    End Sub
    Public Sub P21B_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P21B.Click
        m21B_Click(m21B, New System.EventArgs())
    End Sub
    Public Sub P21C_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P21C.Click

        m21C_Click(m21C, New System.EventArgs())

    End Sub
    Public Sub P22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P22.Click

        m22_Click(m22, New System.EventArgs())
    End Sub
    Public Sub P23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P23.Click
        m17_Click(m17, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Maps a toolbar button to its action by the button's position in the strip: 0 new, 1 load, 2
    ''' save, 3 add files, 4 add folder, 5 m21C, 6 remove, 7 options, 9 open.
    ''' </summary>
    Private Sub Toolbar1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar1_Button1.Click, _Toolbar1_Button2.Click, _Toolbar1_Button3.Click, _Toolbar1_Button4.Click, _Toolbar1_Button5.Click, _Toolbar1_Button6.Click, _Toolbar1_Button7.Click, _Toolbar1_Button8.Click, _Toolbar1_Button9.Click, _Toolbar1_Button10.Click
        Dim Button As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripItem)

        Select Case Button.Owner.Items.IndexOf(Button)

            Case 0
                m11_Click(m11, New System.EventArgs())
            Case 1
                m13_Click(m13, New System.EventArgs())
            Case 2
                m14_Click(m14, New System.EventArgs())
            Case 3
                m21_Click(M21, New System.EventArgs())
            Case 4
                m21B_Click(m21B, New System.EventArgs())
            Case 5
                m21C_Click(m21C, New System.EventArgs())
            Case 6
                m22_Click(m22, New System.EventArgs())
            Case 7
                m16_Click(m16, New System.EventArgs())
            Case 9
                m17_Click(m17, New System.EventArgs())
        End Select
    End Sub

    ''' <summary>
    ''' Sets the open command (toolbar 9, m23, P23) by selection count. More than one selection
    ''' disables it and exactly one enables it. With no selection, it keeps its current state.
    ''' Remove is always enabled while the list has items.
    ''' </summary>
    Private Sub LMouseUpSub1()

        g_LoadSW = False
        If ListView1.Items.Count = 0 Then Exit Sub

        Dim lcnt As Integer
        Dim icnt As Integer

        icnt = 0
        For lcnt = 0 To ListView1.Items.Count - 1
            If ListView1.Items(lcnt).Selected = True Then
                icnt = icnt + 1
            End If
        Next lcnt


        If icnt > 1 Then
            Toolbar1.Items(9).Enabled = False    ' CADソフトで開く 
            m23.Enabled = False    ' メニューCADソフトで開く 
            P23.Enabled = False    ' CADソフトで開く 
        ElseIf icnt = 1 Then
            Toolbar1.Items(9).Enabled = True    ' CADソフトで開く 
            m23.Enabled = True    ' メニューCADソフトで開く 
            P23.Enabled = True    ' CADソフトで開く 
        End If
        Toolbar1.Items(6).Enabled = True    ' 開放 
        m22.Enabled = True    ' メニュー開放 
        P22.Enabled = True    ' 開放 
    End Sub

    ''' <summary>
    ''' Keeps the status-bar clock current on each tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ToolStripStatusLabel3.Text = DateTime.Now.ToShortTimeString
    End Sub

    ''' <summary>
    ''' Runs only after Shown has created the columns and set g_LoadSW1. The columns get 30, 50, 10
    ''' and 10 percent of the list width, minus 1. For a width of 1000, that gives 299, 499, 99 and
    ''' 99. The form size is also kept in g_Width and g_Height.
    ''' </summary>
    Private Sub Frm_初期画面_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If g_LoadSW1 = True Then
            ListView1.Columns(0).Width = Int((ListView1.Width * 3) / 10) - 1 ' アイテムの幅を変更する 
            ListView1.Columns(1).Width = Int((ListView1.Width * 5) / 10) - 1 ' アイテムの幅を変更する 
            ListView1.Columns(2).Width = Int((ListView1.Width) / 10) - 1 ' アイテムの幅を変更する 
            ListView1.Columns(3).Width = Int((ListView1.Width) / 10) - 1 ' アイテムの幅を変更する 
            g_Width = Me.Width
            g_Height = Me.Height
        End If
    End Sub

    ''' <summary>
    ''' Creates the four columns: name, folder, size and result. CInt rounds the half values to
    ''' even, so a width of 1000 gives 298, 498, 98 and 98. It then disables the list-dependent
    ''' commands while the list is empty.
    ''' </summary>
    Private Sub Frm_初期画面_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        On Error Resume Next
        ListView1.Columns.Clear()
        ListView1.Columns.Add("", "ﾌｧｲﾙ名", CInt(ListView1.Width * 3 / 10 - 1.5))
        ListView1.Columns.Add("", "ﾌｫﾙﾀﾞ名", CInt(ListView1.Width * 5 / 10 - 1.5))
        ListView1.Columns.Add("", "ｻｲｽﾞ", CInt(ListView1.Width / 10 - 1.5))
        ListView1.Columns.Add("", "結果", CInt(ListView1.Width / 10 - 1.5))
        ListView1.SmallImageList = ImageList1
        ListView1.View = View.Details

        If ListView1.Items.Count = 0 Then
            m14.Enabled = False
            m16.Enabled = False
            m19.Enabled = False
            m22.Enabled = False
            m23.Enabled = False
            Toolbar1.Items(2).Enabled = False
            For lcntr As Integer = 6 To 9
                Toolbar1.Items(lcntr).Enabled = False
            Next lcntr
        End If

        ' Restores the destination folder and the checkbox state saved by FormClosed. An empty
        ' stored path leaves Text1 unchanged.
        Dim TextInfo As String
        TextInfo = GetIniString("SetSave", "SavePath", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        Dim TextInfo2 As String
        TextInfo2 = GetIniString("SetSave", "SaveCheck", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        If TextInfo <> "" Then
            Text1.Text = TextInfo
        End If
        If g_SWVer > 25 Then    '-----2014/01/24
            m4.Visible = False    '-----2014/01/24
            m21C.Visible = False
            Toolbar1.Items(5).Visible = False    '-----2014/01/24
        End If    '-----2014/01/24

        If TextInfo2 = "1" Then
            SaveCheck.Checked = True
        End If

        ToolStripStatusLabel2.Text = DateTime.Now.ToShortDateString
        ToolStripStatusLabel3.Text = DateTime.Now.ToShortTimeString

        ListView1.ContextMenuStrip = ContextMenuStrip1

        ' Hides context-menu item 2 under the same version condition used for menu m4, m21C and
        ' toolbar item 5.
        If g_SWVer > 25 Then    '-----2014/01/24
            ListView1.ContextMenuStrip.Items.Item(2).Visible = False    '-----2014/01/24
        End If    '-----2014/01/24

        ' Set last so that SizeChanged only resizes columns that already exist.
        g_LoadSW1 = True
    End Sub

    ''' <summary>
    ''' Each click on any column flips the sort direction, starting with ascending, and sorts again
    ''' at once.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        If ListView1.Sorting = Windows.Forms.SortOrder.Ascending Then
            ListView1.Sorting = Windows.Forms.SortOrder.Descending
        Else
            ListView1.Sorting = Windows.Forms.SortOrder.Ascending
        End If
        ListView1.Sort()
    End Sub

    Private Sub m4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m4.Click
        Dim frmLogin1 As frmLogin2
        frmLogin1 = New frmLogin2
        frmLogin1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Accepts only file drops, shown as a copy. Any other data is refused.
    ''' </summary>
    Private Sub ListView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Adds dropped files the same way m21_Click adds picked ones, using the same filter, the same
    ''' columns and the same size text. The last folder is not written to SetDefault.ini.
    ''' </summary>
    Private Sub ListView1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        Dim lcntr As Integer    ' フィールドを定義します。

        Dim File As String
        Dim Fol As String
        Dim filePaths As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        Dim WrkFname As String

        Dim lcntr2 As Integer

        For lcntr = 0 To filePaths.Length() - 1
            WrkFname = filePaths(lcntr)

            If NameIsPartOrAssemblyFile(IO.Path.GetFileName(WrkFname)) = False Then
                Continue For
            End If

            lcntr2 = InStrRev(WrkFname, IO.Path.DirectorySeparatorChar)
            Fol = Microsoft.VisualBasic.Left(WrkFname, lcntr2 - 1)

            File = Microsoft.VisualBasic.Right(WrkFname, Len(WrkFname) - lcntr2)

            If ListView1.Items.Count = 0 Then Label3.Text = "[新規変換セット]"

            Dim PropLis1 As System.Windows.Forms.ListViewItem    '追加するリスト項目を参照するための宣言

            PropLis1 = ListView1.Items.Add(File, 1)

            If PropLis1.SubItems.Count > 1 Then
                PropLis1.SubItems(1).Text = Fol
            Else
                PropLis1.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, Fol))
            End If

            Dim FLe As Double    '# フィールドを定義します。
            FLe = FileLen(WrkFname) / 1024

            If PropLis1.SubItems.Count > 2 Then
                PropLis1.SubItems(2).Text = FormatNumber(FLe, 0, TriState.False, TriState.False, TriState.True) & "　KB"
            Else
                PropLis1.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, FormatNumber(FLe, 0, TriState.False, TriState.False, TriState.True) & "　KB"))
            End If

        Next lcntr

        ListView1.Refresh()


        If ListView1.Items.Count <> 0 Then
            m14.Enabled = True
            m16.Enabled = True
            m19.Enabled = True
            m22.Enabled = True
            m23.Enabled = True
            With Toolbar1.Items
                For IFile As Integer = 0 To 9
                    .Item(IFile).Enabled = True
                Next IFile

                If g_SWVer > 25 Then    '-----2014/01/24
                    .Item(5).Visible = False    '-----2014/01/24
                End If    '-----2014/01/24
            End With
        End If
    End Sub

    ''' <summary>
    ''' While the box is checked, the destination folder field cannot be edited.
    ''' </summary>
    Private Sub SaveCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveCheck.CheckedChanged
        If SaveCheck.Checked = True Then
            Text1.Enabled = False
        Else
            Text1.Enabled = True
        End If

    End Sub

    ' 対象のファイル名は Part ファイルまたは Assmbly ファイルか
    Private Function NameIsPartOrAssemblyFile(ByVal name As String) As Boolean

        'テンポラリファイルから例外
        Dim e As String = UCase(IO.Path.GetExtension(name))
        ' The extension test is case-insensitive through UCase, and names starting with "~$" are
        ' rejected. For example, "b.sldasm" passes, while "~$a.SLDPRT" and "c.txt" do not.
        Return (e = ".SLDPRT" Or e = ".SLDASM") And (Microsoft.VisualBasic.Left(name, 2) <> "~$")
    End Function

End Class
