' Saves a dated body measurement for the current person (g_Insdkey) into the history table and
' keeps that person's basic-info row in step. It also derives the figures shown on the form:
' obesity degree from BMI, body-fat mass, standard weight by the chosen method, and progress
' against the start or target value. The save reads labels that SetStandardWeight and SetHantei
' fill, so they must hold numeric text by then. Buttons share hover handlers that swap their
' images, and the delete button removes the selected grid row's record, then refreshes the grid
' and clears the inputs.
Imports HealthCare.Mdl_Const
Imports HealthCare.Mdl_Common
Imports HealthCare.Mdl_ImageChange

Namespace HealthCare
Partial Public Class Frm_Main
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナによって生成されたコード "

    '画面コントロール定義

#End Region

    ''' <summary>
    ''' Returns True only when every write succeeds; a validation message or a caught error leaves
    ''' the preset False. Any runtime error jumps to SaveRirekiTable_ERR, which reports it and
    ''' closes whatever recordset is open.
    ''' </summary>
    Private Function SaveRirekiTable() As Boolean

        SaveRirekiTable = False

        '一式DB書き込み
        On Error GoTo SaveRirekiTable_ERR

        Dim rsA As ADODB.Recordset
        Dim strSQL As String = ""

        rsA = New ADODB.Recordset

        ' Height and weight are required; body-fat percentage is checked only when entered,
        ' because an empty value is allowed and skips the body-fat fields below.
        If Txt_Stand.Value = 0 Or Txt_Weight1.Text = "" Then
            MsgBox("身長、体重は必ず入力してください。", MsgBoxStyle.Exclamation, "入力ｴﾗｰ")
            Exit Function
        End If

        If Not IsNumeric(Txt_Stand.Value) Or Not IsNumeric(Txt_Weight1.Text) Then
            MsgBox("身長、体重は数値で入力してください。", MsgBoxStyle.Exclamation, "入力ｴﾗｰ")
            Exit Function
        End If

        If Txt_BodyFatPer1.Text <> "" Then
            If Not IsNumeric(Txt_BodyFatPer1.Text) Then
                MsgBox("体脂肪率は数値で入力してください。", MsgBoxStyle.Exclamation, "入力ｴﾗｰ")
                Exit Function
            End If
        End If

        '基本情報書き込み
        strSQL = "SELECT * FROM 基本情報 WHERE Insdkey = " & g_Insdkey
        ' Creates the basic-info row if the person has none yet, so the later start-value updates
        ' can open and write this row without an EOF check.
        rsA.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsA.EOF Then
            rsA.AddNew()
            rsA.Fields("Insdkey").Value = g_Insdkey
        End If

        rsA.Fields("身長").Value = Txt_Stand.Value
        rsA.Update()
        rsA.Close()

        '一式DB書き込み
        strSQL = "SELECT * FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " AND 年 = " & Format(DtePic_Date.Value, "yyyy") & " AND 月 = " & Format(DtePic_Date.Value, "MM") & " AND 日 = " & Format(DtePic_Date.Value, "dd")
        ' A history row is identified by the person plus separate year, month and day columns, so
        ' saving twice on the same date overwrites that day's row instead of adding one.
        rsA.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsA.EOF Then
            ' Date parts are stored only when the row is new, alongside 年月 in "yyyy/MM" form, for
            ' example 2 for February becomes "02" in 月.
            rsA.AddNew()
            rsA.Fields("Insdkey").Value = g_Insdkey
            rsA.Fields("測定日").Value = DtePic_Date.Value
            rsA.Fields("年").Value = Format(DtePic_Date.Value, "yyyy")
            rsA.Fields("月").Value = Format(DtePic_Date.Value, "MM")
            rsA.Fields("日").Value = Format(DtePic_Date.Value, "dd")
            rsA.Fields("年月").Value = Format(DtePic_Date.Value, "yyyy/MM")
        End If

        rsA.Fields("身長").Value = Txt_Stand.Value
        rsA.Fields("体重").Value = CDbl(Txt_Weight1.Text)
        ' Age, BMI and standard weight come from labels; if any holds non-numeric or empty text,
        ' CInt/CDbl raises and the save ends through the error handler.
        rsA.Fields("年齢").Value = CInt(Lbl_Age.Text)
        rsA.Fields("BMI").Value = CDbl(Lbl_BMI.Text)
        rsA.Fields("標準体重").Value = CDbl(Lbl_StandardWeight.Text)
        rsA.Fields("標準体重計算方法").Value = Cmb_StandardWeight.SelectedIndex
        If Txt_BodyFatPer1.Text <> "" Then
            rsA.Fields("体脂肪率").Value = CDbl(Txt_BodyFatPer1.Text)
            ' Body-fat mass is weight times percentage over 100, rounded to 2 places, for example
            ' 60 kg at 25% gives 15.
            rsA.Fields("体脂肪量").Value = Math.Round(CDbl(Txt_Weight1.Text) * CDbl(Txt_BodyFatPer1.Text) / 100, 2)
        End If
        rsA.Fields("判定").Value = CEmpty(Lbl_Hantei.Text)
        rsA.Fields("肥満度").Value = CEmpty(Lbl_Himando.Text)
        rsA.Fields("目標体重").Value = g_MokuhyouTaijyuu
        rsA.Fields("メモ").Value = CEmpty(Txt_Memo.Text)

        rsA.Update()
        rsA.Close()

        '開始値更新
        If g_Kaishichi = 0 Then
            '登録が初回の場合は基本情報の開始値に入力値を設定
            Select Case g_MokuhyouID
                Case enuMokuhyou.Taijyuu
                    g_Kaishichi = Txt_Weight1.Text
                Case enuMokuhyou.Taishibou
                    If Txt_BodyFatPer1.Text <> "" Then
                        g_Kaishichi = Txt_BodyFatPer1.Text
                    End If
            End Select

            ' On a first registration, the start value comes from weight or body fat depending on
            ' g_MokuhyouID; it stays 0 for other targets or an empty body fat, so nothing is
            ' written.
            If g_Kaishichi <> 0 Then
                strSQL = "SELECT * FROM 基本情報 WHERE Insdkey = " & g_Insdkey
                rsA.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                rsA.Fields("期間開始日付").Value = Today()
                rsA.Fields("途中経過報告日付").Value = Today()
                rsA.Fields("開始値").Value = g_Kaishichi
                rsA.Update()
                rsA.Close()
            End If
        Else
            '開始と登録が同じ場合は開始値を更新
            If Format(g_KikanDateS, "yyyy/MM/dd") = Format(DtePic_Date.Value, "yyyy/MM/dd") Then
                Select Case g_MokuhyouID
                    Case enuMokuhyou.Taijyuu
                        g_Kaishichi = Txt_Weight1.Text
                    Case enuMokuhyou.Taishibou
                        If Txt_BodyFatPer1.Text <> "" Then
                            g_Kaishichi = Txt_BodyFatPer1.Text
                        End If
                End Select

                If g_Kaishichi <> 0 Then
                    strSQL = "SELECT * FROM 基本情報 WHERE Insdkey = " & g_Insdkey
                    rsA.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    rsA.Fields("開始値").Value = g_Kaishichi
                    rsA.Update()
                    rsA.Close()
                End If
            End If
        End If

        rsA = Nothing

        SaveRirekiTable = True

SaveRirekiTable_EXT:
        Exit Function

' Shows the error text, closes the recordset through CloseRecordset and leaves by the exit label,
' so the function returns False.
SaveRirekiTable_ERR:
        MsgBox("保存中にエラーが発生しました。" & vbCr & "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
        CloseRecordset(rsA)
        rsA = Nothing
        GoTo SaveRirekiTable_EXT

    End Function

    Private Sub But_Hantei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Hantei.Click

        SetHantei()

    End Sub

    ''' <summary>
    ''' Clears the result labels first so stale values never remain when the inputs are no longer
    ''' numeric.
    ''' </summary>
    Private Sub SetHantei()

        Lbl_Hantei.Text = ""
        Lbl_Taishibouryou.Text = ""

        ' The judgement image and the body-fat mass label are set only when BMI and body-fat
        ' percentage are both numeric; the mass uses the same formula as the save.
        If IsNumeric(Lbl_BMI.Text) And IsNumeric(Txt_BodyFatPer1.Text) Then
            Hantei_ImageChange(Hantei(Lbl_BMI.Text, Txt_BodyFatPer1.Text))
            Lbl_Taishibouryou.Text = Math.Round(CDbl(Txt_Weight1.Text) * CDbl(Txt_BodyFatPer1.Text) / 100, 2)
        End If

        Lbl_Himando.Text = ""

        '肥満度
        If IsNumeric(Lbl_BMI.Text) And Lbl_BMI.Text <> "" Then
            ' Thresholds are checked from the highest down, so the first match wins, for example
            ' BMI 27.3 fails 40, 35 and 30 and gives 肥満1度, while 18.4 falls to やせ.
            If Lbl_BMI.Text >= 40 Then
                Lbl_Himando.Text = "肥満4度"
            ElseIf Lbl_BMI.Text >= 35 Then
                Lbl_Himando.Text = "肥満3度"
            ElseIf Lbl_BMI.Text >= 30 Then
                Lbl_Himando.Text = "肥満2度"
            ElseIf Lbl_BMI.Text >= 25 Then
                Lbl_Himando.Text = "肥満1度"
            ElseIf Lbl_BMI.Text >= 18.5 Then
                Lbl_Himando.Text = "標準"
            Else
                Lbl_Himando.Text = "やせ"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Persists the chosen method to settings, recomputes the standard weight, then shows the
    ''' method's explanation and mirrors it into the balloon tooltip.
    ''' </summary>
    Private Sub Cmb_StandardWeight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_StandardWeight.SelectedIndexChanged

        My.Settings.APPconfig_StandardWeight = Cmb_StandardWeight.SelectedIndex
        SetStandardWeight(Cmb_StandardWeight.SelectedIndex)

        ' An index outside 0 to 2 leaves the explanation label as it was.
        Select Case My.Settings.APPconfig_StandardWeight
            Case 0
                Lbl_StandardWeightCalculation.Text = "統計上、BMI = 22 の場合、高血圧、高脂血症、肝障害、耐糖能障害等の有病率が最も低くなるとされており、" & vbCr & _
                                                     "この体重を理想体重と考える方法。標準体重(kg) = 身長(m)2 × 22 で得られ、広く世界的に採用されている。" & vbCr & _
                                                     "体脂肪率は考慮されない。"
            Case 1
                Lbl_StandardWeightCalculation.Text = "ローレル指数（Rohrer指数）とは、標準体重(kg) = 身長(m)3 × 13 で計算される値であり、" & vbCr & _
                                                     "学童期の子供に適用される。"
            Case 2
                Lbl_StandardWeightCalculation.Text = "日本で簡易に用いられてきた算出方法で、（身長－100）×0.9＝標準体重 " & vbCr & _
                                                     "[※ 男性もしくは身長の高い女性には、身長から110を引いたものを、女性では105を引いたものを" & vbCr & _
                                                     "標準体重の目安とする、より簡易的な算出方法もある。]"
        End Select

        SetToolTip()

    End Sub

    Private Sub SetToolTip()

        ToolTipMsg.IsBalloon = True
        ToolTipMsg.SetToolTip(Cmb_StandardWeight, Lbl_StandardWeightCalculation.Text)

    End Sub

    ''' <summary>
    ''' Height is in centimetres and nothing changes when it is 0. For 170 cm: index 0 gives 1.7²×22
    ''' = 63.58 → 63.6, index 1 gives 1.7³×13 = 63.869 → 63.9, and index 2 gives (170−100)×0.9 =
    ''' 63.0.
    ''' </summary>
    Private Sub SetStandardWeight(ByVal iIndex As Integer)

        If Txt_Stand.Value <> 0 Then

            Select Case iIndex
                Case 0
                    Lbl_StandardWeight.Text = Math.Round(((Txt_Stand.Value / 100) ^ 2) * 22, 1)
                Case 1
                    Lbl_StandardWeight.Text = Math.Round(((Txt_Stand.Value / 100) ^ 3) * 13, 1)
                Case 2
                    Lbl_StandardWeight.Text = Math.Round((Txt_Stand.Value - 100) * 0.9, 1)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all listed buttons and dispatches on the sender's control name; entering
    ''' passes False and leaving uses the default True.
    ''' </summary>
    Private Sub But_Hantei_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Hantei.MouseEnter, But_Save.MouseEnter, But_GraphSetting.MouseEnter, _
                     But_Graph.MouseEnter, But_Delete.MouseEnter, But_Print.MouseEnter, _
                     But_Output.MouseEnter, But_Mail.MouseEnter

        ImageChangeMove(sender.Name, False)

    End Sub

    Private Sub But_Hantei_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Hantei.MouseLeave, But_Save.MouseLeave, But_GraphSetting.MouseLeave, _
                     But_Graph.MouseLeave, But_Delete.MouseLeave, But_Print.MouseLeave, _
                     But_Output.MouseLeave, But_Mail.MouseLeave

        ImageChangeMove(sender.Name)
    End Sub

    ''' <summary>
    ''' Maps each button name to a fixed image number for But_ImageChange; a name not listed here
    ''' does nothing.
    ''' </summary>
    Private Sub ImageChangeMove(ByVal ctlName As String, Optional ByVal blnFlg As Boolean = True)

        Select Case ctlName

            Case "But_Hantei"
                But_ImageChange(But_Hantei, 9, blnFlg)

            Case "But_Save"
                But_ImageChange(But_Save, 10, blnFlg)

            Case "But_Delete"
                But_ImageChange(But_Delete, 12, blnFlg)

            Case "But_Graph"
                But_ImageChange(But_Graph, 13, blnFlg)

            Case "But_GraphSetting"
                But_ImageChange(But_GraphSetting, 14, blnFlg)

            Case "But_Mail"
                But_ImageChange(But_Mail, 21, blnFlg)

            Case "But_Print"
                But_ImageChange(But_Print, 22, blnFlg)

            Case "But_Output"
                But_ImageChange(But_Output, 23, blnFlg)

        End Select

    End Sub

    ''' <summary>
    ''' Deletes the measurement shown in the first selected grid row after a Yes/No confirmation;
    ''' any error, including an empty selection, ends in the message handler.
    ''' </summary>
    Private Sub But_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Delete.Click

        Dim rsRow As DataGridViewRow
        Dim strSQL As String = ""

        On Error GoTo But_Delete_Click_ERR

        rsRow = DGrid_Health.SelectedRows(0)

        ' The confirmation reads column 0 as the measurement date and column 2 as the weight, so
        ' the grid's column order must match.
        If MsgBox("測定日：" & rsRow.Cells(0).Value & "" & vbCr & " 体重 ：" & rsRow.Cells(2).Value & "" & vbCr & "を削除してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認") <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' Every history row of this person with that measurement date is removed.
        strSQL = "DELETE FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " AND 測定日 = #" & rsRow.Cells(0).Value & "#"

        g_AppDB.Execute(strSQL)

        ' The grid is reloaded before the inputs are cleared, so the deleted row disappears from
        ' the display.
        SearchDgridData()

        DataClear()

        Exit Sub

