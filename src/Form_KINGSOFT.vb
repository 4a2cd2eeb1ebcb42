' Offers three optional software items, each with a check box and a group keyed by index 0, 1 or
' 2. On load, each index for which GetRegKey returns True is shown unchecked and locked, and the
' others start checked. When OK is pressed, each still-checked index whose GetRegKey result is
' False is passed in turn to the Form_DL dialog, and then the form closes. Two link labels open
' fixed web pages in the default browser.
Namespace HealthCare
Public Class Form_KINGSOFT

    ''' <summary>
    ''' Btn_OK_Click uses the same index for GetRegKey and for Form_DL.G_DLID, so the three blocks
    ''' must keep matching index order.
    ''' </summary>
    Private Sub Form_KINGSOFT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '**********************************************************************************
        '処理概要   : フォームロード時の処理
        '
        'パラメータ : なし 
        '関数戻り値 : なし
        '**********************************************************************************

        '===== 「体重管理ツール」タイトル表示  =====
        Lbl_Title.Text = "体重管理ツールの作者「サンプル作者」からのお勧めソフトウェアです。" & Chr(13) & "この機会に以下のツールをインストールしてみてはいかがですか？"

        '===== お勧めソフトの表示  =====
        'Yahoo!ツールバー
        If GetRegKey(0) = True Then
            ' Disabling both the check box and its group stops the user from re-selecting an item
            ' that GetRegKey already flags.
            Chk_Yahoo.Checked = False
            Chk_Yahoo.Enabled = False
            Grp_Yahoo.Enabled = False
        Else
            ' Items that GetRegKey does not flag are opted in by default.
            Chk_Yahoo.Checked = True
        End If

        'KINGSOFT Office 2010 
        If GetRegKey(1) = True Then
            Chk_KINGOFFICE.Checked = False
            Chk_KINGOFFICE.Enabled = False
            Grp_KINGOFFICE.Enabled = False
        Else
            Chk_KINGOFFICE.Checked = True
        End If

        'KINGSOFT Internet Security 2011 
        If GetRegKey(2) = True Then
            Chk_KINGSECURITY.Checked = False
            Chk_KINGSECURITY.Enabled = False
            Grp_KINGSECURITY.Enabled = False
        Else
            Chk_KINGSECURITY.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' GetRegKey is called again here instead of reusing the load result, so an item flagged after
    ''' load is skipped even if its box is still checked.
    ''' </summary>
    Private Sub Btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_OK.Click
        '**********************************************************************************
        '処理概要   : OKボタン押下時の処理
        '
        'パラメータ : なし 
        '関数戻り値 : なし
        '**********************************************************************************

        'Yahoo!ツールバーチェック判定
        If Chk_Yahoo.Checked = True AndAlso GetRegKey(0) = False Then
            'ダウンロード実行
            Form_DL.G_LOAD = False
            ' G_DLID selects which item the dialog handles, and G_LOAD is reset to False before
            ' every show.
            Form_DL.G_DLID = 0
            ' ShowDialog blocks, so with all three boxes checked the dialogs run one after another
            ' for indices 0, 1 and 2, and Me.Close runs only after the last one is dismissed.
            Form_DL.ShowDialog()
            Form_DL.Dispose()
        End If

        'KINGOFFICE Office 2010チェック判定
        If Chk_KINGOFFICE.Checked = True AndAlso GetRegKey(1) = False Then
            'ダウンロード実行
            Form_DL.G_LOAD = False
            Form_DL.G_DLID = 1
            Form_DL.ShowDialog()
            Form_DL.Dispose()
        End If

        'KINGSOFT Internet Security 2011チェック判定
        If Chk_KINGSECURITY.Checked = True AndAlso GetRegKey(2) = False Then
            'ダウンロード実行
            Form_DL.G_LOAD = False
            Form_DL.G_DLID = 2
            Form_DL.ShowDialog()
            Form_DL.Dispose()
        End If


        '終了
        Me.Close()

    End Sub

    Private Sub Lbl_WebOffice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lbl_WebOffice.Click
        '**********************************************************************************
        '処理概要   : WebOfficeリンク確認
        '
        'パラメータ : なし 
        '関数戻り値 : なし
        '**********************************************************************************

        Try
            ' Process.Start with a URL hands it to the shell, which opens it in the default
            ' browser.
            Process.Start("http://download.kingsoft.jp/office/?partner=PARTNER_ID")
        Catch ex As Exception
            ' Any exception is reported with its full text in a warning box and is not rethrown,
            ' so the form stays open.
            MsgBox("ブラウザの表示に失敗しました。" & Chr(13) & "詳細：" & ex.ToString, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub Lbl_WebSecurity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lbl_WebSecurity.Click
        '**********************************************************************************
        '処理概要   : WebSecurityリンク確認
        '
        'パラメータ : なし 
        '関数戻り値 : なし
        '**********************************************************************************

        Try
            ' Works the same way as Lbl_WebOffice_Click but opens a different fixed page.
            Process.Start("http://download.kingsoft.jp/is/index_kis2011.html?partner=PARTNER_ID")
        Catch ex As Exception
            MsgBox("ブラウザの表示に失敗しました。" & Chr(13) & "詳細：" & ex.ToString, MsgBoxStyle.Exclamation)
        End Try

    End Sub

End Class
End Namespace
