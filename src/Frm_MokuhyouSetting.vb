Namespace HealthCare
Public Class Frm_MokuhyouSetting
    ''' <summary>
    ''' Assigned on load from g_MokuhyouID and not read anywhere else in this class.
    ''' </summary>
    Private m_SetIndex As Integer
    Public g_FstSet As Boolean
    Public g_FstLogin As Boolean
    ''' <summary>
    ''' True only while the Load handler runs. SetMokuhyouSetting checks it so that event handlers
    ''' fired by the initial control assignments do not show its "please set" prompts.
    ''' </summary>
    Private m_Load As Boolean

    ''' <summary>
    ''' Copies the shared g_ settings into the controls, then recomputes the derived displays.
    ''' m_Load is raised first because setting Cmb_MokuhyouSet.SelectedIndex fires
    ''' SetMokuhyouSetting before the weight fields are filled. At that point a zero weight would
    ''' otherwise prompt the user.
    ''' </summary>
    Private Sub Frm_MokuhyouSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_SetIndex = 0
        m_Load = True

        ' Cleared on every open. But_OK_Click sets it again only when a saved target differs from
        ' the stored one.
        g_MokuhyouChange = False

        Lbl_Name.Text = g_Name
        Cmb_MokuhyouSet.SelectedIndex = g_MokuhyouID
        m_SetIndex = g_MokuhyouID
        Txt_Weight.Value = g_MokuhyouTaijyuu
        Txt_Mokuhyou.Value = g_IjiTaijyuu
        Txt_IjiHanni.Value = g_IjiHanni
        Txt_BodyFatPer.Value = g_MokuhyouTaishibou
        Txt_BasisMemo.Text = g_BasisMemo
        Txt_Stand.Value = g_Stand
        Cmb_StandardWeight.SelectedIndex = g_Keisan
        ' Setting Cmb_Kikan can fire its handler, which replaces the date with one relative to
        ' today for indexes 0–2. The stored g_KikanDate is therefore assigned after this line so
        ' that it wins.
        Cmb_Kikan.SelectedIndex = g_Kikan
        DtePic_Date.Value = g_KikanDate

        ' On first setup the dialog cannot be cancelled. OK is the only way out, apart from the
        ' error path.
        If g_FstSet Then
            But_OK.Visible = True
            But_Cancel.Visible = False
        Else
            But_OK.Visible = True
            But_Cancel.Visible = True
        End If

        ' Called directly because the combo's SelectedIndexChanged does not fire if the index was
        ' already equal to g_Keisan.
        SetStandardWeight(Cmb_StandardWeight.SelectedIndex)

        ' Run explicitly while m_Load is still True. This applies the enable rules even when the
        ' combo index did not change, and it re-enables the date controls that the Cmb_Kikan
        ' handler may have disabled.
        SetMokuhyouSetting()
        m_Load = False
        ' Called after m_Load is cleared so that the range label reflects the loaded base weight
        ' and percentage even if no ValueChanged event fired.
        HanniView()

        Me.Refresh()

    End Sub

    Private Sub Cmb_MokuhyouSet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmb_MokuhyouSet.SelectedIndexChanged

        SetMokuhyouSetting()

    End Sub

    ''' <summary>
    ''' Disables every target input first, then enables only the ones the selected target uses. Case
    ''' 3 therefore leaves all of them, and the date controls, disabled. Each prompt appears only
    ''' after loading and only when the relevant value is zero or less. The inputs are enabled
    ''' either way.
    ''' </summary>
    Private Sub SetMokuhyouSetting()

        CtlEnableSet(False)

        DateCtlEnables(False)

        Select Case Cmb_MokuhyouSet.SelectedIndex

            Case 0 'ダイエット
                If Txt_Weight.Value <= 0 Then
                    If m_Load = False Then
                        MsgBox("目標体重を設定してください。", vbInformation, "お願い")
                    End If
                End If
                Txt_Weight.Enabled = True
                Cmb_Kikan.Enabled = True
                DateCtlEnables(True)
            Case 1 '現状維持
                If Txt_Mokuhyou.Value <= 0 Then
                    If m_Load = False Then
                        MsgBox("維持する基準の体重を設定してください。", vbInformation, "お願い")
                    End If
                End If
                Txt_Mokuhyou.Enabled = True
                Txt_IjiHanni.Enabled = True
                Cmb_Kikan.Enabled = True
                DateCtlEnables(True)
            Case 2 '体脂肪率減少
                If Txt_BodyFatPer.Value <= 0 Then
                    If m_Load = False Then
                        MsgBox("目標とする体脂肪率を設定してください。", vbInformation, "お願い")
                    End If
                End If
                Txt_BodyFatPer.Enabled = True
                Cmb_Kikan.Enabled = True
                DateCtlEnables(True)
            Case 3 'きままに管理

        End Select


    End Sub

    ''' <summary>
    ''' Toggles the date picker together with its four quick-set buttons.
    ''' </summary>
    Private Sub DateCtlEnables(ByVal bSet As Boolean)

        DtePic_Date.Enabled = bSet
        But_1Year.Enabled = bSet
        But_6Month.Enabled = bSet
        But_1Month.Enabled = bSet
        But_1Week.Enabled = bSet

    End Sub

    Private Sub CtlEnableSet(ByVal bSet As Boolean)

        Txt_Weight.Enabled = bSet
        Txt_Mokuhyou.Enabled = bSet
        Txt_IjiHanni.Enabled = bSet
        Txt_BodyFatPer.Enabled = bSet
        Cmb_Kikan.Enabled = bSet

    End Sub

    Private Sub But_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Cancel.Click

        Me.Close()

    End Sub

    Private Sub But_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_OK.Click

        Dim rsSet As ADODB.Recordset
        Dim strSQL As String = ""
        rsSet = New ADODB.Recordset

        On Error GoTo Err_Handle

        '設定必須項目を確認しておく
        If Txt_Stand.Value = 0 Then
            '身長の設定してください
            MsgBox("身長を設定してください。", vbInformation, "お願い")
            Exit Sub
        End If

        '目標設定のチェックを行う
        If Cmb_MokuhyouSet.SelectedIndex = 1 Then
            '現状維持の場合はもはや体重の設定は不要
            If Txt_Mokuhyou.Value <= 0 Then
                '終了体重を設定してください
                MsgBox("現状維持を設定する場合は、維持する基準の体重を設定してください。", vbInformation, "お願い")
                Exit Sub
            End If
            If Txt_IjiHanni.Value = 0 Then
                '維持範囲が 0 の場合は体重の維持は難しそうだからちょっとした余裕を持たせたほうがよい
                MsgBox("0 % は厳しいのでは？" & vbCr & "もう少し余裕を持たせてみてはいかがでしょうか？", vbInformation, "お願い")
                Exit Sub
            End If
        ElseIf Cmb_MokuhyouSet.SelectedIndex = 0 Then
            '目標体重を設定してください
            If Txt_Weight.Value = 0 Then
                '目標体重を設定してください
                MsgBox("目標体重を設定してください。", vbInformation, "お願い")
                Exit Sub
            End If

            If CDbl(Txt_Weight.Value) <= CDbl(Lbl_StandardWeight.Text) - 10 Then
                If MsgBox("目標体重が標準体重よりかなり低く設定されています。" & vbCr & _
                          "痩せすぎるのは体にあまりよくありません。" & vbCr & _
                          "このままでよろしいですか？", _
                          vbQuestion Or vbYesNo, _
                          "確認") <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
        Else

            '特に設定必須項目はなし
        End If

        ' The date must be strictly after today. This check runs for every target, including case
        ' 3, where the date controls are disabled.
        If DtePic_Date.Value <= Today Then
            '当日以前の期間の設定はNG
            MsgBox("期間の日付は、明日以降に設定してください。", _
                    vbInformation, _
                    "お願い")
            Exit Sub
        End If

        strSQL = "SELECT * FROM 基本情報 " & _
                 "WHERE Insdkey = " & g_Insdkey
        ' A dynamic cursor with pessimistic locking, so the fetched row can be edited in place and
        ' written back by Update.
        rsSet.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)


        ' No row exists yet for this key, so a new one is appended and its key is set before the
        ' shared field writes below.
        If rsSet.EOF = True Then
            rsSet.AddNew()
            rsSet.Fields("Insdkey").Value = g_Insdkey
        End If

        ' Every field is written regardless of the selected target, so values for targets that are
        ' not selected are stored too.
        rsSet.Fields("身長").Value = Txt_Stand.Value
        rsSet.Fields("メモ").Value = CEmpty(Txt_BasisMemo.Text)

        rsSet.Fields("目標設定").Value = Cmb_MokuhyouSet.SelectedIndex
        rsSet.Fields("目標体重").Value = Txt_Weight.Value
        rsSet.Fields("現状維持").Value = Txt_IjiHanni.Value
        rsSet.Fields("現状体重").Value = Txt_Mokuhyou.Value
        rsSet.Fields("目標体脂肪率").Value = Txt_BodyFatPer.Value
        rsSet.Fields("標準体重計算方法").Value = Cmb_StandardWeight.SelectedIndex
        rsSet.Fields("期間設定").Value = 3
        rsSet.Fields("期間日付").Value = DtePic_Date.Value
        ' The period start, interim report date and start value are reset to today and 0 only on
        ' first setup or when target 3 is chosen. Otherwise the existing period is kept.
        If g_FstSet Or Cmb_MokuhyouSet.SelectedIndex = 3 Then
            rsSet.Fields("期間開始日付").Value = Today
            rsSet.Fields("途中経過報告日付").Value = Today
            rsSet.Fields("開始値").Value = 0
        End If

        If g_FstLogin Then

            rsSet.Fields("一言日付").Value = DateAdd(DateInterval.Year, -1, Today)

        End If

        ' The change flag rises when the target type or end date differs. It also rises when the
        ' weight differs for target 0 or the body-fat value differs for target 2. For targets 1
        ' and 3 it is always raised.
        If g_MokuhyouID <> Cmb_MokuhyouSet.SelectedIndex Then
            g_MokuhyouChange = True
        End If
        If g_KikanDate <> DtePic_Date.Value Then
            g_MokuhyouChange = True
        End If
        If Cmb_MokuhyouSet.SelectedIndex = 0 Then
            If g_MokuhyouTaijyuu <> Txt_Weight.Value Then
                g_MokuhyouChange = True
            End If
        ElseIf Cmb_MokuhyouSet.SelectedIndex = 2 Then
            If g_MokuhyouTaishibou <> Txt_BodyFatPer.Value Then
                g_MokuhyouChange = True
            End If
        Else
            g_MokuhyouChange = True
        End If


        ' The globals are updated only after this succeeds. An error here jumps to Err_Handle and
        ' leaves the globals holding the old values.
        rsSet.Update()
        rsSet.Close()


        g_MokuhyouID = Cmb_MokuhyouSet.SelectedIndex
        g_MokuhyouTaijyuu = Txt_Weight.Value
        g_IjiTaijyuu = Txt_Mokuhyou.Value
        g_IjiHanni = Txt_IjiHanni.Value
        g_MokuhyouTaishibou = Txt_BodyFatPer.Value
        g_BasisMemo = Txt_BasisMemo.Text
        g_Stand = Txt_Stand.Value
        g_Keisan = Cmb_StandardWeight.SelectedIndex
        g_Kikan = 3
        g_KikanDate = DtePic_Date.Value
        If g_FstSet Or Cmb_MokuhyouSet.SelectedIndex = 3 Then
            g_KikanDateS = Today
            g_CyuukanDate = Today
            g_Kaishichi = 0
        End If

        rsSet = Nothing

        Me.Close()

        Exit Sub

