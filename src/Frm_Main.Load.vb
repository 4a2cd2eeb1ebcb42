' Restores and saves the main window's size, position and state through the "DlgMain" section of
' an INI file. On load it resets the goal globals to defaults, then fills the user panel, the goal
' settings, the month list, the family birthday notices and the history grid before drawing the
' graph. SetBasis overwrites those defaults from the user's 基本情報 row, so the goal display and the
' standard weight follow the database whenever that row exists. Each database helper opens a
' read-only ADO recordset on g_AppDB, walks it and closes it. Hantei classifies BMI against
' body-fat percentage, KeizokuCheck greets the user according to how many days have passed since
' the last record, and SetDGridInfo lays out the 17-column history grid.
Namespace HealthCare
Partial Public Class Frm_Main
    Inherits System.Windows.Forms.Form

    '==============================================================================
    '--定数宣言-------------------------------------------------------------------
    '--メンバ変数宣言-------------------------------------------------------------
    '誕生日確認用
    '判定表示用

    'フォームが終了するとき   画面の大きさを記録する
    Private Sub Frm_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'エラー処理開始
        Try
            ' Size and location are written only in the Normal state, because a maximized or
            ' minimized form reports bounds that should not be restored. A maximized close stores
            ' only the state, so the last normal bounds stay in the file. A minimized close stores
            ' Normal so the next start never opens minimized. Exceptions are caught so that
            ' closing always continues.
            If Me.WindowState = FormWindowState.Normal Then   '復元している場合  
                'フォームの[Width(幅)]をINIファイルに記録
                WriteIniStr("DlgMain", "FormWidth", CStr(Me.Width), "", False)
                'フォームの[Height(高さ)]をINIファイルに記録
                WriteIniStr("DlgMain", "FormHeight", CStr(Me.Height), "", False)
                'フォームの[LocationX]をINIファイルに記録
                WriteIniStr("DlgMain", "FormLocationX", CStr(Me.Location.X), "", False)
                'フォームの[LocationY]をINIファイルに記録
                WriteIniStr("DlgMain", "FormLocationY", CStr(Me.Location.Y), "", False)
                '通常の位置に戻す
                WriteIniStr("DlgMain", "WindowState", CStr(FormWindowState.Normal), "", False)
            ElseIf Me.WindowState = FormWindowState.Maximized Then '最大化している場合
                '最大の位置を記録
                WriteIniStr("DlgMain", "WindowState", CStr(Me.WindowState), "", False)
            Else
                '通常の位置に戻す
                WriteIniStr("DlgMain", "WindowState", CStr(FormWindowState.Normal), "", False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows a greeting for the time of day plus an encouragement chosen by i, the number of
    ''' calendar days between today and the latest 測定日 for g_Insdkey. Nothing is shown when the user
    ''' has no history.
    ''' </summary>
    Private Sub KeizokuCheck()
        '--ローカル変数定義-----------------------------------------------------------
        Dim i As Integer                'カウント用    
        Dim sSQL As String = ""         'SQL文格納用
        Dim rsADO As ADODB.Recordset    'Recordsetオブジェクト (ADO)
        'Recordsetオブジェクトの作成 
        rsADO = New ADODB.Recordset
        ''カウンタクリア
        i = 0

        Dim IsHour As Integer  '現在の時刻取得
        ' Only the hour is used, to pick the greeting prefix below.
        IsHour = Now().Hour
        Dim KonnitiWA As String
        KonnitiWA = ""
        '履歴テーブルから設定されている日付を取得
        sSQL = "SELECT 測定日 FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " ORDER BY 測定日"
        ' Rows are sorted by 測定日 ascending, so after MoveLast the current row is the most recent
        ' measurement.
        rsADO.Open(sSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        If rsADO.EOF = False Then
            '最終レコードへ移動 
            rsADO.MoveLast()
            ' DateDiff counts day boundaries, so a record made yesterday gives i = 1 whatever the
            ' time of day.
            i = CInt(DateDiff(DateInterval.Day, CDate(rsADO.Fields("測定日").Value), Today))
            ' Hours 19–23 give evening, 10–18 give day, 5–9 give morning, and 0–4 fall to the else
            ' branch with a late-night message.
            If IsHour >= 19 Then
                KonnitiWA = "こんばんは" + vbCr
            ElseIf IsHour >= 10 Then
                KonnitiWA = "こんにちは" + vbCr
            ElseIf IsHour >= 5 Then
                KonnitiWA = "おはようございます。" + vbCr
            Else
                KonnitiWA = "こんばんは" + vbCr + "夜更けにご苦労様です。眠たくありませんか？" + vbCr
            End If
            ' Branches are tested from the largest gap down, so each one covers a range: above 28,
            ' 15–28, 8–14, 4–7, exactly 3, 1–2, and 0 or less, which includes a latest date in the
            ' future. The displayed count is i - 1, the days with no record in between. For
            ' example, a last record 10 days ago gives i = 10, the ">7" branch and "9 日ぶり".
            If i > 28 Then
                MsgBox(KonnitiWA & _
                "お久しぶりです。" + vbCr + _
                "なんと、前回記録してから、" & i - 1 & " 日間が過ぎています。なつかしいですね。" + vbCr + _
                "このツールを覚えていただけていたことだけで幸せです。" + vbCr + _
                "せっかくですから、今日の体重を記録しましょう。" + vbCr & _
                "明日も会えることを楽しみにしています。", MsgBoxStyle.Information, "お久しぶりです")
            ElseIf i > 14 Then
                MsgBox(KonnitiWA & _
                "お久しぶりです。" + vbCr + _
                "前回記録してから、" & i - 1 & " 日間が過ぎました。お元気でしたか？" + vbCr + _
                "体重は増えましたか？減りましたか？それとも現状維持ですか？" + vbCr + _
                "体重管理を行うだけでも毎日の意識が変わります。" + vbCr + _
                "また、頑張って体重チェックを行いましょう。", MsgBoxStyle.Information, "がんばってください")
            ElseIf i > 7 Then
                MsgBox(KonnitiWA & i - 1 & " 日ぶりです。" + vbCr + _
                "いかがお過ごしでしょうか？" + vbCr + _
                "また、今日からがんばって体重チェックを行いましょう。", MsgBoxStyle.Information, "がんばりましょう")
            ElseIf i > 3 Then
                MsgBox(KonnitiWA & i - 1 & " 日ぶりですね。" + vbCr + _
                "体重管理は継続することが大切です。" + vbCr + _
                "がんばって体重チェックを行いましょう。", MsgBoxStyle.Information, "がんばってますね")
            ElseIf i > 2 Then
                ' Reached only when i = 3, because the earlier i > 3 test already took larger
                ' gaps.
                MsgBox(KonnitiWA & "昨日はお会いできませんでしたが、" + _
                    "がんばって継続できてます。" + vbCr + _
                     "この調子で体重チェックを行いましょう。", MsgBoxStyle.Information, "がんばってますね")
            ElseIf i > 0 Then
                MsgBox(KonnitiWA & "毎日がんばってますね。" + vbCr + _
                    "この調子で毎日体重チェックを行いましょう。", MsgBoxStyle.Information, "がんばってますね")
            Else
                ' Covers a record already made today (i = 0) and any measurement date later than
                ' today.
                MsgBox(KonnitiWA & "またお会いしましたね。", MsgBoxStyle.Information, "ご使用ありがとうございます")
            End If
        End If
        'I)Recordsetオブジェクト (ADO) (Close)
        rsADO.Close()
    End Sub

    '前回の位置を復元する
    Private Sub Frm_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form stays hidden while its bounds and data are applied, so the user does not see it
        ' jump or redraw.
        Me.Visible = False        'フォームを非表示
        '変数定義-----------------------------
        Dim sWidth As Integer           'ウィンドウの幅を記録する変数
        Dim sHeight As Integer          'ウィンドウの高さを記録する変数
        Dim sPointX As Integer          'ウィンドウの位置を記録する変数
        Dim sPointY As Integer          'ウィンドウの位置を記録する変数
        Dim sState As Integer           'ウィンドウの状態を記録する変数

        ' Each key is read with the form's current value passed alongside it, and the window-state
        ' key with Maximized. CInt throws if the stored text is not numeric.
        sWidth = CInt(ReadIniStr("DlgMain", "FormWidth", Me.Width, 256, "", True))
        sHeight = CInt(ReadIniStr("DlgMain", "FormHeight", Me.Height, 256, "", True))
        sPointX = CInt(ReadIniStr("DlgMain", "FormLocationX", Me.Location.X, 256, "", True))
        sPointY = CInt(ReadIniStr("DlgMain", "FormLocationY", Me.Location.Y, 256, "", True))
        sState = CInt(ReadIniStr("DlgMain", "WindowState", FormWindowState.Maximized, 256, "", True))
        With Me
            ' Location and size are applied before WindowState, so a maximized form still has its
            ' saved normal bounds to return to when restored.
            .Location = New Point(sPointX, sPointY)
            .Height = sHeight
            .Width = sWidth
            ' Any stored state other than Maximized, including Minimized, opens the form in the
            ' Normal state.
            If sState = FormWindowState.Maximized Then
                .WindowState = FormWindowState.Maximized
            Else
                .WindowState = FormWindowState.Normal
            End If
            ' Lbl_IjiTaijyuu takes the same spot as Lbl_MokuhyouData. MokuhyouSet shows only one
            ' of the two, depending on the goal type.
            Lbl_IjiTaijyuu.Location = Lbl_MokuhyouData.Location
            ' The height and the goal globals are reset to defaults before SetBasis. If the user
            ' has no 基本情報 row, these values remain in effect.
            Txt_Stand.Value = 150
            g_Stand = 150
            g_Keisan = 0
            g_MokuhyouID = enuMokuhyou.Taijyuu
            g_MokuhyouTaijyuu = 0
            g_IjiTaijyuu = 0
            g_IjiHanni = 0
            g_MokuhyouTaishibou = 0
            g_BasisMemo = ""
            Call DataClear()
            '前回の選択を表示
            If IsNumeric(My.Settings.APPconfig_StandardWeight) Then
                ' The saved setting is used as a list index, so it must be within the combo's item
                ' range.
                Cmb_StandardWeight.SelectedIndex = My.Settings.APPconfig_StandardWeight
            Else
                Cmb_StandardWeight.SelectedIndex = 0
            End If
            '基本情報表示
            Call SetUserInfo()
            ' SetBasis runs after SetUserInfo and sets g_Keisan and the goal globals, which
            ' MokuhyouSet and SetStandardWeight then use.
            Call SetBasis()
            If DGrid_Health.Rows.Count > 0 Then
                ' Column 11 is the diary column laid out by SetDGridInfo. It is resized only when
                ' the grid already holds rows.
                DGrid_ResizeColumn(Me.DGrid_Health, 11, 100)    '幅を自動設定
                DGrid_Health.ClearSelection()
            End If
            ' The month combo is refilled from history before the birthday check and the grid
            ' search run.
            Call SetSearchYM()
            '誕生日データ取得
            Call GetBirthDayList()                              '家族の誕生日を確認する
            ' g_FrmMainLoad is cleared before SearchDgridData and GraphView are called.
            g_FrmMainLoad = False
            Call SearchDgridData()
            '再表示
            Me.Refresh()   '画面更新

            Call GraphView()
            ' The opening message is modal, so Load blocks here until it is dismissed.
            If g_Msg = False Then
                Frm_OpeningMsg.ShowDialog()
            End If
            ' ShowDialog shows the form once Load returns.
        End With
    End Sub

    ''' <summary>
    ''' Builds sBirthDayList from every user except the current one (g_Insdkey). A birthday today
    ''' adds a "★" entry. Otherwise the next 14 days are scanned and the first match adds a "■ あと n
    ''' 日" entry. When the list ends up non-empty, But_Mail is shown.
    ''' </summary>
    Private Sub GetBirthDayList()
        '--ローカル変数定義-----------------------------------------------------------
        Dim sSQL As String = ""         'SQL文格納用
        Dim rsADO As ADODB.Recordset    'Recordsetオブジェクト (ADO)
        'Recordsetオブジェクトの作成 
        rsADO = New ADODB.Recordset
        Dim sBirthDay As String
        sBirthDay = ""

        Dim w_Month As String
        Dim w_Day As String
        Dim i As Integer
        Dim Start_Flg As Boolean
        Dim Thanks_Flg As Boolean
        Dim w_date As Date
        Dim w_Age As String

        ' The list is cleared on every call, so calling again does not duplicate entries.
        sBirthDayList = ""
        'ユーザ情報取得
        sSQL = "SELECT * FROM ユーザ情報 ORDER BY 生年月日"
        rsADO.Open(sSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        If rsADO.EOF = False Then
            With Cmb_SearchYM
                Do While rsADO.EOF = False
                    ' The date is taken again for each row because the look-ahead loop below
                    ' overwrites w_date, w_Month and w_Day.
                    w_date = Now()
                    w_Month = w_date.Month
                    w_Day = w_date.Day
                    Thanks_Flg = False
                    Start_Flg = False
                    w_Age = ""
                    Thanks_Flg = False
                    ' The birthday must be text with the month at characters 6–7 and the day at
                    ' 9–10. For example, "1980/03/07" gives Mid(…, 6, 5) = "03/07".
                    sBirthDay = GetData(rsADO.Fields("生年月日").Value)
                    If g_Insdkey <> rsADO.Fields("Insdkey").Value Then
                        ' The Integer month and day become strings without a leading zero, so
                        ' single digits are padded to match the "MM/dd" slice of the birthday.
                        If w_Month.Length = 1 Then
                            w_Month = "0" & w_Month
                        End If
                        If w_Day.Length = 1 Then
                            w_Day = "0" & w_Day
                        End If
                        If Mid(sBirthDay, 6, 5) = w_Month & "/" & w_Day Then
                            If sBirthDayList <> "" Then
                                sBirthDayList = sBirthDayList & vbCrLf
                            End If
                            sBirthDayList = sBirthDayList & "★ 今日は、"
                            ' Age is computed for today; in the look-ahead branch it is computed
                            ' for the matching future date, so it is the age the person will
                            ' reach.
                            w_Age = GetAge(Today, CDate(sBirthDay))
                            Start_Flg = True
                        Else
                            i = 0
                            ' i = 1 to 14 checks tomorrow through two weeks ahead. Exit For keeps
                            ' only the nearest match, which is also the only possible one within
                            ' this span.
                            For i = 1 To 14
                                w_date = Now()
                                w_date = w_date.AddDays(i)
                                w_Month = w_date.Month
                                w_Day = w_date.Day
                                If w_Month.Length = 1 Then
                                    w_Month = "0" & w_Month
                                End If
                                If w_Day.Length = 1 Then
                                    w_Day = "0" & w_Day
                                End If
                                If Mid(sBirthDay, 6, 5) = w_Month & "/" & w_Day Then
                                    If sBirthDayList <> "" Then
                                        sBirthDayList = sBirthDayList & vbCrLf
                                    End If
                                    sBirthDayList = sBirthDayList & "■ あと " & i & " 日で、"
                                    w_Age = GetAge(w_date, CDate(sBirthDay))
                                    Thanks_Flg = True
                                    Exit For
                                End If
                            Next
                        End If
                        ' Start_Flg and Thanks_Flg pick the wording, and at most one of them is
                        ' set per row. Rows with neither flag add nothing to the list.
                        If Start_Flg = True Then
                            sBirthDayList = sBirthDayList & SetUserName_Keisyou(rsADO.Fields("氏名").Value, rsADO.Fields("敬称").Value) & _
                            "のお誕生日です。" & vbCrLf & _
                            "    祝 " & w_Age & " さい Happy BirthDay" & vbCrLf & _
                            "    プレゼントはあげましたか？" & vbCrLf
                        ElseIf Thanks_Flg = True Then
                            sBirthDayList = sBirthDayList & SetUserName_Keisyou(rsADO.Fields("氏名").Value, rsADO.Fields("敬称").Value) & _
                            "のお誕生日です。" & vbCrLf & _
                            "    ≪ご参考≫" & vbCrLf & _
                            "      誕生日は" & Mid(sBirthDay, 6, 2) & "月" & Mid(sBirthDay, 9, 2) & "日、" & w_Age & " さい になります。" & vbCrLf & _
                            "      プレゼントを忘れずに・・・" & vbCrLf
                        End If
                    End If
                    rsADO.MoveNext()
                Loop
            End With
        End If
        'I)Recordsetオブジェクト (ADO) (Close)
        rsADO.Close()
        rsADO = Nothing

        ' But_Mail is only ever made visible here, never hidden.
        If sBirthDayList <> "" Then
            But_Mail.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Clears Cmb_SearchYM and refills it with the current user's distinct 年月 values in ascending
    ''' order, so repeated calls do not accumulate items.
    ''' </summary>
    Private Sub SetSearchYM()
        '--ローカル変数定義-----------------------------------------------------------
        Dim sSQL As String = ""         'SQL文格納用
        Dim rsADO As ADODB.Recordset    'Recordsetオブジェクト (ADO)
        'Recordsetオブジェクトの作成 
        rsADO = New ADODB.Recordset
        'ComboBox初期化
        Cmb_SearchYM.Items.Clear()
        sSQL = "SELECT DISTINCT(年月) AS YM FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " ORDER BY 年月"
        rsADO.Open(sSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        If rsADO.EOF = False Then
            With Cmb_SearchYM
                Do While rsADO.EOF = False
                    .Items.Add(rsADO.Fields("YM").Value)
                    rsADO.MoveNext()
                Loop
            End With
        End If
        'I)Recordsetオブジェクト (ADO) (Close)
        rsADO.Close()
        rsADO = Nothing
    End Sub

    ''' <summary>
    ''' Empties the entry and result controls and sets the date picker to today. It does not touch
    ''' the goal or user fields.
    ''' </summary>
    Private Sub DataClear()
        'データをクリアする。
        DtePic_Date.Value = Today
        Lbl_StandardWeight.Text = ""
        Txt_Weight1.Text = ""
        Txt_BodyFatPer1.Text = ""
        Lbl_BMI.Text = ""
        Lbl_Hantei.Text = ""
        Lbl_Himando.Text = ""
        Txt_Memo.Text = ""
        Lbl_Taishibouryou.Text = ""
    End Sub
    ''' <summary>
    ''' Copies the user globals into the labels and picks the male classification chart when g_Sex
    ''' is "男". Any other value gets the female chart.
    ''' </summary>
    Private Sub SetUserInfo()
        Lbl_Name.Text = g_Name
        Lbl_Birthday.Text = g_Birthday
        Lbl_Sex.Text = g_Sex
        If g_Sex = "男" Then
            Pic_Hantei.Image = My.Resources.分類_男_フォーマット
        Else
            Pic_Hantei.Image = My.Resources.分類_女_フォーマット
        End If
        ' The age label is computed from g_Birthday, which CDate must be able to parse.
        Call Hantei_ImageChange(0)
        '年齢設定
        Lbl_Age.Text = GetAge(Today, CDate(g_Birthday))
    End Sub
    ''' <summary>
    ''' Returns a category code and sets Lbl_Hantei. The body-fat threshold is 20 for "男", 30 for
    ''' "女" and 0 for any other g_Sex. For example, a male with BMI 22 and 18 % body fat fails the
    ''' first three tests and the 18.5 test, then gets 4 (標準). A female with BMI 17 and 25 % gets 3
    ''' (やせ).
    ''' </summary>
    Private Function Hantei(ByVal dBMI As Double, ByVal BodyFatPer As Double) As Integer
        '--ローカル変数宣言-----
        Dim autvalue As Double = 0
        Const Otoko As Double = 20
        Const Onna As Double = 30

        Select Case g_Sex
            Case "男"
                autvalue = Otoko
            Case "女"
                autvalue = Onna
        End Select
        ' Tests run in order, so a BMI under 18.5 with high body fat lands in 1 before the やせ test
        ' is reached. The final Else catches input for which none of the comparisons hold.
        If dBMI < 25 And BodyFatPer >= autvalue Then
            Hantei = 1
            Lbl_Hantei.Text = "かくれ肥満"
        ElseIf dBMI >= 25 And BodyFatPer >= autvalue Then
            Hantei = 2
            Lbl_Hantei.Text = "肥満"
        ElseIf dBMI >= 25 And BodyFatPer < autvalue Then
            Hantei = 5
            Lbl_Hantei.Text = "かた太り"
        ElseIf dBMI < 18.5 And BodyFatPer < autvalue Then
            Hantei = 3
            Lbl_Hantei.Text = "やせ"
        ElseIf dBMI < 25 And BodyFatPer < autvalue Then
            Hantei = 4
            Lbl_Hantei.Text = "標準"
        Else
            Hantei = 0
            Lbl_Hantei.Text = ""
        End If
    End Function

    ''' <summary>
    ''' Switches the goal panel by g_MokuhyouID. Weight and body-fat goals show the target value
    ''' with its unit. The maintenance goal (Ijiji) reuses Txt_Mokuhyou for the "± range" and shows
    ''' Lbl_IjiTaijyuu in place of Lbl_MokuhyouData. With no goal, the value controls are hidden.
    ''' The window title also gets g_BasisMemo when it is non-empty.
    ''' </summary>
    Sub MokuhyouSet()
        Select Case g_MokuhyouID
            Case enuMokuhyou.Taijyuu
                Pic_Mokuhyou.Image = My.Resources._目指せダイエット
                Lbl_MokuhyouData.Image = My.Resources._目標体重
                Txt_Mokuhyou.Text = g_MokuhyouTaijyuu
                Lbl_MokuhyouTanni.Text = "kg"
                Lbl_MokuhyouData.Visible = True
                Txt_Mokuhyou.Visible = True
                Lbl_MokuhyouTanni.Visible = True
                Lbl_IjiTaijyuu.Visible = False
            Case enuMokuhyou.Taishibou
                Pic_Mokuhyou.Image = My.Resources._体脂肪を燃焼したい
                Lbl_MokuhyouData.Image = My.Resources._目標体脂肪率
                Txt_Mokuhyou.Text = g_MokuhyouTaishibou
                Lbl_MokuhyouTanni.Text = "%"
                Lbl_MokuhyouData.Visible = True
                Txt_Mokuhyou.Visible = True
                Lbl_MokuhyouTanni.Visible = True
                Lbl_IjiTaijyuu.Visible = False
            Case enuMokuhyou.Nashi
                Pic_Mokuhyou.Image = My.Resources._きままに体重管理
                Lbl_MokuhyouData.Visible = False
                Txt_Mokuhyou.Visible = False
                Lbl_MokuhyouTanni.Visible = False
                Lbl_IjiTaijyuu.Visible = False
            Case enuMokuhyou.Ijiji
                Pic_Mokuhyou.Image = My.Resources._現状維持に努めます
                ' For Ijiji the unit label shows "%", so the range is expressed as a percentage
                ' around g_IjiTaijyuu.
                Txt_Mokuhyou.Text = "± " & g_IjiHanni
                Lbl_MokuhyouTanni.Text = "%"
                Lbl_IjiTaijyuu.Text = g_IjiTaijyuu & "kg"
                Lbl_MokuhyouData.Visible = False
                Txt_Mokuhyou.Visible = True
                Lbl_MokuhyouTanni.Visible = True
                Lbl_IjiTaijyuu.Visible = True
        End Select
        If g_BasisMemo <> "" Then
            Me.Text = "体重管理ツール　～　" & g_BasisMemo & "　～　"
        Else
            Me.Text = "体重管理ツール"
        End If
    End Sub

    ''' <summary>
    ''' Loads the user's 基本情報 row into the height control and the goal and period globals, then
    ''' refreshes the goal panel and the standard weight.
    ''' </summary>
    Private Sub SetBasis()
        '--ローカル変数定義-----------------------------------------------------------
        Dim sSQL As String = ""         'SQL文格納用
        Dim rsADO As ADODB.Recordset    'Recordsetオブジェクト (ADO)
        'Recordsetオブジェクトの作成 
        rsADO = New ADODB.Recordset
        '基本情報取得
        sSQL = "SELECT * FROM 基本情報 WHERE Insdkey = " & g_Insdkey
        rsADO.Open(sSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        If rsADO.EOF = False Then
            ' g_Keisan keeps the value set before this call unless the stored calculation method
            ' is numeric.
            If IsNumeric(rsADO.Fields("標準体重計算方法").Value) = True Then
                g_Keisan = rsADO.Fields("標準体重計算方法").Value
            End If
            Txt_Stand.Value = GetData(rsADO.Fields("身長").Value)
            g_MokuhyouID = rsADO.Fields("目標設定").Value
            g_MokuhyouTaijyuu = rsADO.Fields("目標体重").Value
            g_IjiTaijyuu = rsADO.Fields("現状体重").Value
            g_IjiHanni = rsADO.Fields("現状維持").Value
            g_MokuhyouTaishibou = rsADO.Fields("目標体脂肪率").Value
            g_BasisMemo = GetData(rsADO.Fields("メモ").Value)
            g_Kikan = rsADO.Fields("期間設定").Value
            g_KikanDate = rsADO.Fields("期間日付").Value
            g_KikanDateS = rsADO.Fields("期間開始日付").Value
            g_CyuukanDate = rsADO.Fields("途中経過報告日付").Value
            g_Kaishichi = rsADO.Fields("開始値").Value
            ' MokuhyouSet must follow the assignments above, because it reads g_MokuhyouID and the
            ' goal values.
            Call MokuhyouSet()
            Call SetStandardWeight(g_Keisan)
        Else
            ' With no row, the period defaults to start today and end one year from today, with
            ' the interim report date set to today and the start value set to 0.
            g_Kikan = 0
            g_KikanDateS = Today
            g_CyuukanDate = Today
            g_Kaishichi = 0
            g_KikanDate = DateAdd(DateInterval.Year, 1, Today)

            Call MokuhyouSetOpen(True, True)
        End If
        'I)Recordsetオブジェクト (ADO) (Close)
        rsADO.Close()
        rsADO = Nothing
    End Sub

    ''' <summary>
    ''' Defines the 17 columns of a history grid: it names them, makes them all read-only and hides
    ''' the helper columns. bMemo decides whether the diary column 11 stays visible.
    ''' </summary>
    Public Sub SetDGridInfo(ByVal DG_Ctl As DataGridView, Optional ByVal bMemo As Boolean = True)
        Dim lIndex As Integer                    'ループカウンタ

        '項目数を指定
        With DG_Ctl
            ' Setting ColumnCount creates the columns, so the indexed assignments below rely on
            ' it.
            .ColumnCount = 17        '17項目

            '各項目のタイトルを設定
            .Columns(0).Name = "日付"
            .Columns(2).Name = "体重(kg)"
            .Columns(1).Name = "年齢"
            .Columns(3).Name = "ＢＭＩ"
            .Columns(4).Name = "体脂肪率"
            .Columns(5).Name = "体脂肪量(kg)"
            .Columns(6).Name = "判定"
            .Columns(7).Name = "肥満度"
            .Columns(8).Name = "身長"
            .Columns(9).Name = "標準体重"
            .Columns(10).Name = "目標体重"
            .Columns(11).Name = "日記"
            .Columns(12).Name = "年度"
            .Columns(13).Name = "月"
            .Columns(14).Name = "日"
            .Columns(15).Name = "標準体重計算方法"
            .Columns(16).Name = "日記"

            '体重を先頭に持ってくる
            .Columns(2).Frozen = True

            'タイトル部以外は編集できないように設定
            For lIndex = 0 To 16
                .Columns(lIndex).ReadOnly = True
            Next lIndex


            '非表示
            .Columns(10).Visible = False
            If bMemo = False Then
                .Columns(11).Visible = False
            End If
            .Columns(12).Visible = False
            .Columns(13).Visible = False
            .Columns(14).Visible = False
            .Columns(15).Visible = False
            .Columns(16).Visible = False

        End With
    End Sub


End Class
End Namespace
