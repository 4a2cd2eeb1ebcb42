' Calls DBBackup with the label "_End_" whenever the main form has finished closing.
Option Explicit On

Namespace HealthCare
Partial Public Class Frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FormClosed fires only after a close is final, so a cancelled close never triggers the
    ''' backup.
    ''' </summary>
    Private Sub Frm_Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'ﾊﾞｯｸｱｯﾌﾟ作成
        DBBackup("_End_")

    End Sub

End Class
End Namespace
