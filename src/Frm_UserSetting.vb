Namespace HealthCare
Public Class Frm_UserSetting
    ''' <summary>
    ''' Flag shared with the password dialog: True means the loaded user may be edited. It is set
    ''' False before Frm_PasswordCheck is shown and read again after it closes. It is Public so code
    ''' outside this class can set it while the dialog is open. The Add, Edit, Delete and
    ''' field-clear buttons all refuse to act while it is False.
    ''' </summary>
    Public g_PassOK As Boolean
#Region "フォームロード"
    '*/ ==========================================================================================
    '*/ 処 理 名：Frm_UserSetting_Load
    '*/ 処理説明：フォームロード時の処理
    '*/ 補    足：フォームロードイベントプロシージャ
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub Frm_UserSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: unlock first, empty the list and inputs, then reload the list from the
        ' database, so the form always opens with nothing selected and every control editable.
        g_PassOK = True
        LsV_User.Items.Clear()
        UserSetClear()
        UserLiseSet()
    End Sub
#End Region

#Region "リストの設定"
    '*/ ==========================================================================================
    '*/ 処 理 名：UserLiseSet
    '*/ 処理説明：ユーザ一覧の設定
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub UserLiseSet()
        ' Reads every row of ユーザ情報, sorted by login ID, into LsV_User through LsvItemSet. The list
        ' is emptied first, so callers such as the add and edit handlers can refresh just by
        ' calling this.
        Dim rsUser As New ADODB.Recordset
        Dim intRow As Integer
        Dim strSQL As String

        LsV_User.Items.Clear()  ' データ クリア（全データ）
        strSQL = ""
        intRow = 0

        ' ユーザ情報の取得
        strSQL = "SELECT * FROM ユーザ情報 ORDER BY ログインID"
        ' A read-only cursor is enough because the rows are only copied into the list, never
        ' changed here.
        rsUser.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        ' With an empty table EOF is True at once, the loop body never runs and the list stays
        ' empty.
        If rsUser.EOF = False Then
            Do Until rsUser.EOF
                ' レコードから取り出し、リストに表示
                Call LsvItemSet(intRow, rsUser)
                ' intRow counts rows already added, so each record is inserted at the end of the
                ' list; the first record goes to row 0, the second to row 1, and so on.
                intRow = intRow + 1
                rsUser.MoveNext()
            Loop
        End If
        ' Recordsetオブジェクトのクローズ
        rsUser.Close()
        rsUser = Nothing

    End Sub
#End Region

#Region "一覧への項目追加"
    '*/ ==========================================================================================
    '*/ 処 理 名：LsvItemSet
    '*/ 処理説明：リストビューへの項目追加
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：   ByVal intRow：設定行
    '*/           ：   ByVal rs：レコードセット
    '*/ 処理説明：リストビューへ項目を設定する
    '*/ ==========================================================================================
    Private Sub LsvItemSet(ByVal intRow As Integer, ByVal rs As ADODB.Recordset)
        ' Builds one list row whose column positions are the contract read back by the selection,
        ' edit and delete handlers: 0 login ID, 1 password, 2 name, 3 birthday, 4 sex name, 5
        ' memo, 6 Insdkey, 7 敬称 index, 8 体重表示 flag, 9 メッセージ flag.
        Dim Lsv As ListView = LsV_User

        With Lsv
            ' 対象項目の追加
            .Items.Insert(intRow, rs.Fields("ログインID").Value)
            ' 性別は性別名称へ変換
            .Items(intRow).SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, PasswordUndo(GetData(rs.Fields("パスワード").Value))))
            .Items(intRow).SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, CStr(CEmpty(rs.Fields("氏名").Value))))
            .Items(intRow).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, CStr(CEmpty(rs.Fields("生年月日").Value))))
            .Items(intRow).SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, CStr(CEmpty(SexName(rs.Fields("性別").Value)))))
            .Items(intRow).SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, CStr(CEmpty(rs.Fields("メモ").Value))))
            ' Column 6 is the record key; the edit and delete handlers convert this text back to
            ' Integer to locate the database rows.
            .Items(intRow).SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, CStr(CEmpty(rs.Fields("Insdkey").Value))))
            ' 敬称 is stored as the combo box's SelectedIndex, so this text is an index number, fed
            ' straight back into Cmb_Keisyou.SelectedIndex on selection.
            .Items(intRow).SubItems.Insert(7, New ListViewItem.ListViewSubItem(Nothing, CStr(CEmpty(rs.Fields("敬称").Value))))
            .Items(intRow).SubItems.Insert(8, New ListViewItem.ListViewSubItem(Nothing, CStr(CEmpty(rs.Fields("体重表示").Value))))
            .Items(intRow).SubItems.Insert(9, New ListViewItem.ListViewSubItem(Nothing, CStr(CEmpty(rs.Fields("メッセージ").Value))))
        End With

        Lsv = Nothing
    End Sub
