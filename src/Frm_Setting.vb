' Shows the database file path stored in application settings and indicates with status images
' whether that path passes FilePathCheck. Load copies My.Settings.APPconfig_mdbPath into the text
' box and runs ConnectChk. Every later text change, including a path placed there by the open-file
' button, runs ConnectChk again. Mouse enter and leave on the open button are routed by control
' name through ImageChangeMove to But_ImageChange.
Namespace HealthCare
Public Class Frm_Setting

    Private Sub Frm_Setting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '------------------------------------------------------------------
        ' 処理概要：起動イベント
        '------------------------------------------------------------------
        '変数宣言-----------------------------------------------------
        '-------------------------------------------------------------


        Me.Txt_mdbFilePath.Text = My.Settings.APPconfig_mdbPath
        ' Assigning Text above raises TextChanged when the value differs, so ConnectChk may run
        ' twice on load; this explicit call also covers an unchanged, empty box.
        ConnectChk()

    End Sub

    Private Sub Txt_mdbFilePath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_mdbFilePath.TextChanged
        '------------------------------------------------------------------
        ' 処理概要：テキスト変更イベント
        '------------------------------------------------------------------
        ConnectChk()
    End Sub

    ''' <summary>
    ''' Or does not short-circuit, so FilePathCheck is called even on empty text; a False result or
    ''' empty text shows the NG and OhNO images, anything else the OK and Good images.
    ''' </summary>
    Private Sub ConnectChk()
        '------------------------------------------------------------------
        ' 処理概要：接続確認処理
        '------------------------------------------------------------------
        '画像は初期化
        If FilePathCheck(Me.Txt_mdbFilePath.Text) = False Or Me.Txt_mdbFilePath.Text = "" Then
            Me.Pic_Connection.Image = My.Resources.Connect_NG
            Me.Pic_Msg.Image = My.Resources.OhNO
        Else
            Me.Pic_Connection.Image = My.Resources.Connect_OK
            Me.Pic_Msg.Image = My.Resources.Good
        End If


    End Sub

    ''' <summary>
    ''' Passes the path text box itself to FileOpenDialogBox with a filter listing .hcr files first
    ''' and then all files.
    ''' </summary>
    Private Sub But_FileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_FileOpen.Click
        '------------------------------------------------------------------
        ' 処理概要：ファイルを開くクリックイベント
        '------------------------------------------------------------------

        FileOpenDialogBox(Me.Txt_mdbFilePath, "Health Care Record Table (*.hcr)|*.hcr|" & _
                                "すべてのファイル (*.*)|*.*")

    End Sub

    Private Sub But_FileOpen_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_FileOpen.MouseEnter
        ImageChangeMove(sender.Name, False)
    End Sub

    Private Sub But_FileOpen_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_FileOpen.MouseLeave
        ImageChangeMove(sender.Name, True)
    End Sub

    ''' <summary>
    ''' Only "But_FileOpen" is matched, so any other name does nothing; the leave handler passes
    ''' True and the enter handler passes False, with 11 forwarded unchanged to But_ImageChange.
    ''' </summary>
    Private Sub ImageChangeMove(ByVal ctlName As String, Optional ByVal blnFlg As Boolean = True)
        '------------------------------------------------------------------
        ' 処理概要：イメージ変更処理
        '------------------------------------------------------------------

        Select Case ctlName
            Case "But_FileOpen"
                But_ImageChange(But_FileOpen, 11, blnFlg)
        End Select

    End Sub

End Class
End Namespace
