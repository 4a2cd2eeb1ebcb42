' Handles saving a day's health entry on the main form and the follow-up that comes from it, and
' keeps the data grid and graphs in step with the chosen display period. After the record is
' saved, But_Save_Click reloads the grid through SearchDgridData, updates the stored achievement
' flag and shows result dialogs according to g_MokuhyouID, then selects the saved date's row and
' redraws the graphs. Dialog flags on Frm_CheckMsg are reset before each save, so only the branch
' taken decides what the dialog shows. Many window events only set m_GraphView, and the next Paint
' does a single GraphView redraw and clears the flag.
Imports ADODB 'ADODBライブラリの参照が必要

Namespace HealthCare
Partial Public Class Frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each dialog shown here is a modal form whose public fields are set first and which is
    ''' disposed after ShowDialog. bMsgShown records whether a final-result message was shown, and
    ''' holds back the weekly progress report.
    ''' </summary>
    Private Sub But_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Save.Click
        Dim sSQL As String = "" 'SQL格納用
        Dim rs As New Recordset
        Dim bHasValue As Boolean
        Dim wf As Double
        Dim Pointmsg As String
        Dim hanni As Double
        Dim bKikanEnd As Boolean
        Dim bTassei As Boolean
        Dim bMsgShown As Boolean
        Dim bCyuukanMsg As Boolean
        Dim DiffKikan
        Dim Seiseki_T As Double
        Dim Teisuu_T As Double
        Dim HanniChai As Double
        Dim kg_per As String
        Dim s_Str As String

        '値の初期化
        Teisuu_T = 0
        wf = 0
        Pointmsg = ""
        bHasValue = False
        bTassei = False
        bKikanEnd = False
        bCyuukanMsg = False
        bMsgShown = False


        ' Days from today to the goal end date: 3 when it ends in three days, 0 on the end day,
        ' negative after it.
        DiffKikan = DateDiff(DateInterval.Day, Today, g_KikanDate)       '現在の日付から目標終了日までの日数
        hanni = 0
        Seiseki_T = 0
        HanniChai = 0
        kg_per = ""

        ' Everything below runs only when SaveRirekiTable reports success; the graph redraw at the
        ' end runs either way.
        If SaveRirekiTable() Then

            '自分がした記録のあと
            g_OK = False
            ' g_OK and these dialog flags are read after the dialogs close, so stale values from
            ' an earlier save would choose the wrong follow-up.
            g_NO = False
            Frm_CheckMsg.g_Tassei = False
            Frm_CheckMsg.g_TasseiEnd = False
            Frm_CheckMsg.g_Furidashi = False
            Frm_CheckMsg.g_Not_Hanni = False
            Frm_CheckMsg.g_Zannen = False
            Frm_CheckMsg.g_IjiEnd = False
            Frm_CheckMsg.g_Cyuukan = False

            '値の再取得
            SearchDgridData()

            '前回の報告から一週間経過し、期間の最終日より前か確認
            If DateAdd(DateInterval.Day, 7, g_CyuukanDate) <= Today And Today < g_KikanDate Then
                '中間チェック
                hanni = GetSeiseki(g_MokuhyouID, False)
                bCyuukanMsg = True
            End If


            'ダイエットモード
            Select Case g_MokuhyouID
                Case enuMokuhyou.Taijyuu, enuMokuhyou.Taishibou
                    '目標達成を確認
                    Select Case g_MokuhyouID
                        ' Only the weight and body-fat goals are matched here. Any other value
                        ' leaves bHasValue False, which skips both the achievement check and the
                        ' end-of-period failure message.
                        Case enuMokuhyou.Taijyuu      '目標体重の時
                            Teisuu_T = g_MokuhyouTaijyuu

                            ' The weight goal always gets a value, so the achievement check always
                            ' runs for it.
                            wf = CDbl(Txt_Weight1.Text)
                            bHasValue = True

                        Case enuMokuhyou.Taishibou      '目標体脂肪率の時

                            Teisuu_T = g_MokuhyouTaishibou

                            ' A body-fat value of 0 counts as not recorded. bHasValue stays False,
                            ' so that day gives no achievement change and no end-of-period
                            ' failure message.
                            If Txt_BodyFatPer.Text > 0 Then

                                wf = CDbl(Txt_BodyFatPer.Text)
                                bHasValue = True

                            End If

                    End Select

                    If bHasValue Then
                        ' Reaching the goal means the entry is at or below Teisuu_T: a target of
                        ' 60 with an entry of 59.8 sets the flag, and 60.0 also counts. Only a
                        ' change of state writes to the database, so repeat saves on the same side
                        ' of the target do nothing.
                        If g_Tassei = 0 And Teisuu_T >= wf Then     '目標達成フラグが未達成なのに、目標数値を満たしている

                            g_Tassei = 1  '目標達成フラグを達成に変更

                            ' The one rs object is used for every update in this method, so each
                            ' Open is matched by a Close before the next use.
                            sSQL = "SELECT * FROM ユーザ情報 WHERE Insdkey = " & g_Insdkey
                            rs.Open(sSQL, g_AppDB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            rs.Fields("目標達成").Value = g_Tassei
                            rs.Update()
                            rs.Close()

                            ' Achievement shows this dialog first; bTassei then leads to the
                            ' second, congratulation dialog further down.
                            Frm_Msg.g_MsgView = 1
                            Frm_Msg.ShowDialog(Me)
                            Frm_Msg.Dispose()

                            bTassei = True
                        ElseIf g_Tassei = 1 And Teisuu_T < wf Then  '目標達成フラグが達成なのに、目標数値を満たしていない

                            g_Tassei = 0                        '目標達成フラグを未達成に変更

                            sSQL = "SELECT * FROM ユーザ情報 WHERE Insdkey = " & g_Insdkey
                            rs.Open(sSQL, g_AppDB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            rs.Fields("目標達成").Value = g_Tassei
                            rs.Update()
                            rs.Close()

                            Frm_CheckMsg.g_Furidashi = True
                            Frm_CheckMsg.g_CheckMsg = "目標達成できたのに…" & vbCr & _
                                         "また増えちゃいましたね…" & vbCr & _
                                         "決意を新たに、ボタンをクリックしましょう！"
                            Frm_CheckMsg.g_TitleMsg = "残念！"
                            Frm_CheckMsg.ShowDialog(Me)
                            Frm_CheckMsg.Dispose()
                        End If
                    End If

                Case enuMokuhyou.Ijiji
                    'メッセージの表示

                    If g_KikanDate <= Today Then       '期間満了

                        Frm_CheckMsg.g_Seiseki = CInt(GetSeiseki(enuMokuhyou.Ijiji, False))
                        Frm_CheckMsg.g_IjiEnd = True
                        ' The range is g_IjiTaijyuu plus or minus g_IjiHanni percent, rounded to
                        ' one decimal: 60 with 5 gives 57.0 to 63.0, and both bounds count as
                        ' inside.
                        If CDbl(Txt_Weight1.Text) > Math.Round((g_IjiTaijyuu * (1 + (g_IjiHanni / 100))), 1) Or _
                           CDbl(Txt_Weight1.Text) < Math.Round((g_IjiTaijyuu * (1 - (g_IjiHanni / 100))), 1) Then

                            ' Here g_HannteiID tells out of range (0) from in range (1); in the
                            ' in-period branch below, 0 marks too heavy and 1 too light.
                            Frm_CheckMsg.g_HannteiID = 0     '範囲外にあった
                            Frm_CheckMsg.g_CheckMsg = "目標期間が終了しました。" & vbCr & _
                                         "残念ながら終了時に維持範囲を外れてしまいました。" & vbCr & _
                                         "決意を新たに目標を再設定してください。"
                            Frm_CheckMsg.g_TitleMsg = "最終日は残念でしたね！"
                        Else
                            Frm_CheckMsg.g_HannteiID = 1     '範囲内だった
                            Frm_CheckMsg.g_CheckMsg = "目標期間が終了しました。" & vbCr & _
                                         "終了時に体重を維持できましたが、点数は良かったですか？" & _
                                         "この調子で目標を再設定して頑張りましょう！"
                            Frm_CheckMsg.g_TitleMsg = "最終日はがんばりました！"
                        End If

                        Frm_CheckMsg.ShowDialog(Me)
                        Frm_CheckMsg.Dispose()

                        ' g_OK is forced True, so the goal setting screen always opens after the
                        ' end-of-period message.
                        g_OK = True

                        bKikanEnd = True
                        bMsgShown = True

                    Else
                        ' An entry inside the range before the end date shows nothing here.
                        If CDbl(Txt_Weight1.Text) > Math.Round((g_IjiTaijyuu * (1 + (g_IjiHanni / 100))), 1) Then

                            Frm_CheckMsg.g_CheckMsg = "体重が維持範囲を超えています。" & vbCr & _
                                         "食べ過ぎ飲みすぎに注意して、現状維持ができるように頑張りましょう！"
                            Frm_CheckMsg.g_TitleMsg = "増加してしまいましたね…"
                            Frm_CheckMsg.g_HannteiID = 0
                            Frm_CheckMsg.g_Not_Hanni = True

                            Frm_CheckMsg.ShowDialog(Me)
                            Frm_CheckMsg.Dispose()
                        ElseIf CDbl(Txt_Weight1.Text) < Math.Round((g_IjiTaijyuu * (1 - (g_IjiHanni / 100))), 1) Then

                            Frm_CheckMsg.g_CheckMsg = "体重が維持範囲から外れています。" & vbCr & _
                                         "規則正しい食事をして、現状維持ができるように頑張りましょう！"
                            Frm_CheckMsg.g_TitleMsg = "減少してしまいましたね…"
                            Frm_CheckMsg.g_HannteiID = 1
                            Frm_CheckMsg.g_Not_Hanni = True

                            Frm_CheckMsg.ShowDialog(Me)
                            Frm_CheckMsg.Dispose()
                        End If
                    End If
                    If g_OK Then
                        Call MokuhyouSetOpen(bKikanEnd, False)
                    End If

                ' No goal: bHasValue stays False, so only the progress report below can appear.
                Case enuMokuhyou.Nashi

            End Select

            '目標を達成した時
            If bTassei Then

                Frm_CheckMsg.g_Tassei = True

                '期間終了日に達成できた
                If DiffKikan = 0 Then
                    Frm_CheckMsg.g_TasseiEnd = True
                    Frm_CheckMsg.g_CheckMsg = "おめでとうございます。" & vbCr & _
                                 "目標期間ギリギリで達成できましたね。" & vbCr & _
                                 "次の目標に向かって目標設定を変更してください。"
                    bKikanEnd = True
                    g_OK = True

                ElseIf DiffKikan < 0 Then
                    Frm_CheckMsg.g_TasseiEnd = True
                    Frm_CheckMsg.g_CheckMsg = "おめでとうございます。" & vbCr & _
                                 "目標を達成できましたね。" & vbCr & _
                                 "次の目標に向かって目標設定を変更してください。"
                    bKikanEnd = True
                    g_OK = True

                Else '前に達成している

                    ' Reached early, e.g. DiffKikan 10 shows "10 日前"; g_OK is not set in this
                    ' method here, so the goal setting screen opens only if g_OK is True after the
                    ' dialog.
                    Frm_CheckMsg.g_TasseiEnd = False
                    Frm_CheckMsg.g_CheckMsg = "おめでとうございます。" & vbCr & _
                                  "目標期間の " & DiffKikan & " 日前に達成できました。" & vbCr & _
                                  "次の目標に向かって目標設定を変更してみますか？"
                    bKikanEnd = False

                End If

                Frm_CheckMsg.g_TitleMsg = "すばらしい！"
                Frm_CheckMsg.ShowDialog(Me)
                Frm_CheckMsg.Dispose()

                '変更する OK を選択した時
                If g_OK Then

                    Call MokuhyouSetOpen(bKikanEnd, False)

                End If

                bMsgShown = True

            ElseIf bHasValue And g_KikanDate <= Today Then
                '期間が終了したが未達成の時のメッセージを出す

                Select Case g_MokuhyouID
                    Case enuMokuhyou.Taijyuu
                        kg_per = "kg"
                    Case enuMokuhyou.Taishibou
                        kg_per = "％"
                End Select

                ' The same GetSeiseki call with False and True gives the change and the remaining
                ' gap; only the gap is made positive.
                Seiseki_T = GetSeiseki(g_MokuhyouID, False)

                HanniChai = GetSeiseki(g_MokuhyouID, True)

                If Math.Round(HanniChai, 1) < 0 Then
                    HanniChai = HanniChai * -1
                End If

                Pointmsg = "残念！目標期間が過ぎてしまいました…" & vbCr

                ' A negative rounded change reads as a gain: -1.24 rounds to -1.2 and is shown as
                ' "1.2 kg 増え".
                If Math.Round(Seiseki_T, 1) < 0 Then
                    Pointmsg = Pointmsg & "終わってみたら、" & Math.Round(Seiseki_T, 1) * -1 & " " & kg_per & " 増えてしまいました。" & vbCr
                ElseIf Math.Round(Seiseki_T, 1) > 0 Then
                    Pointmsg = Pointmsg & "頑張って " & Math.Round(Seiseki_T, 1) & " " & kg_per & " 減りましたが、" & Math.Round(HanniChai, 1) & " " & kg_per & " 届きませんでした。" & vbCr
                Else
                    Pointmsg = Pointmsg & "最終的に、変化はありませんでした。" & vbCr
                End If

                Pointmsg = Pointmsg & "また目標を設定して頑張りましょう！"
                Frm_CheckMsg.g_Zannen = True

                Frm_CheckMsg.g_CheckMsg = Pointmsg
                Frm_CheckMsg.g_TitleMsg = "がんばれ！"
                Frm_CheckMsg.ShowDialog(Me)

                Frm_CheckMsg.Dispose()

                ' The goal setting screen opens here without asking, since the period is over.
                Call MokuhyouSetOpen(True, False)

                bMsgShown = True

            End If

            '中間メッセージの表示（他のメッセージを表示していない時）
            If bCyuukanMsg And Not bMsgShown Then

                Frm_CheckMsg.g_Cyuukan = True

                '目標設定後、初めての報告の時
                If g_KikanDateS = g_CyuukanDate Then
                    Pointmsg = "目標を決めてから少し経過しました。" & vbCr
                Else
                    Pointmsg = "前回の報告から、また少し経過しました。" & vbCr
                End If

                s_Str = ""

                If g_MokuhyouID = enuMokuhyou.Taijyuu Then
                    s_Str = "体重"
                    kg_per = "kg"
                End If

                If g_MokuhyouID = enuMokuhyou.Taishibou Then
                    s_Str = "体脂肪率"
                    kg_per = "％"
                End If

                Select Case g_MokuhyouID
                    Case enuMokuhyou.Taijyuu, enuMokuhyou.Taishibou
                        '体重 or 体脂肪率

                        If Math.Round(hanni, 0) = 999 Then
                            '今日は、体脂肪率を記録していませんので、報告は次回に…
                            Pointmsg = "今日は、体脂肪率を記録していませんので、報告は次回に…"
                        Else
                            '増えている目標
                            If Math.Round(hanni, 1) < 0 Then
                                Pointmsg = Pointmsg & "なんと、" & Math.Round(hanni, 1) * -1 & " " & kg_per & " 増えちゃいました…。" & vbCr & "道のりは厳しいでが、頑張りましょう！"
                            ElseIf Math.Round(hanni, 1) > 0 Then
                                Pointmsg = Pointmsg & "順調ですね。" & Math.Round(hanni, 1) & " " & kg_per & " 減っていますよ。" & vbCr & "この調子で頑張りましょう！"
                            ElseIf Math.Round(hanni, 1) = 0 Then
                                Pointmsg = Pointmsg & "現在、" & s_Str & "に変化はありません。" & vbCr & "焦らずに目標に向けて頑張りましょう！"
                            End If
                        End If

                    ' The maintenance score is rounded to a whole number before banding: 74.6
                    ' becomes 75 and takes the second message.
                    Case enuMokuhyou.Ijiji
                        '維持点数
                        Pointmsg = Pointmsg & "現在の維持点数は、" & Math.Round(hanni, 0) & " 点です。" & vbCr

                        If Math.Round(hanni, 0) >= 90 Then
                            Pointmsg = Pointmsg & "いい感じで維持できています。このまま続けてください。"
                        ElseIf Math.Round(hanni, 0) >= 75 Then
                            Pointmsg = Pointmsg & "いい感じで維持できています。少し範囲を外れる日がありますので注意しましょう！"
                        ElseIf Math.Round(hanni, 0) >= 50 Then
                            Pointmsg = Pointmsg & "それなりに維持できていますが、もう少し頑張ってみましょう！"
                        Else
                            Pointmsg = Pointmsg & "目標範囲を外れる日が多いようです。生活習慣を見直してみてはいかがでしょうか？"
                        End If

                End Select

                Frm_CheckMsg.g_CheckMsg = Pointmsg
                Frm_CheckMsg.g_TitleMsg = "途中経過の報告です"
                Frm_CheckMsg.ShowDialog(Me)
                Frm_CheckMsg.Dispose()

                '途中経過の報告をした日付を記録用に更新
                sSQL = "SELECT * FROM 基本情報 WHERE Insdkey = " & g_Insdkey
                rs.Open(sSQL, g_AppDB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                rs.Fields("途中経過報告日付").Value = Today
                rs.Update()
                rs.Close()
                g_CyuukanDate = Today
            End If

            '入力日付の行を選択
            Dim i_DateCell As Integer = GetDateRow(DtePic_Date.Value)
            If i_DateCell <> -1 Then
                ' Scrolling first puts the selected row at the top of the visible grid.
                DGrid_Health.FirstDisplayedScrollingRowIndex = i_DateCell
                DGrid_Health.Rows(i_DateCell).Selected = True
            Else
                DGrid_Health.ClearSelection()   '選択解除
            End If

            '値の反映
            SetSearchYM()
            ' When g_Himitsu is True, "？" is stored in place of the weight.
            If g_Himitsu = False Then
                My.Settings.APPconfig_Weight = Txt_Weight1.Text
            Else
                My.Settings.APPconfig_Weight = "？"
            End If

        End If

        rs = Nothing

        'グラフ再表示
        GraphView()

    End Sub

    'DGrid_Healthの指定カラムの日付値が一致する行インデックスを戻し
    Private Function GetDateRow(ByVal sDate As String) As Integer
        ' Returns the index of the first row whose cell 0 equals sDate, or -1 when none does, and
        ' selects that row as a side effect. A Date argument is turned into a string on the call,
        ' so a match depends on the cell holding the same text.
        Dim iRowIdx As Integer = -1

        For iRowCnt As Long = 0 To DGrid_Health.Rows.Count - 1
            With DGrid_Health.Rows(iRowCnt)
                If .Cells(0).Value = sDate Then
                    .Selected = True
                    iRowIdx = iRowCnt
                    Exit For
                End If
            End With
        Next

        GetDateRow = iRowIdx

    End Function

    ''' <summary>
    ''' One handler for all four period radio buttons. CheckedChanged fires on the button losing its
    ''' check as well as the one gaining it, so the grid can be reloaded twice per switch.
    ''' </summary>
    Private Sub Rad_Month_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Rad_Year.CheckedChanged, Rad_Month.CheckedChanged, Rad_ALL.CheckedChanged, Rad_Other.CheckedChanged
        ' While the form is loading, the grid is not cleared or rebuilt here.
        If g_FrmMainLoad = False Then
            DGrid_Health.Rows.Clear()
            SetDGridInfo(DGrid_Health, True)
        End If

        SearchDgridData()
    End Sub

    ''' <summary>
    ''' Loads the grid for the period chosen by the radio buttons; only Rad_Other leaves the month
    ''' list usable.
    ''' </summary>
    Private Sub SearchDgridData()
        Dim NowDate As Date = Date.Now
        ' The current month text is kept before the list is cleared, so Rad_Other can select the
        ' same month again.
        Dim sYM As String = Cmb_SearchYM.Text

        Cmb_SearchYM.Enabled = False

        ' With index -1 the list's change handler does nothing, so clearing here loads no data.
        Cmb_SearchYM.SelectedIndex = -1   '   全部の年月表示

        If Rad_Month.Checked Then
            '   今月分表示
            m_GraphView = False
            ' The grid is hidden while it fills and m_GraphView is held False; setting it True
            ' afterwards makes the next Paint redraw the graphs.
            DGrid_Health.Visible = False
            SetDgridData(NowDate.Year, NowDate.Month, False, True)
            m_GraphView = True
            DGrid_Health.Visible = True

        ElseIf Rad_Year.Checked Then
            '   今年分表示
            m_GraphView = False
            DGrid_Health.Visible = False
            SetDgridData(NowDate.Year, NowDate.Month, True, False)
            m_GraphView = True
            DGrid_Health.Visible = True

        ElseIf Rad_ALL.Checked Then
            '   全部の年月表示
            m_GraphView = False
            DGrid_Health.Visible = False
            ' Zeros for year and month are passed for the all-periods view.
            SetDgridData(0, 0, False, False)
            m_GraphView = True
            DGrid_Health.Visible = True

        ElseIf Rad_Other.Checked Then
            '   指定月表示
            '   表示年月選択可
            Cmb_SearchYM.Enabled = True
            ' Selecting the month runs Cmb_SearchYM_SelectedIndexChanged, which loads it; if the
            ' text is not found the index stays -1 and nothing is loaded.
            Cmb_SearchYM.SelectedIndex = Cmb_SearchYM.FindStringExact(sYM)

        End If
    End Sub
    ''' <summary>
    ''' Passes every graph colour, width and display setting from My.Settings, so any change to
    ''' those settings shows on the next call.
    ''' </summary>
    Private Sub GraphView()
        Call SetGraphStart(Pic_Graph1, Pic_Graph2, _
                              My.Settings.g1_Config_Set, My.Settings.g1_Config_BCr0, My.Settings.g1_Config_BCr1, _
                              My.Settings.g2_Config_Set, My.Settings.g2_Config_BCr0, My.Settings.g2_Config_BCr1, _
                              My.Settings.g_Config_Weight_P, My.Settings.g_Config_Weight_PW, My.Settings.g_Config_Weight_PCr, _
                              My.Settings.g_Config_Weight_M, My.Settings.g_Config_Weight_MW, My.Settings.g_Config_Weight_MCr, _
                              My.Settings.g_Config_BodyFatPer_P, My.Settings.g_Config_BodyFatPer_PW, My.Settings.g_Config_BodyFatPer_PCr, _
                              My.Settings.g_Config_BodyFatPer_M, My.Settings.g_Config_BodyFatPer_MW, My.Settings.g_Config_BodyFatPer_MCr, _
                              My.Settings.g_Config_Hantei_M, My.Settings.g_Config_Hantei_MW, My.Settings.g_Config_Hantei_MCr, _
                              My.Settings.g1_BodyFatWeight, My.Settings.g2_BodyFatWeight, True)
    End Sub

    Private Sub DtePic_Date_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtePic_Date.ValueChanged
        ' The age label follows the chosen entry date, not today.
        Lbl_Age.Text = GetAge(DtePic_Date.Value, CDate(g_Birthday))
    End Sub

    Private Sub But_Graph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Graph.Click
        '   フォーム非表示
        Me.Visible = False

        ' The main form is hidden while the graph window is open and shown again once it closes.
        Frm_GraphView.g_FrmGraphViewLoad = True
        Frm_GraphView.ShowDialog(Me)
        Frm_GraphView.Dispose()

        Me.Visible = True
    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If g_FrmMainLoad = False Then
            GraphView()
        End If
    End Sub

    Private Sub Cmb_SearchYM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_SearchYM.SelectedIndexChanged
        If Cmb_SearchYM.SelectedIndex <> -1 Then
            '表示年月選択時
            m_GraphView = False
            DGrid_Health.Visible = False
            ' The list text is read by position: characters 1–4 as the year and 6–7 as the month,
            ' as in "YYYY/MM".
            SetDgridData(CInt(Mid(Cmb_SearchYM.Text, 1, 4)), _
                         CInt(Mid(Cmb_SearchYM.Text, 6, 2)), False, False)
            ' During loading the grid is filled but the graphs are not drawn from here.
            If g_FrmMainLoad = False Then
                GraphView()
            End If
            m_GraphView = True
            DGrid_Health.Visible = True
        End If
    End Sub

    Private Sub But_GraphSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_GraphSetting.Click
        Frm_GraphSetting.g_FrmGraphSettingLoad = True
        '   フォーム非表示
        Me.Visible = False
        ' After the settings window closes, the graphs are redrawn with any new settings.
        Frm_GraphSetting.ShowDialog()
        '   フォーム表示
        Me.Visible = True
        'グラフ再表示
        GraphView()
    End Sub

    Private Sub Frm_Main_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Marks that the form lost focus, so Activated knows to redraw.
        m_Deactivate = True
    End Sub

    Private Sub Frm_Main_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If g_FrmMainLoad = False Then
            ' The graph is redrawn only on return from another window, not on every activation.
            If m_Deactivate = True Then
                GraphView()
                m_Deactivate = False
            End If
        End If
    End Sub

    Private Sub Frm_Main_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Size, position and mouse-capture events only set m_GraphView; the next Paint does the
        ' drawing.
        m_GraphView = True
    End Sub

    Private Sub Frm_Main_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Drawing once and then clearing the flag stops Paint from redrawing on every repaint.
        If g_FrmMainLoad = False And m_GraphView = True Then
            GraphView()
            m_GraphView = False
        End If
    End Sub

    Private Sub Frm_Main_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseCaptureChanged
        m_GraphView = True
    End Sub

    Private Sub Frm_Main_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        m_GraphView = True
    End Sub

    Private Sub Frm_Main_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        m_GraphView = True
    End Sub

    Private Sub Frm_Main_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        m_GraphView = True
    End Sub

End Class
End Namespace
