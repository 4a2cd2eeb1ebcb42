' Fills the health-history grid from 履歴テーブル through ADODB for the current Insdkey, filtered by
' month, by a rolling month or by a twelve-month span. In the same pass it fills the form-level
' arrays (weights, short dates, body fat, and the dx/dy plot coordinates) and the min/max axis
' values that other code on the form reads. Clicking a grid row copies its cells back into the
' input controls, using hidden columns 12–16 for date parts, the calculation method and the memo
' with line-break markers. Editing weight or body fat clears the judgment, and weight edits also
' recompute BMI. m_DGridClic is raised while a click or a sort runs, as a flag for other handlers.
Option Strict Off
Option Explicit On

Imports ADODB

Namespace HealthCare
Partial Public Class Frm_Main
    Inherits System.Windows.Forms.Form

#Region "グローバル変数"

    'データ抽出件数

    '体重調整

    '体脂肪率調整

    '体脂肪量調整

    '連続してDgridをクリックするのを防ぐ
#End Region

#Region "DataGridView設定"
    ''' <summary>
    ''' Builds strWhere from the arguments, runs a COUNT query to size the arrays, then reads the
    ''' rows in date order. Example: with bYear True and iMonth 3, rows from months 4–12 of iYear-1
    ''' plus months 1–3 of iYear are shown; iMonth 12 shows all of iYear.
    ''' </summary>
    Private Sub SetDgridData(Optional ByVal iYear As Integer = 0, Optional ByVal iMonth As Integer = 0, Optional ByVal bYear As Boolean = False, Optional ByVal b31Day As Boolean = False)
        Dim sData() As String         'Dgrid設定用
        Dim strSQL As String          'SQL文
        Dim rs As Recordset           'データセット
        Dim sWork As String = ""      '作業用
        Dim strWork As String         'メモ文字列作業用
        Dim strWhere As String        '抽出条件
        Dim i As Integer              '処理行数カウント用
        Dim sMargin As Single         '目盛りの余白

        rs = New Recordset

        strWhere = ""

        '年月指定の場合
        If bYear = False Then
            '指定月の最終日を指定
            If b31Day = False Then
                ' A zero year or month adds no condition, so both zero selects every row for the
                ' Insdkey.
                If iYear > 0 Then strWhere = " AND 年 = " & CStr(iYear)          '年
                If iMonth > 0 Then strWhere = strWhere & " AND 月 = " & CStr(iMonth)        '月
            Else
                '1ヶ月前の月日を求める
                With DateAdd(DateInterval.Month, -1, Today)
                    ' Covers the span from the same day one month ago through today. Each half
                    ' carries its own year, so the window also works across a year change. DateAdd
                    ' clamps day 31 to the last day of a shorter previous month.
                    strWhere = " AND ((年 = " & .Year & " AND 月 = " & .Month & " AND 日 >= " & .Day & ")" & _
                                " OR (年 = " & Today.Year & " AND 月 = " & Today.Month & " AND 日 <= " & Today.Day & "))"
                End With
            End If
        Else
            '年指定の場合
            If (iMonth = 12) Then
                '一年分全て表示
                strWhere = " AND 年 = " & CStr(iYear)
            Else
                '月を条件に指定
                '2～12月が指定された場合は、前年の翌月から当年の指定月まで表示
                strWhere = " AND ((年 = " & CStr(iYear - 1) & " AND 月 >= " & CStr(iMonth + 1) & ")" & _
                           " OR (年 = " & CStr(iYear) & " AND 月 <= " & CStr(iMonth) & "))"
            End If
        End If

        '履歴データ取得作成
        strSQL = "SELECT COUNT(*) AS CNT FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & strWhere
        '履歴データ抽出
        rs.Open(strSQL, g_AppDB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
        '抽出件数
        m_Cnt = CInt(rs.Fields("CNT").Value) - 1
        ' m_Cnt is the row count minus one, so it is the highest array index. With no rows it
        ' becomes -1, and the empty branch below resets it to 0.
        rs.Close()

        ' Ordering by 測定日 puts the earliest row at index 0 and the latest at m_Cnt, which is what
        ' sTitle relies on.
        strSQL = "SELECT * FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & strWhere & " ORDER BY 測定日"
        '履歴データ抽出
        rs.Open(strSQL, g_AppDB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
        'データグリッドビューの内容をクリア
        DGrid_Health.Rows.Clear()
        'Dgridに設定するデータを設定する配列を生成
        ReDim sData(16)

        'データの読み込み
        If Not rs.EOF Then

            '手動で体重項目に値が入力された件数を取得
            iWeightRowCnt = m_Cnt
            ' Max starts at 0 and min at 9999, so the first real value replaces both.
            dWeightMax = 0 : dWeightMin = 9999
            dBodyFatPerMax = 0 : dBodyFatPerMin = 9999
            dBodyFatWeightMax = 0 : dBodyFatWeightMin = 9999
            ' ReDim takes an upper bound, so each array gets m_Cnt+1 slots, one per row.
            ReDim Weight(iWeightRowCnt)
            ReDim strDate(iWeightRowCnt)
            ReDim BodyFatPer(iWeightRowCnt)
            ReDim BodyFatWeight(iWeightRowCnt)
            ReDim dx(iWeightRowCnt)
            ReDim dy(iWeightRowCnt)


            ' Tells other code that the arrays and axis values below hold fresh data.
            g_GetData = True

            '先頭行へ移動
            rs.MoveFirst()

            ' i starts at 0 because an Integer local defaults to zero.
            While Not rs.EOF

                'データグリッドビューへ表示するデータを生成


                sData(0) = CEmpty(rs.Fields("測定日").Value)            '測定日
                sData(2) = CEmpty(rs.Fields("体重").Value)              '体重
                sData(1) = CEmpty(rs.Fields("年齢").Value)              '年齢
                sData(3) = CEmpty(rs.Fields("BMI").Value)               'BMI

                ' A null or zero body fat shows as an empty cell rather than 0. Fat mass and
                ' target weight below follow the same rule.
                If IsDBNull(rs.Fields("体脂肪率").Value) OrElse rs.Fields("体脂肪率").Value = 0 Then
                    sData(4) = Nothing                                    '体脂肪率
                Else
                    sData(4) = CStr(CEmpty(rs.Fields("体脂肪率").Value))  '体脂肪率
                End If

                If rs.Fields("体脂肪量").Value = 0 Then
                    sData(5) = Nothing                                    '体脂肪量
                Else
                    sData(5) = CStr(CEmpty(rs.Fields("体脂肪量").Value))  '体脂肪量
                End If

                sData(6) = CStr(CEmpty(rs.Fields("判定").Value))
                sData(7) = CStr(CEmpty(rs.Fields("肥満度").Value))
                sData(8) = CStr(CEmpty(rs.Fields("身長").Value))       '身長

                sData(9) = CStr(CEmpty(rs.Fields("標準体重").Value))   '標準体重

                If rs.Fields("目標体重").Value = 0 Then
                    sData(10) = Nothing
                Else
                    sData(10) = CStr(CEmpty(rs.Fields("目標体重").Value))  '目標体重
                End If

                '改行コードはデータ内に登録するために絞り込む
                sWork = CStr(CEmpty(rs.Fields("メモ").Value))
                ' CRLF is replaced first so it becomes one marker instead of two, and lone CR or
                ' LF are caught afterwards.
                strWork = Replace(sWork, vbCrLf, "[\改行\]")
                strWork = Replace(strWork, vbCr, "[\改行\]")
                strWork = Replace(strWork, vbLf, "[\改行\]")

                ' Column 11 shows the memo with breaks removed. Column 16 keeps the markers so the
                ' click handler can turn them back into vbCrLf.
                sData(11) = Replace(strWork, "[\改行\]", "")  '空白

                sData(12) = CStr(CEmpty(rs.Fields("年").Value))       '年
                sData(13) = CStr(CEmpty(rs.Fields("月").Value))       '月
                sData(14) = CStr(CEmpty(rs.Fields("日").Value))       '日
                sData(15) = CStr(CEmpty(rs.Fields("標準体重計算方法").Value))    '標準体重計算方法

                sData(16) = strWork

                ' Adds 17 values, filling columns 0–16.
                DGrid_Health.Rows.Add(sData)                          '設定

                'データグリッドビューに編集した体重を表示
                dWeightTemp = CDbl(CEmpty(rs.Fields("体重").Value))
                ' strDate keeps characters 6–10 of 測定日, for example "MM/dd" from a "yyyy/MM/dd"
                ' string, for the graph's axis labels.
                Weight(i) = dWeightTemp

                '2008/02/19追加　測定日のグラフ表示用
                strDate(i) = Mid(CEmpty(rs.Fields("測定日").Value), 6, 5)

                If dWeightMax < dWeightTemp Then dWeightMax = dWeightTemp
                If dWeightMin > dWeightTemp Then dWeightMin = dWeightTemp

                ' Builds "first～last". With a single row both checks hit at i = 0, giving "d～d".
                If i = 0 Then sTitle = CEmpty(rs.Fields("測定日").Value)
                If i = iWeightRowCnt Then sTitle = sTitle & "～" & CEmpty(rs.Fields("測定日").Value)

                '体脂肪率が未登録か体脂肪率が０に設定されている場合はスキップ
                If IsDBNull(rs.Fields("体脂肪率").Value) OrElse rs.Fields("体脂肪率").Value = 0 Then
                    ' A zero here also makes dy zero below, and the value is left out of the
                    ' min/max.
                    BodyFatPer(i) = 0
                Else
                    '体脂肪率をデータグリッドビューに表示
                    dBodyFatPerTemp = CDbl(rs.Fields("体脂肪率").Value)
                    BodyFatPer(i) = dBodyFatPerTemp

                    If dBodyFatPerMax < dBodyFatPerTemp Then dBodyFatPerMax = dBodyFatPerTemp
                    If dBodyFatPerMin > dBodyFatPerTemp Then dBodyFatPerMin = dBodyFatPerTemp
                End If

                If rs.Fields("体脂肪量").Value = Nothing Or rs.Fields("体脂肪量").Value = 0 Then
                    BodyFatWeight(i) = 0
                Else
                    '体脂肪量を設定、設定時に切り捨て（表示時に切り捨て算出は行っているが、
                    'データグリッドビューのチェック時にＮＧとなるため）
                    dBodyFatWeightTemp = CDbl(rs.Fields("体脂肪量").Value)
                    BodyFatWeight(i) = dBodyFatWeightTemp

                    If dBodyFatWeightMax < dBodyFatWeightTemp Then dBodyFatWeightMax = dBodyFatWeightTemp
                    If dBodyFatWeightMin > dBodyFatWeightTemp Then dBodyFatWeightMin = dBodyFatWeightTemp
                End If

                'BMIからY座標を算出（基本40画素ごとに5上げる）
                'デフォルトで男性法を採用している
                Select Case CDbl(CEmpty(rs.Fields("BMI").Value))
                    ' Maps BMI piecewise onto a 0–40 scale: below 18.5 → 0–10, 18.5–25 → 10–20,
                    ' 25–30 → 20–30, 30–40 unchanged, and above 40 capped at 40. The pieces meet
                    ' at their edges. Example: BMI 22 gives 3.5 × 40/26 + 10 ≈ 15.4.
                    Case Is < 18.5
                        dx(i) = CDbl(CEmpty(rs.Fields("BMI").Value)) * 20 / 37
                    Case Is < 25
                        dx(i) = (CDbl(CEmpty(rs.Fields("BMI").Value)) - 18.5) * (40 / 26) + 10
                    Case Is < 30
                        dx(i) = (CDbl(CEmpty(rs.Fields("BMI").Value)) - 25) * 2 + 20
                    Case Is > 40
                        dx(i) = 40
                    Case Else
                        dx(i) = CDbl(CEmpty(rs.Fields("BMI").Value))
                End Select

                '体脂肪率からY座標を算出（１０おきに５）
                '標準体重ﾀｯﾌﾟの値を基準にした数値判断
                If BodyFatPer(i) Then
                    ' The nonzero test above treats any body fat other than 0 as True. For 男,
                    ' values below 20 stay as they are, 20–25 map to 20–30, 25–40 map to 30–40,
                    ' and anything above 40 becomes 40. Example: 22 gives 24.
                    If Lbl_Sex.Text = "男" Then
                        Select Case BodyFatPer(i)
                            Case Is < 20 : dy(i) = BodyFatPer(i)
                            Case Is < 25 : dy(i) = (BodyFatPer(i) - 20) * 2 + 20
                            Case Is > 40 : dy(i) = 40
                            Case Else : dy(i) = (BodyFatPer(i) - 25) * (20 / 30) + 30
                        End Select
                    Else
                        ' For other sexes, values below 20 are halved (0–10), 20–30 map to 10–30,
                        ' 30–35 map to 20–30, 35–40 map to 30–40, and above 40 becomes 40.
                        ' Example: 32 gives (32−35) × 2 + 30 = 24.
                        Select Case BodyFatPer(i)
                            Case Is < 20 : dy(i) = BodyFatPer(i) * 0.5
                            Case Is < 30 : dy(i) = (BodyFatPer(i) - 20) * 2 + 10
                            Case Is > 40 : dy(i) = 40
                            Case Is > 35 : dy(i) = (BodyFatPer(i) - 30) * 2 + 20
                            Case Else : dy(i) = (BodyFatPer(i) - 35) * 2 + 30
                        End Select
                    End If
                Else
                    dy(i) = 0
                End If

                i = i + 1
                rs.MoveNext()
            End While
            '体重
            If CDbl(Lbl_StandardWeight.Text) > dWeightMax Then
                ' The weight axis always includes the standard weight as well as the observed
                ' range, rounded and padded by 1 kg.
                sWeightMax = System.Math.Round(CDbl(Lbl_StandardWeight.Text), 0) + 1
            Else
                sWeightMax = System.Math.Round(dWeightMax, 0) + 1
            End If
            If CDbl(Lbl_StandardWeight.Text) < dWeightMin Then
                sWeightMin = System.Math.Round(CDbl(Lbl_StandardWeight.Text), 0) - 1
            Else
                sWeightMin = System.Math.Round(dWeightMin, 0) - 1
            End If

            'サイズ調整
            sMargin = Math.Round((sWeightMax - sWeightMin) * 0.2, 0) + 1
            ' Padding is 20% of the span, rounded, plus 1. Example: max 71 and min 65 give
            ' Round(1.2) + 1 = 2, so the axis runs 63–73. Math.Round rounds halves to even.
            sWeightMax = sWeightMax + sMargin
            sWeightMin = sWeightMin - sMargin

            '体脂肪率
            sMargin = Math.Round((dBodyFatPerMax - dBodyFatPerMin) * 0.2, 0) + 1
            sBodyFatPerMax = System.Math.Round(dBodyFatPerMax, 0) + sMargin
            sBodyFatPerMin = System.Math.Round(dBodyFatPerMin, 0) - sMargin

            '体脂肪量
            sMargin = Math.Round((dBodyFatWeightMax - dBodyFatWeightMin) * 0.2, 0) + 1
            sBodyFatWeightMax = System.Math.Round(dBodyFatWeightMax, 0) + sMargin
            ' The fat-mass axis always starts at zero, so only its top is padded.
            sBodyFatWeightMin = 0
        Else
            '読み込み結果（True:あり False:なし）
            m_Cnt = 0
            ' The arrays and axis values from the previous call are left as they were, so
            ' g_GetData is what marks them as stale.
            g_GetData = False
        End If

        rs.Close()
        rs = Nothing

        'カラムの長さ調整
        DGrid_ResizeColumn(DGrid_Health, 11, 100)

        'Dgrid初期選択状態の解除
        DGrid_Health.ClearSelection()

    End Sub
#End Region

    Private Sub Txt_Weight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt_Weight1.TextChanged
        ' Clears the values derived from the old weight. BMI is weight divided by height in metres
        ' squared, with Txt_Stand in cm. Example: 60 / 1.6² ≈ 23.4.
        Lbl_BMI.Text = ""
        Lbl_Hantei.Text = ""
        Lbl_Himando.Text = ""

        '肥満度のイメージ画像を判定中画像に変更
        Call Hantei_ImageChange(0)

        '標準体重再計算
        Call SetStandardWeight(g_Keisan)

        'BMI計算（体重を変更したときのみ）
        If IsNumeric(Txt_Weight1.Text) And Txt_Weight1.Text <> "" And Txt_Stand.Value <> 0 Then
            'BMI算出
            Lbl_BMI.Text = Math.Round((Txt_Weight1.Text / (Txt_Stand.Value / 100) ^ 2), 1)
        End If

    End Sub


    ''' <summary>
    ''' A new body-fat value makes the shown judgment stale, so it is cleared until recomputed.
    ''' </summary>
    Private Sub Txt_BodyFatPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt_BodyFatPer1.TextChanged
        Lbl_Hantei.Text = ""
        '肥満度のイメージ画像を判定中画像に変更
        Call Hantei_ImageChange(0)
    End Sub


    '２００７／５／２追加
    Private Sub DGrid_Health_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGrid_Health.MouseClick
        ' Any error, such as no selected row, jumps to the end and skips the remaining copies.
        On Error GoTo lblError
        Dim oRow As DataGridViewRow

        'データグリッドビューのカーソル移動中にクリックイベントにて再読み込みが行われる
        '対策
        m_DGridClic = True

        '選択された行と列を取得して該当行のデータをテキストにセット
        oRow = DGrid_Health.SelectedRows(0)

        DtePic_Date.Value = oRow.Cells(0).Value
        Txt_Stand.Value = oRow.Cells(8).Value
        If oRow.Cells(2).Value <> "" Then
            ' Adding the cell string to zero converts it to a number under Option Strict Off.
            Txt_Weight.Value = 0
            Txt_Weight.Value = Txt_Weight.Value + oRow.Cells(2).Value
        Else
            Txt_Weight.Value = 0
        End If
        Lbl_BMI.Text = oRow.Cells(3).Value

        If oRow.Cells(4).Value <> "" Then
            Txt_BodyFatPer.Value = 0
            Txt_BodyFatPer.Value = Txt_BodyFatPer.Value + oRow.Cells(4).Value
        Else
            Txt_BodyFatPer.Value = 0
        End If
        Lbl_Taishibouryou.Text = oRow.Cells(5).Value    '体脂肪量
        ' Columns 6 and 7 are written after SetHantei runs, so the stored judgment and obesity
        ' values override anything it writes there.
        Call SetHantei()
        Lbl_Hantei.Text = oRow.Cells(6).Value           '判定
        Lbl_Himando.Text = oRow.Cells(7).Value          '肥満度
        '改行処理
        Txt_Memo.Text = Replace(oRow.Cells(16).Value, "[\改行\]", vbCrLf)
        ' Column 15 holds the stored calculation-method index, which is used directly as the combo
        ' position.
        Cmb_StandardWeight.SelectedIndex = oRow.Cells(15).Value     '標準体重計算選択対象
        Lbl_StandardWeight.Text = oRow.Cells(9).Value               '標準体重（再計算）表示

        m_DGridClic = False

lblError:

    End Sub

    ''' <summary>
    ''' Weight, BMI and body-fat cells hold strings, so they are compared with Val. This way 9.8
    ''' sorts before 10.5, and a blank cell counts as 0. Other columns keep the default comparison.
    ''' </summary>
    Private Sub DGrid_Health_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles DGrid_Health.SortCompare
        On Error GoTo lblError

        '並べ替えの制御
        '2005/1/24

        'データグリッドビューのカーソル移動中にクリックイベントにて再読み込みが行われる
        '対策
        m_DGridClic = True

        If e.Column.Index = 2 Or e.Column.Index = 3 Or e.Column.Index = 4 Then
            '体重・BMI・体脂肪率
            e.SortResult = Math.Sign(Val(e.CellValue1) - Val(e.CellValue2))
            e.Handled = True
        End If

' Errors also land here, so the flag is cleared whether or not the comparison succeeded.
lblError:
        '再読み込みを許可
        m_DGridClic = False
    End Sub

End Class
End Namespace