#End Region

#Region "リスト選択変更"
    '*/ ==========================================================================================
    '*/ 処 理 名：LsV_User_SelectedIndexChanged
    '*/ 処理説明：リストの選択行を変更する
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub LsV_User_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LsV_User.SelectedIndexChanged

        ' Copies the selected row's columns into the input controls. If the user has a non-empty
        ' password, it then asks for it through Frm_PasswordCheck before leaving the controls
        ' editable.
        Dim Lsv As ListView = LsV_User ' 対象とするリストを設定（1個のみ）
        Dim LvItem As New ListViewItem
        Dim intRow As Integer
        ' Reset to unlocked for each selection change, so a lock from a previously selected user
        ' never carries over.
        g_PassOK = True
        ' 選択されていない場合
        If Lsv.SelectedItems.Count = 0 Then
            UserSetClear()
            CtlEnabled(True)
            Exit Sub
        End If
        CtlEnabled(True)
        intRow = Lsv.SelectedItems.Item(0).Index

        ' 選択行のデータを画面に設定
        Txt_UserID.Text = Lsv.Items(intRow).Text
        Txt_Password.Text = Lsv.Items(intRow).SubItems.Item(1).Text
        Txt_PasswordAgain.Text = Lsv.Items(intRow).SubItems.Item(1).Text
        Txt_Name.Text = Lsv.Items(intRow).SubItems.Item(2).Text
        ' Columns 3, 7, 8 and 9 are converted back from the text LsvItemSet wrote. For example, a
        ' stored True flag appears as "True" and converts back to a checked box.
        DtePic_Birthday.Value = CType(Lsv.Items(intRow).SubItems.Item(3).Text, Date)
        ' SexIndex receives the display name written by SexName in column 4 and gives the combo
        ' index.
        Cmb_Sex.SelectedIndex = SexIndex(Lsv.Items(intRow).SubItems.Item(4).Text)
        Txt_Memo.Text = Lsv.Items(intRow).SubItems.Item(5).Text
        Cmb_Keisyou.SelectedIndex = CType(Lsv.Items(intRow).SubItems.Item(7).Text, Integer)
        Chk_Himitu.Checked = CType(Lsv.Items(intRow).SubItems.Item(8).Text, Boolean)
        Chk_Msg.Checked = CType(Lsv.Items(intRow).SubItems.Item(9).Text, Boolean)

        ' Users without a password stay unlocked. For the rest, the lock flag is dropped before
        ' the dialog opens, and only a True written while the dialog is up keeps the inputs
        ' enabled afterwards.
        If Txt_Password.Text <> "" Then
            g_PassOK = False
            Frm_PasswordCheck.g_PassText = Txt_Password.Text
            ' Shown modally with this form as owner, so the check below runs only after the dialog
            ' has closed.
            Frm_PasswordCheck.ShowDialog(Me)
            Frm_PasswordCheck.Dispose()
            If g_PassOK = False Then
                CtlEnabled(False)
            End If
        End If

        Lsv = Nothing

    End Sub
#End Region

#Region "コントロール使用可否設定"
    '*/ ==========================================================================================
    '*/ 処 理 名：CtlEnabled
    '*/ 処理説明：コントロールの使用可否を設定する
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：   Byval bRet：使用可否
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub CtlEnabled(ByVal bRet As Boolean)
        ' Switches the ten input controls together. The buttons are not in this list and stay
        ' clickable, which is why each button handler tests g_PassOK itself.
        Txt_UserID.Enabled = bRet
        Txt_Password.Enabled = bRet
        Txt_PasswordAgain.Enabled = bRet
        Txt_Name.Enabled = bRet
        DtePic_Birthday.Enabled = bRet
        Cmb_Sex.Enabled = bRet
        Txt_Memo.Enabled = bRet
        Cmb_Keisyou.Enabled = bRet
        Chk_Himitu.Enabled = bRet
        Chk_Msg.Enabled = bRet

    End Sub
#End Region

