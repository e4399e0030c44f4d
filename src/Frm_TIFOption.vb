' Dialog that picks a 3D export format (IGES, eDrawings part, Parasolid or STEP), keeps its
' options in SetDefault.ini in the application folder, writes them into SolidWorks user
' preferences and then converts every file listed in Frm_Main's ListView1. When the form is shown,
' the ini values fill the controls and the radio button named by Format3D is checked; the radio
' handler then shows the matching options panel. OK runs the batch in this order: overwrite check,
' ini save, preference setup, log file, then one Make_3D call per row, with each result written to
' column 3. The radio handler acts only while g_LoadSW is True, and Load sets it.
#Region "Imports ステートメント"
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
#End Region

''' <summary>
''' Reads and writes Frm_Main's controls directly (ListView1, Text1, SaveCheck, T_Msg, menu and
''' toolbar items), so Frm_Main must be open while this form is in use.
''' </summary>
Friend Class Frm_TIFOption
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Output extension with its dot, for example ".step", set in OkCmd_Click and passed to Make_3D
    ''' for every row.
    ''' </summary>
    Private Dstyle As String
    ''' <summary>
    ''' Receives the Boolean results of the SetUserPreferenceIntegerValue calls in the OptionCheck
    ''' routines.
    ''' </summary>
    Private ok As Boolean
    ''' <summary>
    ''' Late-bound Scripting.FileSystemObject, created at the start of each run in OkCmd_Click and
    ''' set to Nothing at L2; here it is used only to find or create output folders.
    ''' </summary>
    Private FS

	''' <summary>
	''' Turning solid output off also disables the solid-type and surface-type boxes, but SetINI
	''' still saves their values and OptionCheck31 still applies them.
	''' </summary>
	Private Sub Ch_Solid_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ch_Solid.CheckedChanged
		'チェック状態が変更された
		If Me.Ch_Solid.CheckState = CheckState.Unchecked Then
			Me.Cmb_Solid.Enabled = False
			Me.Cmb_Surface.Enabled = False
		Else
			Me.Cmb_Solid.Enabled = True
			Me.Cmb_Surface.Enabled = True
		End If
	End Sub
	''' <summary>
	''' Sets the flag that lets OP_CheckedChanged act, so the radio buttons that Shown checks
	''' afterwards switch the panels.
	''' </summary>
	Private Sub Frm_TIFOption_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ConvertFile.g_LoadSW = True
    End Sub

	''' <summary>
	''' Returns False only when an output file with the same name already exists and the user picks
	''' Cancel. For each row it builds the path the run will write: the folder from column 1 when
	''' SaveCheck is on and the cell is filled, otherwise Text1, then the source name without its
	''' last extension, then ChkStyle. Example: folder "D:\out", item "a.b.sldprt" and ChkStyle
	''' ".igs" give "D:\out\a.b.igs". Only the first file that exists raises the prompt.
	''' </summary>
	Function FileCheck(ByVal ChkStyle As String) As Boolean
		'ＩＧＥＳファイルが存在する場合
		
		Dim Dsc As String
		Dim Dst As String
		Dim SrcTemp As String
		Dim n As Integer
		
		Dim q As Integer
		
		Dim msg As System.Windows.Forms.DialogResult
		Dim maxcnt As Integer
		maxcnt = Frm_Main.ListView1.Items.Count
		For q = 0 To maxcnt - 1
			SrcTemp = Frm_Main.ListView1.Items(q).Text
			If Frm_Main.SaveCheck.Checked Then
				Dst = Frm_Main.ListView1.Items(q).SubItems(1).Text
				If Dst = "" Then
					Dst = Frm_Main.Text1.Text
				End If
			Else
				Dst = Frm_Main.Text1.Text
			End If
			' Makes the folder end in exactly one backslash so the file name can be appended; a
			' folder that already ends in "\" is used as is.
			If Strings.Right(Dst, 1) = "\" Then
				Dsc = Strings.Left(Dst, Len(Dst) - 1)
			Else
				Dsc = Dst
				Dst = Dst & "\"
			End If
			
			' InStrRev finds the last dot, so only the final extension is removed: "a.b.sldprt"
			' gives n = 4 and "a.b".
			n = InStrRev(SrcTemp, ".")
			SrcTemp = Strings.Left(SrcTemp, n - 1)
			
			' Dir returns the file name when the path exists and "" when it does not.
			If Dir(Dst & SrcTemp & ChkStyle) <> "" Then
				msg = MessageBox.Show("変換先に同名ファイルが存在します。全て上書きしますか？", "上書き確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
				' OK stops the loop at once, so the remaining rows are not checked and the
				' function returns True, allowing every file to be overwritten.
				If msg = System.Windows.Forms.DialogResult.OK Then
					Exit For
				ElseIf msg = System.Windows.Forms.DialogResult.Cancel Then 
					MessageBox.Show("変換を中止しました。", "確認", MessageBoxButtons.OK)
					FileCheck = False
					Exit Function
				End If
			End If
		Next q
		
		FileCheck = True
		
	End Function

	''' <summary>
	''' Runs the batch conversion. The order matters: the overwrite check and the blank-folder check
	''' can end the run before anything changes; after them the ini is written, the SolidWorks
	''' preferences are set from the form and the log is opened, and only then is Make_3D called for
	''' each row. Up to the folder checks, On Error Resume Next skips any failing statement without
	''' a message.
	''' </summary>
	Private Sub OkCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkCmd.Click
		'    FORMから応答有り
		
		' 初期設定
		On Error Resume Next
		Dim Dsc As String
		Dim Src As String
		Dim Dst As String
		
		Dim NowPoint As Integer
		
		Dim LRet As Integer
		
		Dim Src_temp As String
		Dim k As Integer
		Dim dtStart As Date
		Dim Str_Rst As String
		Dim result As Object
		
        Dim SavedWorkDir As String = ""
        Dim OKNGflag As Boolean
		Dim Dsc_temp As String
		Dim dummy As Boolean
        Dim Onkey(2) As Boolean
        Dim Chk_Path As Object
        ' 拡張子を準備
        Dim ext As String = ""
		' ext and Dstyle come from the same radio buttons; ext is needed first because FileCheck
		' runs before Dstyle is set.
		If OP_5.Checked = True Then
			ext = ".igs"
        ElseIf OP_6.Checked = True Then 'eDrawings
            ext = ".eprt"
        ElseIf OP_7.Checked = True Then
            ext = ".x_t"
        ElseIf OP_8.Checked = True Then
            ext = ".step"
        End If

        'ファイルチェック（すでに存在する場合ダイアログ
		If Me.FileCheck(ext) = False Then
			Exit Sub
		End If
		
		' 上書き保存警告
		If Frm_Main.SaveCheck.Checked = True Then
			' With SaveCheck on, every row must have its own folder in column 1. One blank cell
			' cancels the whole run before any setting or file is touched.
			Dim MaxCnt As Integer
			MaxCnt = Frm_Main.ListView1.Items.Count
			Dim j As Integer
			For j = 0 To MaxCnt - 1
				If Trim(Frm_Main.ListView1.Items(j).SubItems(1).Text) = "" Then
					MsgBox("PDMWorksのファイルが選択されています。" & Chr(10) & "元データと同一フォルダへ保存ができません。", MsgBoxStyle.Critical, "保存先警告")
					Exit Sub
				End If
			Next 
		End If
		' Start time written as the first line of the log.
		dtStart = Now
		FS = CreateObject("Scripting.FileSystemObject")
		'
		' 御前準備
		Dsc = Frm_Main.Text1.Text
		
		' LRet is the format code used for the ini key Format3D and to choose the OptionCheck
		' routine: 6 IGES, 7 eDrawings, 8 Parasolid, 9 STEP. Only IGES runs save the SolidWorks
		' working directory and point it at the output folder.
		If OP_5.Checked = True Then
			LRet = 6
			Dstyle = ".igs"
            SavedWorkDir = swApplication.GetCurrentWorkingDirectory()
            swApplication.SetCurrentWorkingDirectory(Dsc)
		ElseIf OP_6.Checked = True Then 'eDrawings
			LRet = 7
			Dstyle = ".eprt"
		ElseIf OP_7.Checked = True Then 
			LRet = 8
			Dstyle = ".x_t"
		ElseIf OP_8.Checked = True Then 
			LRet = 9
			Dstyle = ".step"
		End If
		
		' SolidWorks is made visible and left under user control while this dialog hides; the
		' message on the main form asks the user not to operate it until the run ends.
		swApplication.Visible = True
		swApplication.UserControl = True
		Me.Visible = False
		
		Frm_Main.Activate()
		Frm_Main.T_Msg.Visible = True
		Str_Rst = "変換が終了するまでSolidworksを操作しないで下さい。"
		Frm_Main.T_Msg.Text = Str_Rst
		
		Dim DS As String
		
		' DS is the extension in upper case without its dot, so ".x_t" gives "X_T"; eDrawings uses
		' the fixed label "EASM/EPRT".
		If Dstyle = ".eprt" Then
            DS = "EASM/EPRT"
		Else
            DS = UCase(Strings.Right(Dstyle, Len(Dstyle) - 1))
		End If
		
		Dim iMaxCnt As Integer
		iMaxCnt = Frm_Main.ListView1.Items.Count
		' Clears or creates column 3 in every row so results from an earlier run do not remain and
		' the OK/NG writes below have a cell to set.
		For k = 0 To iMaxCnt - 1
            ' エラーチェック欄のリセット
			If Frm_Main.ListView1.Items(k).SubItems.Count > 3 Then
                Frm_Main.ListView1.Items(k).SubItems(3).Text = ""
            Else
                Frm_Main.ListView1.Items(k).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
		Next 
		' Show the Cursor
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' iniに設定保存
		Call SetINI(LRet)
		
		' 3D出力オプション使用
		' Optionの判断
		Select Case LRet
			' The preferences are set once before the loop, so every file in the run is exported
			' with the same options.
			Case 6
				OptionCheck31()
			Case 7
				OptionCheck32()
			Case 8
				OptionCheck33()
			Case 9
				OptionCheck34()
		End Select
		
		' 変換ログファイルのオープン変換結果ログ作成
		FileNo = FreeFile
		' Output mode replaces the log in the application folder on every run.
		FileOpen(FileNo, My.Application.Info.DirectoryPath & "\連続変換.log", OpenMode.Output)
		PrintLine(FileNo, dtStart & "　変換開始")
		
		' Without SaveCheck, every file goes to Text1's folder: Dsc gets a trailing backslash for
		' Make_3D, and the folder is created when GetFolder fails. GetFolder raises an error for a
		' missing folder; with Resume Next in force, Chk_Path stays Nothing and CreateFolder runs.
		If Frm_Main.SaveCheck.Checked = False Then
			' プロパティのパスの後ろに"\"がある場合は削除する。
			If Strings.Right(Dsc, 1) = "\" Then
				Dst = Strings.Left(Dsc, Len(Dsc) - 1)
			Else
				Dst = Dsc
				Dsc = Dsc & "\"
			End If
			
			Chk_Path = FS.GetFolder(Dsc)
			If Chk_Path Is Nothing Then
				FS.CreateFolder(Dsc)
			End If
		Else
			' With SaveCheck on, this loop only looks for the first row that has a folder and then
			' makes sure Text1's folder exists; it does not create the rows' own folders.
			For k = 0 To iMaxCnt - 1
				Src = Frm_Main.ListView1.Items(k).SubItems(1).Text
				' パスを見て空なら特に何もしない。入っていたら、フォルダを作成or検出
				If Trim(Src) = "" Then
				Else
					Chk_Path = FS.GetFolder(Dsc)
					If Chk_Path Is Nothing Then
						FS.CreateFolder(Dsc)
					End If
					Exit For
				End If
			Next 
		End If
		
		' Checked again after both branches; in the SaveCheck case Dsc is Text1 exactly as typed.
		Chk_Path = FS.GetFolder(Dsc)
		If Chk_Path Is Nothing Then
			FS.CreateFolder(Dsc)
		End If
		' Set when any row returns 0; it chooses which closing message is shown.
		OKNGflag = False
		' From here an error jumps to L1. That skips the end-of-run log line, the closing of this
		' form and the closing message; L3 still restores the working directory and the menu
		' items, and L2 closes the log file.
		On Error GoTo L1
		dummy = True
		
		For k = 0 To iMaxCnt - 1
			Src_temp = Frm_Main.ListView1.Items(k).Text
			Src = Frm_Main.ListView1.Items(k).SubItems(1).Text
			
			' Rows with no folder in column 1 are not passed to Make_3D, and get no mark.
			If Trim(Src) = "" Then
				NowPoint = -1
				' パスを見て空なら特に何もしない。入っていたら、フォルダを作成or検出
				If dummy = True Then
				End If
			Else
				' パスを見て空なら特に何もしない。入っていたら、フォルダを作成or検出
				' Srcの末尾に"\"がなかったら付ける。
				If Strings.Right(Src, 1) = "\" Then
					' Column 0 holds the file name and column 1 its folder, so the folder "D:\cad"
					' and the name "p.sldprt" give the source path "D:\cad\p.sldprt".
					Dst = Src & Src_temp
				Else
					Dst = Src & "\" & Src_temp
				End If
                ' With SaveCheck on, the output folder is the source folder, so Dsc is replaced
                ' for each row and, for IGES, the working directory follows it. Without SaveCheck,
                ' Dsc stays Text1 plus a backslash for every row.
                If Frm_Main.SaveCheck.Checked = True Then
                    If Strings.Right(Src, 1) = "\" Then
                        Dsc_temp = Src
                    Else
                        Dsc_temp = Src & "\"
                    End If
                    Dsc = Dsc_temp
                    If LRet = 6 Then
                        swApplication.SetCurrentWorkingDirectory(Dsc)
                    End If
                End If
                ' Make_3D receives the source path, output folder, file name and extension. Its
                ' result sets column 3: 1 gives OK, 0 gives NG, 3 abandons the remaining rows
                ' through L1, and any other value leaves the cell blank.
                NowPoint = Make_3D(Dst, Dsc, Src_temp, Dstyle)
			End If
			
			If NowPoint = 1 Then
				If Frm_Main.ListView1.Items(k).SubItems.Count > 3 Then
					Frm_Main.ListView1.Items(k).SubItems(3).Text = "OK"
				Else
					Frm_Main.ListView1.Items(k).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, "OK"))
				End If
			ElseIf NowPoint = 0 Then 
				OKNGflag = True
				If Frm_Main.ListView1.Items(k).SubItems.Count > 3 Then
					Frm_Main.ListView1.Items(k).SubItems(3).Text = "NG"
				Else
					Frm_Main.ListView1.Items(k).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, "NG"))
				End If
			ElseIf NowPoint = 3 Then 
				' Err.Number is 0 on this jump, so L1 shows no error box, and the rows after this
				' one keep blank result cells.
				GoTo L1
			End If
		Next 
		' Reached only after every row has been handled; the log is closed before the user is
		' asked whether to open it.
		PrintLine(FileNo, Now & "　変換終了")
		FileClose(FileNo)
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		' Closing the form does not stop this handler; the code below still runs and ends by
		' passing through L3 and L2.
		Me.Close()
		Frm_Main.Activate()
		Frm_Main.T_Msg.Visible = False
		
		If OKNGflag = True Then
			result = MsgBox("変換に失敗したファイルがあります" & Chr(13) & "変換ログを表示しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "終了通知")
		Else
			result = MsgBox("変換正常終了" & Chr(13) & "変換ログを表示しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "終了通知")
		End If
		' Yes passes the log path to GetIniInfo.ShellExecute with the "open" verb.
		If result = MsgBoxResult.Yes Then
			GetIniInfo.ShellExecute(0, "open", My.Application.Info.DirectoryPath & "\連続変換.log", "", "", 5)
		End If
		
' SavedWorkDir is filled only when LRet is 6, so the restore is limited to IGES runs.
L3: 
		If LRet = 6 Then
            swApplication.SetCurrentWorkingDirectory(SavedWorkDir)
        End If
		
		' コマンドボタンを使用可能にする
		On Error Resume Next
		' Menu and toolbar items are enabled again after a run, whether it ended here or at L1.
		With Frm_Main
			.m22.Enabled = True
			.m23.Enabled = True
			.Toolbar1.Items(6).Enabled = True
			.Toolbar1.Items(7).Enabled = True
			.Toolbar1.Items(8).Enabled = True
			.Toolbar1.Items(9).Enabled = True
		End With
		' Jumps past the error handler, so L1 runs only after an error or a Make_3D result of 3.
		GoTo L2
L1: 
		If LRet = 3 Then
			If g_SWVer >= 18 Then
                swApplication.SetUserPreferenceToggle(406, Onkey(1))
                swApplication.SetUserPreferenceToggle(405, Onkey(0))
            End If
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' Errors with these specific codes, and the case of no error at all, end the run without a
		' message box; any other error shows its description.
		If (Err.Number <> -2147417848) And (Err.Number <> 462) And (Err.Number <> -2147023170) And (Err.Number <> 0) Then
			MsgBox(Err.Description, MsgBoxStyle.Critical)
		End If
		' On Error GoTo -1 clears the active exception so that the On Error Resume Next that
		' follows governs the cleanup at L3 and L2.
		On Error GoTo -1
		On Error Resume Next
		Frm_Main.T_Msg.Visible = False
		GoTo L3
L2: 
		' Last step on every path: closes the log and releases the FileSystemObject.
		FileClose(FileNo)
		FS = Nothing
    End Sub
    ''' <summary>
    ''' Closes without writing to the ini or changing any SolidWorks preference.
    ''' </summary>
    Private Sub CancelCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelCmd.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the form's current options to SetDefault.ini, which Shown reads back. SavePath is
    ''' always written; the other keys depend on i, the LRet code: 6 writes the IGES check boxes and
    ''' combo texts, 7 the eDrawings options, 8 the Parasolid version text and check box, 9 the STEP
    ''' settings. Check boxes are stored as CStr of their CheckState, so Checked becomes "1", and
    ''' Shown turns it back with CInt(Int(CDbl())).
    ''' </summary>
    Private Sub SetINI(ByVal i As Short)
        GetIniInfo.WriteValueString("SetSave", "SavePath", Frm_Main.Text1.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
        If i = 6 Then
            GetIniInfo.WriteValueString("Option", "Format3D", "6", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESChk1", CStr(Me.Ch_Solid.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESChk2", CStr(Me.Ch_Wire.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESChk3", CStr(Me.Ch_3DEX.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESChk4", CStr(Me.Ch_SkEX.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESChk5", CStr(Me.Ch_Trim.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESChk6", CStr(Me.Ch_Mono.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESChk7", CStr(Me.Ch_Flat.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESChk8", CStr(Me.Ch_Spl.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESCmb1", Me.Cmb_Solid.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESCmb2", Me.Cmb_Wire.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "IGESCmb3", Me.Cmb_Surface.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
        ElseIf i = 8 Then
            GetIniInfo.WriteValueString("Option", "Format3D", "8", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "PARAVER", Me.ParaVerC.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "PARAC", CStr(Me.PARACK.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
        ElseIf i = 9 Then
            GetIniInfo.WriteValueString("Option", "Format3D", "9", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "STEPVER", Me.Cb_StepV.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            ' STEPF is "1" for OBStep1 and "2" otherwise; Shown selects OBStep1 only when the
            ' value is 1.
            If Me.OBStep1.Checked = True Then
                GetIniInfo.WriteValueString("Option", "STEPF", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                GetIniInfo.WriteValueString("Option", "STEPF", "2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            GetIniInfo.WriteValueString("Option", "STEPC", CStr(Me.CKStep.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "STEPC1", CStr(Me.CkStep1.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "STEPC2", CStr(Me.CkStep2.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "STEPC3", CStr(Me.CkStep3.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            GetIniInfo.WriteValueString("Option", "STEPC4", CStr(Me.CkStep4.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
        ElseIf i = 7 Then
            GetIniInfo.WriteValueString("Option", "Format3D", "7", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            If Me.eDrawCk31.Checked = True Then
                GetIniInfo.WriteValueString("Option", "EDrawOpt1", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                GetIniInfo.WriteValueString("Option", "EDrawOpt1", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Me.eDrawCk32.Checked = True Then
                GetIniInfo.WriteValueString("Option", "EDrawOpt2", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                GetIniInfo.WriteValueString("Option", "EDrawOpt2", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Me.eDrawCk33.Checked = True Then
                GetIniInfo.WriteValueString("Option", "EDrawOpt3", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                GetIniInfo.WriteValueString("Option", "EDrawOpt3", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Me.eDrawCk34.Checked = True Then
                GetIniInfo.WriteValueString("Option", "EDrawOpt4", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                GetIniInfo.WriteValueString("Option", "EDrawOpt4", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Me.eDrawCk35.Checked = True Then
                GetIniInfo.WriteValueString("Option", "EDrawOpt5", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                GetIniInfo.WriteValueString("Option", "EDrawOpt5", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            ' These two keys are inverted compared with the others: "0" means eDrawOpt1, and below
            ' RB_CF1, is selected. Shown reads them back the same way.
            If Me.eDrawOpt1.Checked = True Then
                GetIniInfo.WriteValueString("Option", "EDrawCHK1", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                GetIniInfo.WriteValueString("Option", "EDrawCHK1", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Me.RB_CF1.Checked = True Then
                GetIniInfo.WriteValueString("Option", "EDrawCHK2", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                GetIniInfo.WriteValueString("Option", "EDrawCHK2", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the IGES settings to SolidWorks user preferences. Each combo box is mapped by its
    ''' exact display text to an integer, and text that matches nothing gets a fallback: 1 for the
    ''' wire type, 3 for the solid type and 10 for the surface type. Ch_Trim sets two toggles; each
    ''' of the other check boxes read here sets one.
    ''' </summary>
    Sub OptionCheck31()
        '処理固有のパラメータを設定
        If Me.Cmb_Wire.Text = "B-スプライン" Then
            ok = swApplication.SetUserPreferenceIntegerValue(85, 0)
        Else
            ok = swApplication.SetUserPreferenceIntegerValue(85, 1)
        End If

        If Me.Cmb_Solid.Text = "ﾄﾘﾑｻｰﾌｪｽ" Then
            ok = swApplication.SetUserPreferenceIntegerValue(83, 0)
        ElseIf Me.Cmb_Solid.Text = "境界ｻｰﾌｪｽ" Then
            ok = swApplication.SetUserPreferenceIntegerValue(83, 4)
        Else
            ok = swApplication.SetUserPreferenceIntegerValue(83, 3)
        End If

        Dim iges_select_type As Short
        ' Example: "NURBS" gives 1, and any text outside the list, including an empty box, gives
        ' 10.
        If Me.Cmb_Surface.Text = "STANDARD" Then
            iges_select_type = 0
        ElseIf Me.Cmb_Surface.Text = "NURBS" Then
            iges_select_type = 1
        ElseIf Me.Cmb_Surface.Text = "ANSYS" Then
            iges_select_type = 2
        ElseIf Me.Cmb_Surface.Text = "COSMOS" Then
            iges_select_type = 3
        ElseIf Me.Cmb_Surface.Text = "MASTERCAM" Then
            iges_select_type = 4
        ElseIf Me.Cmb_Surface.Text = "SURFCAM" Then
            iges_select_type = 5
        ElseIf Me.Cmb_Surface.Text = "SMARTCAM" Then
            iges_select_type = 6
        ElseIf Me.Cmb_Surface.Text = "TEKSOFT" Then
            iges_select_type = 7
        ElseIf Me.Cmb_Surface.Text = "ALPHACAM" Then
            iges_select_type = 8
        ElseIf Me.Cmb_Surface.Text = "MULTICAD" Then
            iges_select_type = 9
        Else
            iges_select_type = 10
        End If
        ok = swApplication.SetUserPreferenceIntegerValue(84, iges_select_type)

        ' Besides setting the toggle, the choice is stored in g_Mono.
        If Me.Ch_Mono.CheckState = CheckState.Unchecked Then
            g_Mono = False
            swApplication.SetUserPreferenceToggle(109, False)
        Else
            g_Mono = True
            swApplication.SetUserPreferenceToggle(109, True)
        End If
        If Me.Ch_Wire.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(186, False)
        Else
            swApplication.SetUserPreferenceToggle(186, True)
        End If

        If Me.Ch_3DEX.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(185, False)
        Else
            swApplication.SetUserPreferenceToggle(185, True)
        End If

        If Me.Ch_SkEX.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(108, False)
        Else
            swApplication.SetUserPreferenceToggle(108, True)
        End If

        If Me.Ch_Solid.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(184, False)
        Else
            swApplication.SetUserPreferenceToggle(184, True)
        End If

        If Me.Ch_Flat.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(110, False)
        Else
            swApplication.SetUserPreferenceToggle(110, True)
        End If

        If Me.Ch_Trim.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(107, False)
        Else
            swApplication.SetUserPreferenceToggle(107, True)
        End If

        If Me.Ch_Trim.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(568, False)
        Else
            swApplication.SetUserPreferenceToggle(568, True)
        End If

    End Sub
    ''' <summary>
    ''' Applies the eDrawings options: eDrawCk31 to eDrawCk35 and eDrawOpt1 each set one toggle, and
    ''' RB_CF1 sets the integer value to 1, otherwise 2.
    ''' </summary>
    Sub OptionCheck32()
        If eDrawCk31.Checked = True Then
            swApplication.SetUserPreferenceToggle(212, True)
        Else
            swApplication.SetUserPreferenceToggle(212, False)
        End If
        If eDrawCk32.Checked = True Then
            swApplication.SetUserPreferenceToggle(221, True)
        Else
            swApplication.SetUserPreferenceToggle(221, False)
        End If

        If eDrawCk33.Checked = True Then
            swApplication.SetUserPreferenceToggle(385, True)
        Else
            swApplication.SetUserPreferenceToggle(385, False)
        End If

        If eDrawCk34.Checked = True Then
            swApplication.SetUserPreferenceToggle(224, True)
        Else
            swApplication.SetUserPreferenceToggle(224, False)
        End If

        If eDrawCk35.Checked = True Then
            swApplication.SetUserPreferenceToggle(367, True)
        Else
            swApplication.SetUserPreferenceToggle(367, False)
        End If

        If eDrawOpt1.Checked = True Then
            swApplication.SetUserPreferenceToggle(366, True)
        Else
            swApplication.SetUserPreferenceToggle(366, False)
        End If

        If RB_CF1.Checked = True Then
            swApplication.SetUserPreferenceIntegerValue(237, 1)
        Else
            swApplication.SetUserPreferenceIntegerValue(237, 2)
        End If
    End Sub
    ''' <summary>
    ''' The value sent is SelectedValue, the swParasolidOutputVersion_e value bound in Add_Item and
    ''' converted to Short, not the text shown in the box.
    ''' </summary>
    Sub OptionCheck33()
        Dim ParaVersion As Short
        ParaVersion = CType(Me.ParaVerC.SelectedValue, Short)
        ok = swApplication.SetUserPreferenceIntegerValue(89, ParaVersion) '89

        If Me.PARACK.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(12, False)
        Else
            swApplication.SetUserPreferenceToggle(12, True)
        End If
    End Sub
    ''' <summary>
    ''' Applies the STEP options. AP214 sets 214; any other text, the AP203 case, sets 203 and also
    ''' applies the CkStep1 toggle, which is why the Cb_StepV handler disables CkStep1 for AP214.
    ''' The value for 142 is 0 with OBStep1 and otherwise 2 or 1 from CKStep, matching the OBStep
    ''' handlers, which enable CKStep only with OBStep2.
    ''' </summary>
    Sub OptionCheck34()
        'Option 81項目の設定
        'オプション設定
        If Me.Cb_StepV.Text = "AP214" Then
            ok = swApplication.SetUserPreferenceIntegerValue(75, 214) '75 214
        Else
            ok = swApplication.SetUserPreferenceIntegerValue(75, 203)
            If Me.CkStep1.Checked = False Then
                swApplication.SetUserPreferenceToggle(403, False)
            Else
                swApplication.SetUserPreferenceToggle(403, True)
            End If
        End If

        If Me.OBStep1.Checked Then
            ok = swApplication.SetUserPreferenceIntegerValue(142, 0)
        Else
            If Me.CKStep.Checked Then
                ok = swApplication.SetUserPreferenceIntegerValue(142, 2)
            Else
                ok = swApplication.SetUserPreferenceIntegerValue(142, 1)
            End If
        End If
        If Me.CkStep2.Checked = False Then
            swApplication.SetUserPreferenceToggle(397, False)
        Else
            swApplication.SetUserPreferenceToggle(397, True)
        End If
        If Me.CkStep3.Checked = False Then
            swApplication.SetUserPreferenceToggle(396, False)
        Else
            swApplication.SetUserPreferenceToggle(396, True)
        End If
        If Me.CkStep4.Checked = False Then
            swApplication.SetUserPreferenceToggle(497, False)
        Else
            swApplication.SetUserPreferenceToggle(497, True)
        End If
    End Sub
    ''' <summary>
    ''' Fills the STEP protocol list and binds the Parasolid version list; Shown calls it before
    ''' reading the ini so the saved texts can be matched. Each DictionaryEntry pairs the shown text
    ''' (Key) with the enum value (Value) that OptionCheck33 sends, while SetINI stores the text and
    ''' Shown matches it. The list runs newest first. Cb_StepV is cleared first and rebinding
    ''' replaces the Parasolid list, so calling this again does not duplicate entries.
    ''' </summary>
    Sub Add_Item()
        Cb_StepV.Items.Clear()
        Cb_StepV.Items.Add("AP203")
        Cb_StepV.Items.Add("AP214")

        Dim arL As ArrayList = New ArrayList()
        arL.Add(New DictionaryEntry("27.0", swParasolidOutputVersion_e.swParasolidOutputSchema_27_0))
        arL.Add(New DictionaryEntry("26.0", swParasolidOutputVersion_e.swParasolidOutputSchema_26_0))
        arL.Add(New DictionaryEntry("25.0", swParasolidOutputVersion_e.swParasolidOutputSchema_25_0))
        arL.Add(New DictionaryEntry("24.0", swParasolidOutputVersion_e.swParasolidOutputSchema_24_0))
        arL.Add(New DictionaryEntry("23.0", swParasolidOutputVersion_e.swParasolidOutputSchema_23_0))
        arL.Add(New DictionaryEntry("22.0", swParasolidOutputVersion_e.swParasolidOutputSchema_22_0))
        arL.Add(New DictionaryEntry("21.0", swParasolidOutputVersion_e.swParasolidOutputSchema_21_0))
        arL.Add(New DictionaryEntry("20.0", swParasolidOutputVersion_e.swParasolidOutputSchema_20_0))
        arL.Add(New DictionaryEntry("19.1", swParasolidOutputVersion_e.swParasolidOutputSchema_19_1))
        arL.Add(New DictionaryEntry("18.1", swParasolidOutputVersion_e.swParasolidOutputSchema_18_0))
        arL.Add(New DictionaryEntry("17.1", swParasolidOutputVersion_e.swParasolidOutputSchema_17_1))
        arL.Add(New DictionaryEntry("16.1", swParasolidOutputVersion_e.swParasolidOutputSchema_16_1))
        arL.Add(New DictionaryEntry("16.0", swParasolidOutputVersion_e.swParasolidOutputSchema_16_0))
        arL.Add(New DictionaryEntry("15.1", swParasolidOutputVersion_e.swParasolidOutputSchema_15_1))
        arL.Add(New DictionaryEntry("15.0", swParasolidOutputVersion_e.swParasolidOutputSchema_15_0))
        arL.Add(New DictionaryEntry("14.0", swParasolidOutputVersion_e.swParasolidOutputSchema_14_0))
        arL.Add(New DictionaryEntry("13.0", swParasolidOutputVersion_e.swParasolidOutputSchema_13_0))
        arL.Add(New DictionaryEntry("12.1", swParasolidOutputVersion_e.swParasolidOutputSchema_12_1))
        arL.Add(New DictionaryEntry("12.0", swParasolidOutputVersion_e.swParasolidOutputSchema_12_0))
        arL.Add(New DictionaryEntry("11.1", swParasolidOutputVersion_e.swParasolidOutputSchema_11_1))
        arL.Add(New DictionaryEntry("11.0", swParasolidOutputVersion_e.swParasolidOutputSchema_11_0))
        arL.Add(New DictionaryEntry("10.0", swParasolidOutputVersion_e.swParasolidOutputSchema_10_0))
        arL.Add(New DictionaryEntry("9.1", swParasolidOutputVersion_e.swParasolidOutputSchema_9_1))
        arL.Add(New DictionaryEntry("9.0", swParasolidOutputVersion_e.swParasolidOutputSchema_9_0))
        arL.Add(New DictionaryEntry("8.0", swParasolidOutputVersion_e.swParasolidOutputSchema_8_0))

        ParaVerC.DataSource = arL
        ParaVerC.DisplayMember = "key"
        ParaVerC.ValueMember = "Value"
    End Sub
    ''' <summary>
    ''' Shared by the four format radio buttons. It acts only on the button that becomes checked,
    ''' since a group change also raises the event on the button being unchecked. The index is the
    ''' last character of the control name: OP_7 gives 7, which OP_Change maps to the Parasolid
    ''' panel.
    ''' </summary>
    Private Sub OP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OP_5.CheckedChanged, OP_6.CheckedChanged, OP_7.CheckedChanged, OP_8.CheckedChanged
        If ConvertFile.g_LoadSW Then
            If sender.checked = True Then
                Dim ctlName As String
                ctlName = sender.name
                OP_Change(CInt(Val(Strings.Right(ctlName, 1))))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows exactly one of the four option panels, which Shown places at the same position: 5
    ''' IGES, 6 eDrawings, 7 Parasolid, 8 STEP. Any other index leaves visibility unchanged.
    ''' </summary>
    Private Sub OP_Change(ByVal Index As Integer)
        '3DEx画面の表示・非表示制御
        If Index = 6 Then
            F_EDRAW3.Visible = True
            F_IGES.Visible = False
            F_PARA.Visible = False
            F_STEP.Visible = False
        ElseIf Index = 7 Then
            F_EDRAW3.Visible = False
            F_PARA.Visible = True
            F_IGES.Visible = False
            F_STEP.Visible = False
        ElseIf Index = 8 Then
            F_EDRAW3.Visible = False
            F_PARA.Visible = False
            F_STEP.Visible = True
            F_IGES.Visible = False
        ElseIf Index = 5 Then
            F_EDRAW3.Visible = False
            F_PARA.Visible = False
            F_STEP.Visible = False
            F_IGES.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Turning wire output off disables the wire-type box; OptionCheck31 still applies its value.
    ''' </summary>
    Private Sub Ch_Wire_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ch_Wire.CheckedChanged
        If Me.Ch_Wire.CheckState = CheckState.Unchecked Then
            Me.Cmb_Wire.Enabled = False
        Else
            Me.Cmb_Wire.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' eDrawOpt1, eDrawOpt2 and eDrawCk35 can be used only while eDrawCk34 is checked; Shown
    ''' repeats this rule when it loads EDrawOpt4.
    ''' </summary>
    Private Sub eDrawCk34_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eDrawCk34.CheckedChanged
        If Me.eDrawCk34.Checked = True Then
            Me.eDrawOpt1.Enabled = True
            Me.eDrawOpt2.Enabled = True
            Me.eDrawCk35.Enabled = True
        Else
            Me.eDrawOpt1.Enabled = False
            Me.eDrawOpt2.Enabled = False
            Me.eDrawCk35.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the controls from SetDefault.ini each time the form appears, for every format rather
    ''' than only the saved one, so switching formats shows the stored values. On Error Resume Next
    ''' skips any assignment whose value cannot be converted: CDbl of an empty string raises, so
    ''' that control keeps its designer state.
    ''' </summary>
    Private Sub Frm_TIFOption_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim ChkVer As String
        Dim Stmp As String
        Dim iTmp(11) As String
        On Error Resume Next

        Call Add_Item()
        ChkVer = GetIniInfo.GetIniString("Option", "Format3D", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        '

        iTmp(0) = GetIniInfo.GetIniString("Option", "IGESChk1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        iTmp(1) = GetIniInfo.GetIniString("Option", "IGESChk2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        iTmp(2) = GetIniInfo.GetIniString("Option", "IGESChk3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        iTmp(3) = GetIniInfo.GetIniString("Option", "IGESChk4", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        iTmp(4) = GetIniInfo.GetIniString("Option", "IGESChk5", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        iTmp(5) = GetIniInfo.GetIniString("Option", "IGESChk6", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        iTmp(6) = GetIniInfo.GetIniString("Option", "IGESChk7", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        ' IGESChk8 goes to iTmp(11) because slots 7 to 9 hold the three combo texts read below.
        iTmp(11) = GetIniInfo.GetIniString("Option", "IGESChk8", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        ' CheckState values come back as numbers: "1" becomes CheckState.Checked.
        Me.Ch_Solid.CheckState = CInt(Int(CDbl(iTmp(0))))
        Me.Ch_Wire.CheckState = CInt(Int(CDbl(iTmp(1))))
        Me.Ch_3DEX.CheckState = CInt(Int(CDbl(iTmp(2))))
        Me.Ch_SkEX.CheckState = CInt(Int(CDbl(iTmp(3))))
        Me.Ch_Trim.CheckState = CInt(Int(CDbl(iTmp(4))))
        Me.Ch_Mono.CheckState = CInt(Int(CDbl(iTmp(5))))
        Me.Ch_Flat.CheckState = CInt(Int(CDbl(iTmp(6))))
        Me.Ch_Spl.CheckState = CInt(Int(CDbl(iTmp(11))))

        iTmp(7) = GetIniInfo.GetIniString("Option", "IGESCmb1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        iTmp(8) = GetIniInfo.GetIniString("Option", "IGESCmb2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        iTmp(9) = GetIniInfo.GetIniString("Option", "IGESCmb3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        ' The extra solid type is added before the saved texts are assigned, and only when g_SWVer
        ' is at least 19.
        If g_SWVer >= 19 Then
            Me.Cmb_Solid.Items.Add("境界ｻｰﾌｪｽ")
        End If
        Me.Cmb_Solid.Text = iTmp(7)
        Me.Cmb_Wire.Text = iTmp(8)
        Me.Cmb_Surface.Text = iTmp(9)

        ' Setting CheckState raises the change handlers only when the value differs from the
        ' current one, so the enable rules are applied here directly.
        If Me.Ch_Solid.CheckState = CheckState.Unchecked Then
            Me.Cmb_Solid.Enabled = False
            Me.Cmb_Surface.Enabled = False
        End If
        If Me.Ch_Wire.CheckState = CheckState.Unchecked Then
            Me.Cmb_Wire.Enabled = False
        End If
        Dim Stmp2 As String

        Stmp2 = GetIniInfo.GetIniString("Option", "EDrawOpt1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        If Stmp2 = "1" Then
            Me.eDrawCk31.Checked = True
        Else
            Me.eDrawCk31.Checked = False
        End If

        Stmp2 = GetIniInfo.GetIniString("Option", "EDrawOpt2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        If Stmp2 = "1" Then
            Me.eDrawCk32.Checked = True
        Else
            Me.eDrawCk32.Checked = False
        End If

        Stmp2 = GetIniInfo.GetIniString("Option", "EDrawOpt3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        If Stmp2 = "1" Then
            Me.eDrawCk33.Checked = True
        Else
            Me.eDrawCk33.Checked = False
        End If

        Stmp2 = GetIniInfo.GetIniString("Option", "EDrawOpt4", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        If Stmp2 = "1" Then
            Me.eDrawCk34.Checked = True
            Me.eDrawOpt1.Enabled = True
            Me.eDrawOpt2.Enabled = True
            Me.eDrawCk35.Enabled = True
        Else
            Me.eDrawCk34.Checked = False
            Me.eDrawOpt1.Enabled = False
            Me.eDrawOpt2.Enabled = False
            Me.eDrawCk35.Enabled = False
        End If

        Stmp2 = GetIniInfo.GetIniString("Option", "EDrawOpt5", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        If Stmp2 = "1" Then
            Me.eDrawCk35.Checked = True
        Else
            Me.eDrawCk35.Checked = False
        End If

        ' EDrawCHK1 "0" selects eDrawOpt1 and any other value eDrawOpt2; EDrawCHK2 "1" selects
        ' RB_CF2 and any other value RB_CF1. A missing key therefore gives eDrawOpt2 and RB_CF1.
        Stmp2 = GetIniInfo.GetIniString("Option", "EDrawCHK1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        If Stmp2 = "0" Then
            Me.eDrawOpt1.Checked = True
        Else
            Me.eDrawOpt2.Checked = True
        End If

        Stmp2 = GetIniInfo.GetIniString("Option", "EDrawCHK2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        If Stmp2 = "1" Then
            Me.RB_CF2.Checked = True
        Else
            Me.RB_CF1.Checked = True
        End If

        'Paraの変換設定をiniから取得 2009.01.28 start 
        Stmp = GetIniInfo.GetIniString("Option", "PARAVER", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        ' Selected by its text; no match leaves no selection (setting Text does not, under Mono).
        Me.ParaVerC.SelectedIndex = Me.ParaVerC.FindStringExact(Stmp)
        ' When no saved version is usable, the second list entry is chosen; with the order from
        ' Add_Item that is "26.0".
        If Me.ParaVerC.Text = "" Then
            Me.ParaVerC.SelectedIndex = 1
        End If

        '
        Stmp = GetIniInfo.GetIniString("Option", "PARAC", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        Me.PARACK.CheckState = CInt(Int(CDbl(Stmp)))

        'Stepの変換設定をiniから取得 2009.01.28 start 
        'Fomatから取得
        Dim ver1 As String
        ver1 = GetIniInfo.GetIniString("Option", "STEPVER", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        Me.Cb_StepV.Text = ver1
        'Frameから取得
        ver1 = GetIniInfo.GetIniString("Option", "STEPF", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        ' CKStep's enabled state is also set here, because checking a button that is already
        ' checked raises no event.
        If CDbl(ver1) = 1 Then
            Me.OBStep1.Checked = True
            Me.CKStep.Enabled = False
        Else
            Me.OBStep2.Checked = True
            Me.CKStep.Enabled = True
        End If
        '
        ver1 = GetIniInfo.GetIniString("Option", "STEPC", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        Me.CKStep.CheckState = CInt(Int(CDbl(ver1)))
        '
        ver1 = GetIniInfo.GetIniString("Option", "STEPC1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        Me.CkStep1.CheckState = CInt(Int(CDbl(ver1)))
        '
        Me.CkStep2.Visible = True
        Me.CkStep3.Visible = True
        Me.CkStep4.Visible = True
        ver1 = GetIniInfo.GetIniString("Option", "STEPC2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        Me.CkStep2.CheckState = CInt(Int(CDbl(ver1)))
        ver1 = GetIniInfo.GetIniString("Option", "STEPC3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        Me.CkStep3.CheckState = CInt(Int(CDbl(ver1)))
        ver1 = GetIniInfo.GetIniString("Option", "STEPC4", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        Me.CkStep4.CheckState = CInt(Int(CDbl(ver1)))
        '
        'Stepここまで
        If ChkVer < "6" Or ChkVer > "9" Then
            ChkVer = "6"
        End If

        ' iniに記述されているバージョンのラジオボタンをDefault、Click しておく。
        Me.F_IGES.Top = 60
        Me.F_IGES.Left = 30
        Me.F_PARA.Top = 60
        Me.F_PARA.Left = 30
        Me.F_STEP.Top = 60
        Me.F_STEP.Left = 30
        Me.F_EDRAW3.Top = 60
        Me.F_EDRAW3.Left = 30

        ' Format3D codes are one above the radio suffix: 6 checks OP_5 and 9 checks OP_8.
        Select Case CShort(ChkVer)
            Case 6
                OP_5.Checked = True
            Case 7
                OP_6.Checked = True
            Case 8
                OP_7.Checked = True
            Case 9
                OP_8.Checked = True
            Case Else
                OP_5.Checked = True
        End Select
        ' Checking a button raises OP_CheckedChanged only if it was not already checked, so
        ' OP_Change is called directly with the same index; for example, ChkVer "8" gives 7 and
        ' the Parasolid panel.
        If CShort(ChkVer) > 5 Then
            OP_Change(CShort(ChkVer - 1))
        End If
    End Sub

    ''' <summary>
    ''' CkStep1 affects only AP203 output in OptionCheck34, so it is disabled while AP214 is
    ''' selected.
    ''' </summary>
    Private Sub Cb_StepV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cb_StepV.SelectedIndexChanged
        If Me.Cb_StepV.Text = "AP214" Then
            Me.CkStep1.Enabled = False
        Else
            Me.CkStep1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' With OBStep1, OptionCheck34 ignores CKStep, so CKStep is disabled; OBStep2 below enables it
    ''' again.
    ''' </summary>
    Private Sub OBStep1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OBStep1.CheckedChanged
        If Me.OBStep1.Checked Then
            Me.CKStep.Enabled = False
        End If
    End Sub
    Private Sub OBStep2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OBStep2.CheckedChanged
        If Me.OBStep2.Checked Then
            Me.CKStep.Enabled = True
        End If
    End Sub
End Class
