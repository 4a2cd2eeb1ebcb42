' Checks the typed password against g_PassText, which the caller sets beforehand; a match sets
' Frm_UserSetting.g_PassOK and closes, and Cancel closes without setting it.
Namespace HealthCare
Public Class Frm_PasswordCheck
    Public g_PassText As String
    Private Sub But_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_OK.Click
        If g_PassText = Txt_Password.Text Then
            Frm_UserSetting.g_PassOK = True
            Me.Close()
        Else
            ' A mismatch leaves the form open so the user can try again.
            MsgBox("パスワードが相違します", vbExclamation, "注意")
        End If

    End Sub

    Private Sub But_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Cancel.Click
        Me.Close()
    End Sub
End Class
End Namespace