#Region "画像変更カーソル上"
    '*/ ==========================================================================================
    '*/ 処 理 名：But_UserAdd_MouseEnter
    '*/ 処理説明：ボタン上にカーソルがある場合イメージを変更
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub But_UserAdd_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_UserAdd.MouseEnter, _
    But_Close.MouseEnter, But_Clear.MouseEnter, But_UserEdit.MouseEnter, But_UserDel.MouseEnter, But_Clr1.MouseEnter, _
    But_Clr2.MouseEnter, But_Clr3.MouseEnter, But_Clr4.MouseEnter, But_Clr5.MouseEnter, But_Clr6.MouseEnter
        ' カーソル上の場合
        ImageChangeMove(sender.Name, False)
    End Sub
#End Region

#Region "画像変更カーソル離れた"
    '*/ ==========================================================================================
    '*/ 処 理 名：But_UserAdd_MouseLeave
    '*/ 処理説明：ボタン上にカーソルが無い場合イメージを変更
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub But_UserAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_UserAdd.MouseLeave, _
    But_Close.MouseLeave, But_Clear.MouseLeave, But_UserEdit.MouseLeave, But_UserDel.MouseLeave, But_Clr1.MouseLeave, _
    But_Clr2.MouseLeave, But_Clr3.MouseLeave, But_Clr4.MouseLeave, But_Clr5.MouseLeave, But_Clr6.MouseLeave
        ' カーソル上にない場合
        ImageChangeMove(sender.Name, True)
    End Sub
#End Region

#Region "イメージ変更（ボタン用）"
    '*/ ==========================================================================================
    '*/ 処 理 名：ImageChangeMove
    '*/ 処理説明：ボタンプッシュによるイメージ変更
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：  ByVal ctlName：対象オブジェクト
    '*/           ：  Byval blnFlg：初期カラーならTrue
    '*/          （省略時はTrue）
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub ImageChangeMove(ByVal ctlName As String, _
    Optional ByVal blnFlg As Boolean = True)

        ' Maps a button name to the image index passed to But_ImageChange; the six field-clear
        ' buttons share index 8. A name not listed here changes nothing. blnFlg is True when the
        ' pointer leaves (default image) and False when it enters.
        Select Case ctlName
            Case "But_UserAdd"
                But_ImageChange(But_UserAdd, 3, blnFlg)
            Case "But_UserEdit"
                But_ImageChange(But_UserEdit, 4, blnFlg)
            Case "But_UserDel"
                But_ImageChange(But_UserDel, 5, blnFlg)
            Case "But_Close"
                But_ImageChange(But_Close, 15, blnFlg)
            Case "But_Clear"
                But_ImageChange(But_Clear, 7, blnFlg)
            Case "But_Clr1"
                But_ImageChange(But_Clr1, 8, blnFlg)
            Case "But_Clr2"
                But_ImageChange(But_Clr2, 8, blnFlg)
            Case "But_Clr3"
                But_ImageChange(But_Clr3, 8, blnFlg)
            Case "But_Clr4"
                But_ImageChange(But_Clr4, 8, blnFlg)
            Case "But_Clr5"
                But_ImageChange(But_Clr5, 8, blnFlg)
            Case "But_Clr6"
                But_ImageChange(But_Clr6, 8, blnFlg)
        End Select

    End Sub
#End Region

#Region "閉じるボタン押された"
    '*/ ==========================================================================================
    '*/ 処 理 名：But_Close_Click
    '*/ 処理説明：閉じるボタンを押した場合の処理
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub But_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Close.Click

        Me.Close()

    End Sub
#End Region

#Region "入力クリアボタン押された"
    '*/ ==========================================================================================
    '*/ 処 理 名：But_Clear_Click
    '*/ 処理説明：入力クリアボタンを押した場合の処理
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub But_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Clear.Click

        ' Deselecting raises SelectedIndexChanged, which also clears the inputs. The lines after
        ' it repeat that reset so the result is the same even if nothing was selected.
        LsV_User.SelectedItems.Clear()
        g_PassOK = True
        UserSetClear()
        CtlEnabled(True)

    End Sub
#End Region