' Shows the error text and releases the recordset through CloseRecordset. The form stays open for
' retry except during first setup, when it closes unsaved.
Err_Handle:
        MsgBox("保存中にエラーが発生しました。" & vbCr & _
               "詳細：" & Err.Description, _
                vbExclamation, _
                "保存ｴﾗｰ")
        CloseRecordset(rsSet)
        rsSet = Nothing

        '初期設定時については保存してない場合には閉じる
        If g_FstSet Then
            Me.Close()
        End If
    End Sub

    Private Sub Cmb_StandardWeight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_StandardWeight.SelectedIndexChanged

        ' Shows the explanation text for the chosen formula, then recomputes the standard weight.
        Select Case Cmb_StandardWeight.SelectedIndex
            Case 0 'BMI
                Lbl_StandardWeightCalculation.Text = "統計上、BMI = 22 の場合、高血圧、高脂血症、肝障害、耐糖能障害等の有病率が最も低くなるとされています。" & vbCr & _
                                         "この体重を理想体重と考える方法で、標準体重(kg) = 身長(m)2 × 22 で得ることができます。" & vbCr & _
                                         "広く世界的に採用されているようですが、体脂肪率は考慮されていません。"
            Case 1 'ローレル指数
                Lbl_StandardWeightCalculation.Text = "ローレル指数（Rohrer指数）とは、標準体重(kg) = 身長(m)3 × 13 で計算される値です。" & vbCr & _
                                         "学童期の子供に適用されることが多いそうです。"
            Case 2 '日本式
                Lbl_StandardWeightCalculation.Text = "日本で簡易に用いられてきた算出方法です。（身長－100）×0.9＝標準体重 で得ることができます。" & vbCr & _
                                         "[※ 男性もしくは身長の高い女性には、身長から110を引いたものを、女性では105を引いたものを標準体重の目安とする、より簡易的な算出方法もあるようです。]"
        End Select

        '標準体重計算
        SetStandardWeight(Cmb_StandardWeight.SelectedIndex)

    End Sub

    ''' <summary>
    ''' Height is entered in centimetres. For example, at 170 cm BMI gives 1.7²×22 = 63.58 → 63.6,
    ''' Rohrer gives 1.7³×13 = 63.869 → 63.9, and the Japanese formula gives (170−100)×0.9 = 63. A
    ''' zero height clears the label, and But_Set then does nothing.
    ''' </summary>
    Private Sub SetStandardWeight(ByVal iIndex As Integer)

        '身長が入力されていれば標準体重を計算する

        If Txt_Stand.Value <> 0 Then
            Select Case iIndex
                Case 0 'BMI　理想体重=身長m(2乗)*22
                    Lbl_StandardWeight.Text = Math.Round(Math.Pow(Txt_Stand.Value / 100, 2) * 22, 1)
                Case 1 'ローレル指数　理想体重=身長(m)3乗*13
                    Lbl_StandardWeight.Text = Math.Round(Math.Pow(Txt_Stand.Value / 100, 3) * 13, 1)
                Case 2 '日本式　理想体重=（身長－100）x0.9
                    Lbl_StandardWeight.Text = Math.Round((Txt_Stand.Value - 100) * 0.9, 1)
            End Select
        Else
            Lbl_StandardWeight.Text = ""
        End If

    End Sub

    Private Sub Txt_Stand_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_Stand.ValueChanged

        SetStandardWeight(Cmb_StandardWeight.SelectedIndex)

    End Sub

    ''' <summary>
    ''' Copies the computed standard weight into both the diet target and the maintenance base
    ''' weight. The latter fires HanniView if the value changes.
    ''' </summary>
    Private Sub But_Set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Set.Click

        If Lbl_StandardWeight.Text <> "" Then
            Txt_Weight.Value = CDbl(Lbl_StandardWeight.Text)
            Txt_Mokuhyou.Value = CDbl(Lbl_StandardWeight.Text)

        End If

    End Sub

    ''' <summary>
    ''' The shared handlers pass the sender's control name. Enter passes False and Leave uses the
    ''' default True. Names other than the two buttons are ignored.
    ''' </summary>
    Private Sub But_OK_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_OK.MouseEnter, But_Cancel.MouseEnter

        ImageChangeMove(sender.Name, False)

    End Sub

    Private Sub But_OK_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_OK.MouseLeave, But_Cancel.MouseLeave

        ImageChangeMove(sender.Name)

    End Sub

    Private Sub ImageChangeMove(ByVal ctlName As String, Optional ByVal blnFlg As Boolean = True)

        Select Case ctlName
            Case "But_OK" : But_ImageChange(But_OK, 19, blnFlg)
            Case "But_Cancel" : But_ImageChange(But_Cancel, 20, blnFlg)

        End Select

    End Sub


    Private Sub Txt_IjiHanni_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_IjiHanni.ValueChanged
        Call HanniView()
    End Sub

    ''' <summary>
    ''' Shows the maintenance band as the base weight plus or minus the percentage. For example, 60
    ''' kg at 5% gives 57 kg ～ 63 kg. A zero percentage or zero base shows 未設定 instead.
    ''' </summary>
    Private Sub HanniView()
        Dim strWork As String = ""

        If Txt_IjiHanni.Value = 0 Or Txt_Mokuhyou.Value = 0 Then
            strWork = "未設定"
        Else
            strWork = Math.Round(Txt_Mokuhyou.Value * (1 - (Txt_IjiHanni.Value / 100)), 1) & " kg ～ " & _
                      Math.Round(Txt_Mokuhyou.Value * (1 + (Txt_IjiHanni.Value / 100)), 1) & " kg"
        End If

        Lbe_Hanni.Text = "※　体重維持を管理する範囲 = " & strWork
    End Sub


    Private Sub Txt_Mokuhyou_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_Mokuhyou.ValueChanged
        Call HanniView()
    End Sub


    ''' <summary>
    ''' Indexes 0–2 set the end date to 1 year, 6 months or 1 month ahead and lock the date
    ''' controls. Any other index unlocks them for manual choice.
    ''' </summary>
    Private Sub Cmb_Kikan_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_Kikan.SelectedIndexChanged

        DateCtlEnables(False)

        Select Case Cmb_Kikan.SelectedIndex
            Case 0
                DtePic_Date.Value = DateAdd(DateInterval.Year, 1, Today)
            Case 1
                DtePic_Date.Value = DateAdd(DateInterval.Month, 6, Today)
            Case 2
                DtePic_Date.Value = DateAdd(DateInterval.Month, 1, Today)
            Case Else
                DateCtlEnables(True)
        End Select
    End Sub

    Private Sub But_1Year_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_1Year.Click
        DtePic_Date.Value = DateAdd(DateInterval.Year, 1, Today)

    End Sub

    Private Sub But_6Month_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_6Month.Click

        DtePic_Date.Value = DateAdd(DateInterval.Month, 6, Today)

    End Sub

    Private Sub But_1Month_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_1Month.Click

        DtePic_Date.Value = DateAdd(DateInterval.Month, 1, Today)

    End Sub

    ''' <summary>
    ''' The quick-set buttons compute from today, not from the currently selected date.
    ''' </summary>
    Private Sub But_1Week_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_1Week.Click

        DtePic_Date.Value = DateAdd(DateInterval.Day, 7, Today)

    End Sub
End Class
End Namespace
