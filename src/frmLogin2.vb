''' <summary>
''' Shows the user, PW and vault values held in shared globals, read from PDMW_Property_P.ini in the
''' program directory, and saves them back when OK is pressed. Load fills the boxes after
''' fncLoginReadINI runs, OK compares the boxes with the same globals, and Enter in each box moves
''' focus along user, PW, vault, then OK.
''' </summary>
Friend Class frmLogin2
    Inherits System.Windows.Forms.Form
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub frmLogin2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		On Error GoTo L0


        ' The shared INI path is assigned before the read call and stays set for the later write
        ' from OK.
        g_INIFile_P = My.Application.Info.DirectoryPath & "\PDMW_Property_P.ini"
		 Call fncLoginReadINI()
		
		txtUser.Text = g_strPDMWID
		txtPW.Text = g_strPDMWPW
		txtVault.Text = g_strPDMWHost
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default		
		cmdOK.Focus()
		
		Exit Sub
L0: 
		Dim errMsg As String
		
		' A nonzero error number is put in front of the description with no separator between
		' them.
		If Err.Number Then errMsg = CStr(Err.Number)
		errMsg = errMsg & Err.Description
		MsgBox(errMsg, MsgBoxStyle.Exclamation, "WorkgroupPDM ﾛｸﾞｲﾝ")
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' A change in any one box rewrites all three globals and the INI, while identical values
		' skip the write.
		If g_strPDMWID <> txtUser.Text Or  g_strPDMWHost <> txtVault.Text Or g_strPDMWPW <> txtPW.Text Then
			g_strPDMWID = txtUser.Text
			g_strPDMWHost = txtVault.Text
			g_strPDMWPW = txtPW.Text
			Call fncLoginWriteINI()
		End If
		Me.Close()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub txtUser_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtUser.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		 ' Enter moves focus from user to password to vault to the save button.
		 If KeyCode = Keys.Return Then 
			txtPW.Focus
			txtPW.SelectionLength =Len(txtPW.Text)
		End If 
	End Sub
	
	Private Sub txtPW_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPW.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		 If KeyCode = Keys.Return Then 
			txtVault.Focus
			txtVault.SelectionLength = Len(txtVault.Text)
		End If 
	End Sub
	
	Private Sub txtVault_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtVault.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		If KeyCode = Keys.Return Then 
			cmdOK.Focus
		End If 
	End Sub
	
	Private Sub Cmd_Check_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd_Check.Click
		
	End Sub
End Class
