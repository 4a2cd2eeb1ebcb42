' Displays the main form's birthday list in a text box when the form loads, and closes on the
' close button.
Namespace HealthCare
Public Class Frm_Mail

    Private Sub But_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Close.Click

        Me.Close()

    End Sub

    Private Sub Frm_Mail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The text is copied once at load, so later changes to the main form's list do not show
        ' here.
        Txt_BirthDayList.Text = My.Forms.Frm_Main.sBirthDayList

        Me.Refresh()

    End Sub
End Class
End Namespace