#Region "入力クリア"
    '*/ ==========================================================================================
    '*/ 処 理 名：UserSetClear
    '*/ 処理説明：入力情報クリア
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub UserSetClear()

        ' 入力項目のクリア
        Txt_UserID.Text = ""
        Txt_Password.Text = ""
        Txt_PasswordAgain.Text = ""
        Txt_Name.Text = ""
        ' Today is the reset value for the birthday picker. Both combo boxes reset to their first
        ' entry.
        DtePic_Birthday.Value = Today
        Cmb_Sex.SelectedIndex = 0
        Txt_Memo.Text = ""
        Cmb_Keisyou.SelectedIndex = 0
        Chk_Himitu.Checked = False
        Chk_Msg.Checked = False

    End Sub
#End Region

#Region "行クリアボタン押された"
    '*/ ==========================================================================================
    '*/ 処 理 名：But_Clr_Click
    '*/ 処理説明：行クリアボタンを押した場合の処理
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub But_Clr1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Clr1.Click, _
    But_Clr2.Click, But_Clr3.Click, But_Clr4.Click, But_Clr5.Click, But_Clr6.Click

        ' Per-field clearing is blocked for a locked user just like saving, so protected values
        ' cannot be wiped from the inputs.
        If g_PassOK = False Then
            MsgBox("対象のユーザはパスワードにより保護されています。", MsgBoxStyle.Critical, "警告")
            Exit Sub
        End If

        ' sender.Name is resolved at run time. Each button clears one input; But_Clr6 resets the
        ' sex combo to its first entry rather than emptying it.
        Select Case sender.Name
            Case "But_Clr1"
                Txt_UserID.Text = ""
            Case "But_Clr2"
                Txt_Password.Text = ""
            Case "But_Clr3"
                Txt_PasswordAgain.Text = ""
            Case "But_Clr4"
                Txt_Name.Text = ""
            Case "But_Clr5"
                DtePic_Birthday.Value = Today
            Case "But_Clr6"
                Cmb_Sex.SelectedIndex = 0
        End Select

    End Sub
#End Region