But_Delete_Click_ERR:
        MsgBox("削除中にエラーが発生しました。" & vbCr & "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "保存ｴﾗｰ")

    End Sub

    ''' <summary>
    ''' Errors are not trapped here and pass to the caller. For weight or body-fat targets, it
    ''' returns 0 when no start value exists. Otherwise it returns progress so far (start minus
    ''' current), or with bNokori the amount still to go (current minus target); bNokori is ignored
    ''' for the maintenance target.
    ''' </summary>
    Private Function GetSeiseki(ByVal iGetID As Integer, Optional ByVal bNokori As Boolean = False) As Double

        Dim rsA As ADODB.Recordset
        Dim strSQL As String = ""
        Dim dRtn As Double = 0
        Dim iCnt As Integer
        Dim iIjiCnt As Integer

        rsA = New ADODB.Recordset

        Select Case iGetID

            Case enuMokuhyou.Taijyuu, enuMokuhyou.Taishibou
                If g_Kaishichi <> 0 Then
                    If Not bNokori Then
                        If iGetID = enuMokuhyou.Taijyuu Then
                            ' Example: start 70 kg and current 66.5 kg give 3.5.
                            dRtn = g_Kaishichi - CDbl(Txt_Weight1.Text)
                        End If

                        If iGetID = enuMokuhyou.Taishibou Then

                            ' When no current body fat is entered, the most recent recorded
                            ' percentage since the period start is used instead.
                            If CDbl(Txt_BodyFatPer.Text) > 0 Then
                                dRtn = Math.Round(g_Kaishichi - CDbl(Txt_BodyFatPer.Text), 1)
                            Else
                                strSQL = "SELECT * FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " AND 測定日 >= #" & g_KikanDateS & "# AND 体脂肪率 > 0 ORDER BY 測定日"
                                rsA.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                                If Not rsA.EOF Then
                                    ' The query is ordered by measurement date, so the last record
                                    ' is the latest one.
                                    rsA.MoveLast()
                                    dRtn = Math.Round(g_Kaishichi - rsA.Fields("体脂肪率").Value, 1)
                                Else
                                    ' 999 is returned when the period has no body-fat record at
                                    ' all.
                                    dRtn = 999
                                End If

                                rsA.Close()
                            End If

                        End If
                    Else
                        If iGetID = enuMokuhyou.Taijyuu Then
                            ' Example: current 66.5 kg and target 60 kg give 6.5 remaining.
                            dRtn = CDbl(Txt_Weight1.Text) - g_MokuhyouTaijyuu
                        End If

                        If iGetID = enuMokuhyou.Taishibou Then

                            If CDbl(Txt_BodyFatPer.Text) > 0 Then
                                dRtn = Math.Round(CDbl(Txt_BodyFatPer.Text) - g_MokuhyouTaishibou, 1)
                            Else
                                strSQL = "SELECT * FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " AND 測定日 >= #" & g_KikanDateS & "# AND 体脂肪率 > 0 ORDER BY 測定日"
                                rsA.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                                If Not rsA.EOF Then
                                    rsA.MoveLast()
                                    dRtn = Math.Round(rsA.Fields("体脂肪率").Value - g_MokuhyouTaishibou, 1)
                                Else
                                    dRtn = 999
                                End If

                                rsA.Close()
                            End If

                        End If
                    End If
                End If
            ' For the maintenance target, the result is the percentage of records since the period
            ' start whose weight lies inside the band around g_IjiTaijyuu.
            Case enuMokuhyou.Ijiji
                strSQL = "SELECT COUNT(*) AS CNT FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " AND 測定日 >= #" & g_KikanDateS & "#"
                rsA.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                iCnt = CInt(rsA.Fields("CNT").Value)
                rsA.Close()

                ' The band is g_IjiTaijyuu ± g_IjiHanni percent, rounded to 1 place; 60 kg with 5
                ' gives bounds 63.0 and 57.0, and only weights strictly outside them are counted.
                strSQL = "SELECT COUNT(*) AS CNT FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " AND 測定日 >= #" & g_KikanDateS & "# AND (体重 > " & Math.Round(g_IjiTaijyuu * (1 + (g_IjiHanni / 100)), 1) & " OR 体重 < " & Math.Round(g_IjiTaijyuu * (1 - (g_IjiHanni / 100)), 1) & ")"
                rsA.Open(strSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                iIjiCnt = CInt(rsA.Fields("CNT").Value)
                rsA.Close()

                ' Example: 20 records with 2 outside the band give (18/20)×100 = 90.
                dRtn = Math.Round(((iCnt - iIjiCnt) / iCnt) * 100, 0)
        End Select

        rsA = Nothing

        GetSeiseki = dRtn

    End Function

End Class
End Namespace
