''' <summary>
''' The version window that the hidden menu m3 shows: the add-in's title and version.
''' </summary>
Friend Class Frm_バージョン
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim Info As New ApplicationServices.AssemblyInfo(GetType(Frm_バージョン).Assembly)
        Dim Label1 As New Label With {.Text = Info.Title & "  Version " & Info.Version.ToString(), .AutoSize = True, .Location = New Point(20, 20)}
        Dim Cmd_OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(20, 60)}
        Me.Text = "ﾊﾞｰｼﾞｮﾝ"
        Me.ClientSize = New Size(300, 100)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Cmd_OK)
        Me.AcceptButton = Cmd_OK
    End Sub
End Class