#Region "ユーザ追加ボタン押された"
    '*/ ==========================================================================================
    '*/ 処 理 名：But_UserAdd_Click
    '*/ 処理説明：ユーザ追加ボタンを押した場合の処理
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub But_UserAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_UserAdd.Click
        Dim rs As New ADODB.Recordset
        Dim intCnt As Integer
        Dim intMaxKey As Integer
        Dim strSQL As String
        ' 追加処理中のエラーを受ける処理（エラー時にメッセージを出力）
        On Error GoTo UserAdd_Error
        If g_PassOK = False Then
            MsgBox("対象のユーザはパスワードにより保護されています。", MsgBoxStyle.Critical, "警告")
            Exit Sub
        End If

        ' チェック処理（パスワード・パスワード確認不備）
        If TextCheck() = False Then
            MsgBox("必須項目が入力されていません。", MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
            Exit Sub
        End If
        ' 空でなく、同一でなき場合
        If (Txt_Password.Text <> "" Or Txt_PasswordAgain.Text <> "") AndAlso PasswordChk() = False Then
            MsgBox("パスワードとパスワード（再入力）の内容が相違します。", MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
            Exit Sub
        End If

        ' ログインIDが同一の場合追加を行わない
        strSQL = "SELECT COUNT(*) AS CNT FROM ユーザ情報 WHERE ログインID =""" & Replace(Txt_UserID.Text, """", """""") & """"
        rs.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        intCnt = rs.Fields("CNT").Value
        rs.Close()
        If intCnt <> 0 Then
            MsgBox("同一名称のログインIDが既に作成されています。追加は行えません。", MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
            Exit Sub
        End If

        ' ユーザが未設定の場合、ユーザキーは0からとしている
        intMaxKey = 0
        strSQL = "SELECT COUNT(*) AS CNT FROM ユーザ情報"
        rs.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        intCnt = rs.Fields("CNT").Value
        rs.Close()
        If intCnt > 0 Then
            ' 現在の最大キー+1を生成
            strSQL = "SELECT MAX(Insdkey) AS CNT FROM ユーザ情報"
            rs.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            intMaxKey = rs.Fields("CNT").Value + 1
            rs.Close()
        End If

        ' 各項目値の設定
        rs.Open("ユーザ情報", g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()

        ' With an empty table intMaxKey stays 0, so the first user gets Insdkey 1.
        rs.Fields("Insdkey").Value = intMaxKey + 1
        rs.Fields("ログインID").Value = Txt_UserID.Text
        ' パスワードは暗号化
        If Txt_Password.Text <> "" Then
            ' A non-empty password is stored through PasswordChange; an empty one is stored as an
            ' empty string, which the selection handler treats as no password.
            rs.Fields("パスワード").Value = PasswordChange(Txt_Password.Text)
        Else
            rs.Fields("パスワード").Value = ""
        End If
        rs.Fields("氏名").Value = Txt_Name.Text
        rs.Fields("生年月日").Value = DtePic_Birthday.Value
        rs.Fields("性別").Value = Cmb_Sex.SelectedIndex
        rs.Fields("メモ").Value = Txt_Memo.Text
        rs.Fields("敬称").Value = Cmb_Keisyou.SelectedIndex
        rs.Fields("体重表示").Value = Chk_Himitu.Checked
        rs.Fields("メッセージ").Value = Chk_Msg.Checked
        rs.Update()
        rs.Close()
        ' 一覧リストの再表示
        UserLiseSet()
        ' Exit Sub keeps the success path from falling into the error handler below.
        Exit Sub
' Reached only through On Error; shows the error text and releases the recordset through
' CloseRecordset.
UserAdd_Error:

        MsgBox("保存中にエラーが発生しました。" & Chr(13) & "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
        CloseRecordset(rs)
        rs = Nothing

    End Sub
#End Region

#Region "必須入力チェック"
    '*/ ==========================================================================================
    '*/ 処 理 名：TextCheck
    '*/ 処理説明：必須入力に入力がない場合は戻り値としてFalseが発生するチェック
    '*/ 補    足：なし
    '*/ 戻 り 値：True：正常
    '*/           ：False：異常
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Function TextCheck() As Boolean
        ' Only the login ID and name are required. Password, birthday and the other fields may be
        ' left at their defaults.
        Dim blnRet As Boolean

        blnRet = True
        If Txt_UserID.Text = "" Or Txt_Name.Text = "" Then
            blnRet = False
        End If

        Return blnRet

    End Function
#End Region

#Region "パスワードチェック"
    '*/ ==========================================================================================
    '*/ 処 理 名：PasswordChk
    '*/ 処理説明：パスワードとパスワード（再）の内容チェック
    '*/ 補    足：なし
    '*/ 戻 り 値：True：正常
    '*/           ：False：異常
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Function PasswordChk() As Boolean
        Dim blnRet As Boolean

        blnRet = True

        ' Plain string comparison of the two boxes, so letter case and spaces must match exactly.
        If Txt_Password.Text <> Txt_PasswordAgain.Text Then
            blnRet = False
        End If

        Return blnRet
    End Function
#End Region

#Region "ユーザ削除ボタン押された"
    '*/ ==========================================================================================
    '*/ 処 理 名：But_UserDel_Click
    '*/ 処理説明：ユーザ削除ボタンを押した場合の処理
    '*/ 補    足：なし
    '*/ 戻 り 値：なし
    '*/ 引    数：なし
    '*/ 処理説明：なし
    '*/ ==========================================================================================
    Private Sub But_UserDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_UserDel.Click
        ' 一覧リストにより削除処理を実施
        ' 全項目クリア
        Dim Lsv As ListView = LsV_User
        Dim intRet As Integer
        Dim intRow As Integer
        Dim strSQL As String
        ' Deletes the selected user's rows by Insdkey from ユーザ情報, 履歴テーブル and 基本情報, then clears the
        ' inputs and reloads the list.
        If g_PassOK = False Then
            MsgBox("対象のユーザはパスワードにより保護されています。", MsgBoxStyle.Critical, "警告")
            Exit Sub
        End If

        ' 選択されていない場合
        If LsV_User.SelectedIndices.Count = 0 Then
            MsgBox("対象者が選択されていません。", MsgBoxStyle.Exclamation, "選択ｴﾗｰ")
            Exit Sub
        End If
        ' 確認ダイアログを表示する
        On Error GoTo UserDel_Error
        intRet = -1
        ' MsgBox returns vbYes or vbNo for a YesNo box. The -1 start value matches neither case.
        intRet = MsgBox("削除してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
        Select Case intRet
            Case vbNo
                ' いいえならば、なにもせず終わる
                Exit Sub
            Case vbYes
                intRow = Lsv.SelectedItems.Item(0).Index
                ' 削除処理
                strSQL = "DELETE FROM ユーザ情報 WHERE Insdkey = " & CType(Lsv.Items(intRow).SubItems.Item(6).Text, Integer)
                g_AppDB.Execute(strSQL)
                strSQL = "DELETE FROM 履歴テーブル WHERE Insdkey = " & CType(Lsv.Items(intRow).SubItems.Item(6).Text, Integer)
                g_AppDB.Execute(strSQL)
                strSQL = "DELETE FROM 基本情報 WHERE Insdkey = " & CType(Lsv.Items(intRow).SubItems.Item(6).Text, Integer)
                g_AppDB.Execute(strSQL)
                Lsv = Nothing
        End Select
        ' The list is rebuilt after a Yes, so the deleted user disappears and nothing stays
        ' selected.
        LsV_User.Items.Clear()
        UserSetClear()
        UserLiseSet()
        Exit Sub
UserDel_Error:
        MsgBox("削除中にエラーが発生しました。" & Chr(13) & "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "削除ｴﾗｰ")

    End Sub
#End Region

    ''' <summary>
    ''' Updates the selected user's record in place, using the Insdkey from column 6. The same
    ''' validation as adding applies, and errors go to UserEdit_Error.
    ''' </summary>
    Private Sub But_UserEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_UserEdit.Click
        Dim rs As New ADODB.Recordset
        Dim intKey As Integer
        Dim strSQL As String
        ' 更新処理中のエラーを受ける処理（エラー時にメッセージを出力）
        On Error GoTo UserEdit_Error

        If g_PassOK = False Then
            MsgBox("対象のユーザはパスワードにより保護されています。", MsgBoxStyle.Critical, "警告")
            Exit Sub
        End If

        ' 選択されていない場合
        If LsV_User.SelectedIndices.Count = 0 Then
            MsgBox("対象者が選択されていません。", MsgBoxStyle.Exclamation, "選択ｴﾗｰ")
            Exit Sub
        End If
        ' チェック処理
        If TextCheck() = False Then
            MsgBox("必須項目が入力されていません。", MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
            Exit Sub
        End If
        ' 空でなく、同一でなき場合
        If (Txt_Password.Text <> "" Or Txt_PasswordAgain.Text <> "") AndAlso PasswordChk() = False Then
            MsgBox("パスワードとパスワード（再入力）の内容が相違します。", MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
            Exit Sub
        End If
        Dim Lsv As ListView = LsV_User
        Dim intRow As Integer

        intKey = 0
        With Lsv
            ' intRow is kept for the duplicate check below, so the row being edited does not count
            ' as a clash with its own login ID.
            intRow = .SelectedItems.Item(0).Index
            ' インサートキー取得
            intKey = CType(.Items(intRow).SubItems.Item(6).Text, Integer)
        End With
        Lsv = Nothing
        ' ログインIDが他のユーザと同一の場合更新を行わない
        For Each LvItem As ListViewItem In LsV_User.Items
            If LvItem.Index <> intRow AndAlso LvItem.Text = Txt_UserID.Text Then
                MsgBox("同一名称のログインIDが既に作成されています。更新は行えません。", MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
                Exit Sub
            End If
        Next
        ' 取得したキーから対象レコードのオープン
        strSQL = "SELECT * FROM ユーザ情報 WHERE Insdkey = " & intKey
        ' Opened with a pessimistic lock on the single row with this key, so the field writes and
        ' Update below change that row.
        rs.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        ' 各項目の値設定
        rs.Fields("ログインID").Value = Txt_UserID.Text
        ' パスワードは暗号化
        If Txt_Password.Text <> "" Then
            ' Same rule as adding: a non-empty password is stored through PasswordChange, and an
            ' empty password box stores an empty string.
            rs.Fields("パスワード").Value = PasswordChange(Txt_Password.Text)
        Else
            rs.Fields("パスワード").Value = ""
        End If
        rs.Fields("氏名").Value = Txt_Name.Text
        rs.Fields("生年月日").Value = DtePic_Birthday.Value
        rs.Fields("性別").Value = Cmb_Sex.SelectedIndex
        rs.Fields("メモ").Value = Txt_Memo.Text
        rs.Fields("敬称").Value = Cmb_Keisyou.SelectedIndex
        rs.Fields("体重表示").Value = Chk_Himitu.Checked
        rs.Fields("メッセージ").Value = Chk_Msg.Checked
        rs.Update()
        rs.Close()
        rs = Nothing

        ' 一覧リストの再表示
        UserLiseSet()
        Exit Sub

UserEdit_Error:
        MsgBox("保存中にエラーが発生しました。" & Chr(13) & "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
        CloseRecordset(rs)
        rs = Nothing

    End Sub
End Class
End Namespace
