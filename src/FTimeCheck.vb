' Saves the click time and checkbox flag to a per-user registry key, then closes.
Imports Microsoft.Win32
Public Class FTimeCheck

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Regkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)

        ' Quoted separators keep slashes and colons fixed whatever the regional date settings.
        Regkey.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))

        If Ck_KeIZoku.Checked Then
            Regkey.SetValue("04", "1")
        Else
            Regkey.SetValue("04", "0")
        End If
        Me.Close()
    End Sub
End Class
