' Turns the rows in DGrid_Health into health charts, and handles the buttons and inputs that sit
' around those charts. SetGraphStart can first refill class-level arrays (Weight, BodyFatPer,
' strDate, dx, dy), the title and the axis ranges from the grid, and then draws two picture boxes.
' Each box gets its own chart-kind number, colours and overlay flag, and the drawing is done by
' Mdl_Graph. The other handlers copy numeric inputs into text boxes, write the grid to a CSV file,
' and open other forms modally while this form is hidden. After the target-setting form closes,
' the targets and standard weight are applied again and the achievement value may be reset in the
' database.
Option Explicit On
Imports System.Windows.Forms

Namespace HealthCare
Partial Public Class Frm_Main
    Inherits System.Windows.Forms.Form

#Region "変数宣言"
    'データグリッド行数
#End Region

#Region "プロパティ"
    '体重
    '体脂肪率
    '体脂肪量
    '体重グラフ
    '体脂肪率グラフ
    '体脂肪量グラフ
    '判定グラフ
    '日付
    '体重グラフタイトル
    '体重グラフ行数
#End Region

#Region "グラフ描画"
    'データグリッドビューに書き込み 
    Public Sub SetGraphStart(ByVal Pic1 As PictureBox, ByVal Pic2 As PictureBox, ByVal g1_Set As Integer, ByVal g1_BCr0 As Color, ByVal g1_BCr1 As Color, ByVal g2_Set As Integer, ByVal g2_BCr0 As Color, ByVal g2_BCr1 As Color, ByVal Weight_P As Integer, ByVal Weight_PW As Integer, ByVal Weight_PCr As Color, ByVal Weight_M As Integer, ByVal Weight_MW As Integer, ByVal Weight_MCr As Color, ByVal BodyFatPer_P As Integer, ByVal BodyFatPer_PW As Integer, ByVal BodyFatPer_PCr As Color, ByVal BodyFatPer_M As Integer, ByVal BodyFatPer_MW As Integer, ByVal BodyFatPer_MCr As Color, ByVal Hantei_M As Integer, ByVal Hantei_MW As Integer, ByVal Hantei_MCr As Color, ByVal g1_BFW As Boolean, ByVal g2_BFW As Boolean, Optional ByVal bDBLoad As Boolean = True)
        ' Any runtime error, such as CDbl on a non-numeric cell, jumps to ERR_PROC, which shows a
        ' message and leaves. The arrays may then be only partly refilled.
        On Error GoTo ERR_PROC
        Dim i As Long
        Dim dgrv As DataGridViewRow
        ' dyMax is set from the sex label before the record-count check, so it is updated even
        ' when nothing is drawn: 35 for "男", 50 otherwise.
        If Lbl_Sex.Text = "男" Then
            dyMax = 35
        Else
            dyMax = 50
        End If
        ' With no records the method returns before any picture box is refreshed, so the previous
        ' drawing stays.
        If m_Cnt <= 0 Then Exit Sub
        ' If bDBLoad is True (the default), the grid is not read at all, and drawing uses whatever
        ' arrays and ranges the fields already hold.
        If bDBLoad = False Then
            With DGrid_Health
                'データがあれば
                If (.Rows.Count - 1) > 0 Then
                    '降順に備えるため数値を抽出
                    For i = 0 To iWeightRowCnt

                        ' The loop runs from 0 to iWeightRowCnt inclusive, so iWeightRowCnt must
                        ' be the index of the last data row and must not exceed the array bounds.
                        dgrv = .Rows(CInt(i))

                        dWeightTemp = CDbl(dgrv.Cells(2).Value)
                        Weight(i) = dWeightTemp
                        'グラフの横軸:日付（短い年月日）
                        strDate(i) = Mid(dgrv.Cells(0).Value, 6, 5)
                        '最大値・最小値取得
                        If dWeightMax < dWeightTemp Then dWeightMax = dWeightTemp
                        ' Min and max are compared against the values these fields already hold;
                        ' this method does not reset them first.
                        If dWeightMin > dWeightTemp Then dWeightMin = dWeightTemp
                        If i = 0 Then
                            ' The title becomes the first row's date, and the last row appends "～"
                            ' plus its date, giving a range such as "first～last".
                            sTitle = dgrv.Cells(0).Value
                        End If
                        If i = iWeightRowCnt Then
                            sTitle = sTitle & "～" & dgrv.Cells(0).Value
                        End If
                        '体脂肪率
                        If dgrv.Cells(4).Value = Nothing Or dgrv.Cells(4).Value = "" Then
                            ' An empty body-fat cell is stored as 0 and left out of the body-fat
                            ' min/max, so blank rows do not pull the percent axis down.
                            BodyFatPer(i) = 0
                        Else
                            dBodyFatPerTemp = CDbl(dgrv.Cells(4).Value)
                            BodyFatPer(i) = dBodyFatPerTemp
                            If dBodyFatPerMax < dBodyFatPerTemp Then dBodyFatPerMax = dBodyFatPerTemp
                            If dBodyFatPerMin > dBodyFatPerTemp Then dBodyFatPerMin = dBodyFatPerTemp
                        End If
                        '判定グラフ:X軸
                        If CDbl(dgrv.Cells(3).Value) < 18.5 Then
                            '（伸る）
                            dx(i) = CDbl(dgrv.Cells(3).Value) / 18.5! * 10.0#
                        Else
                            ' BMI is mapped onto a 0–40 X scale with 10 units per band: below 18.5
                            ' maps to 0–10, 18.5–25 to 10–20, 25–30 to 20–30, 30–40 keeps its raw
                            ' value, and above 40 is clamped to 40. For example, BMI 22 gives
                            ' (22−18.5)/6.5×10+10 ≈ 15.4.
                            If CDbl(dgrv.Cells(3).Value) < 25 Then
                                '（普通）
                                dx(i) = (CDbl(dgrv.Cells(3).Value) - 18.5!) / (25.0# - 18.5!) * 10.0# + 10.0#
                            Else
                                If CDbl(dgrv.Cells(3).Value) < 30 Then
                                    '（やや太）
                                    dx(i) = (CDbl(dgrv.Cells(3).Value) - 25.0#) / (30.0# - 25.0#) * 10.0# + 20.0#
                                Else
                                    If CDbl(dgrv.Cells(3).Value) > 40 Then
                                        '（激太）
                                        dx(i) = 40
                                    Else
                                        '（太り）
                                        dx(i) = CDbl(dgrv.Cells(3).Value)
                                    End If
                                End If
                            End If
                        End If
                        '判定グラフ:Y軸
                        If BodyFatPer(i) <> 0 Then
                            ' For "男", body fat maps onto the same 0–40 Y scale. Below 20 it keeps
                            ' its raw value, 20–25 maps to 20–30, 25–40 maps to 30–40, and above
                            ' 40 is clamped to 40. For example, 22% gives (2/5)×10+20 = 24.
                            If Lbl_Sex.Text = "男" Then
                                If BodyFatPer(i) < 20 Then
                                    dy(i) = BodyFatPer(i)
                                Else
                                    If BodyFatPer(i) < 25 Then
                                        dy(i) = (BodyFatPer(i) - 20.0#) / (25.0# - 20.0#) * 10.0# + 20.0#
                                    Else
                                        If BodyFatPer(i) > 40 Then
                                            dy(i) = 40
                                        Else
                                            dy(i) = (BodyFatPer(i) - 25.0#) / (40.0# - 25.0#) * 10.0# + 30.0#
                                        End If
                                    End If
                                End If
                            Else
                                ' For other sexes the bands are 0–20 halved to 0–10, 20–30 to
                                ' 10–20, 30–35 to 20–30, 35–40 to 30–40, and above 40 clamped to
                                ' 40. For example, 32% gives (2/5)×10+20 = 24.
                                If BodyFatPer(i) < 20 Then
                                    dy(i) = BodyFatPer(i) / 2
                                Else
                                    If BodyFatPer(i) < 30 Then
                                        dy(i) = (BodyFatPer(i) - 20.0#) / (30.0# - 20.0#) * 10.0# + 10.0#
                                    Else
                                        If BodyFatPer(i) < 35 Then
                                            dy(i) = (BodyFatPer(i) - 30.0#) / (35.0# - 30.0#) * 10.0# + 20.0#
                                        Else
                                            If BodyFatPer(i) > 40 Then
                                                dy(i) = 40
                                            Else
                                                dy(i) = (BodyFatPer(i) - 35.0#) / (40.0# - 35.0#) * 10.0# + 30.0#
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' A row with no body fat is given Y = 0, so its point still exists in
                            ' dy and sits on the bottom edge.
                            dy(i) = 0
                        End If
                    Next
                    ' The label text is converted implicitly for the comparison. The standard
                    ' weight widens the range when it lies outside the data, so its reference line
                    ' stays on the chart.
                    If Lbl_StandardWeight.Text > dWeightMax Then
                        sWeightMax = Math.Round(CDbl(Lbl_StandardWeight.Text), 0) + 1
                    Else
                        sWeightMax = Math.Round(dWeightMax, 0) + 1
                    End If
                    If Lbl_StandardWeight.Text < dWeightMin Then
                        sWeightMin = Math.Round(CDbl(Lbl_StandardWeight.Text), 0) - 1
                    Else
                        sWeightMin = Math.Round(dWeightMin, 0) - 1
                    End If
                    ' A margin of 20% of the span plus 1 is added on both sides. For example,
                    ' weights 60.2–63.7 with standard 62 give 65 and 59, then margin Round(1.2)+1
                    ' = 2, so the axis runs 57–67.
                    Dim sMargin As Single = Math.Round((sWeightMax - sWeightMin) * 0.2, 0) + 1
                    sWeightMax += sMargin
                    sWeightMin -= sMargin
                    ' Body fat gets the same padding from its raw min/max. For example, 20.4–24.9
                    ' gives margin Round(0.9)+1 = 2, so the axis runs 18–27. Math.Round uses
                    ' banker's rounding here.
                    sMargin = Math.Round((dBodyFatPerMax - dBodyFatPerMin) * 0.2, 0) + 1
                    sBodyFatPerMax = Math.Round(dBodyFatPerMax, 0) + sMargin
                    sBodyFatPerMin = Math.Round(dBodyFatPerMin, 0) - sMargin
                Else
                    Exit Sub
                End If
            End With
        End If

        Dim i_n As Integer = 1, objPicBox As PictureBox = Pic1, iG_Set As Integer = 1, bG_FW As Boolean = False
        Dim G_BCr0 As Color = Color.White, G_BCr1 As Color = Color.White, sWMin As Single

        With Me
            ' There are two passes, one per picture box; each pass takes its own chart kind,
            ' colours and overlay flag from the matching g1_/g2_ arguments.
            For i_n = 1 To 2
                '--------------------------------------------
                'パラメータの設定
                '--------------------------------------------
                '座標ボックスの設定
                Select Case i_n
                    Case 1
                        objPicBox = Pic1
                        iG_Set = g1_Set
                        G_BCr0 = g1_BCr0
                        G_BCr1 = g1_BCr1
                        bG_FW = g1_BFW
                    Case 2
                        objPicBox = Pic2
                        iG_Set = g2_Set
                        G_BCr0 = g2_BCr0
                        G_BCr1 = g2_BCr1
                        bG_FW = g2_BFW
                End Select
                ' The box is repainted before new series are drawn on it.
                objPicBox.Refresh()
                ' The chart kinds are: 1 weight (optionally with body-fat weight), 2 body-fat
                ' percent, 3 body-fat percent with weight over it, 4 judgement scatter, 5 body-fat
                ' weight, and 6 body-fat percent with body-fat weight. Any other number draws
                ' nothing.
                Select Case iG_Set
                    Case 1
                        ' With the overlay flag set, the weight axis starts at 0 so the much
                        ' smaller body-fat weight series fits on the same scale.
                        If bG_FW = True Then
                            sWMin = 0.0!
                        Else
                            sWMin = sWeightMin
                        End If
                        ' In each box the first SetGraph call passes True as the last argument and
                        ' later overlay calls pass False. Only the weight series passes the "標準体重"
                        ' label with the standard weight value.
                        Mdl_Graph.SetGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sWeightMax, sWMin, dWeightMax, dWeightMin, "###.0", "体重(kg)", "日付", sTitle & " のグラフ", Weight, strDate, Weight_P, Weight_PW, Weight_PCr, Weight_M, Weight_MW, Weight_MCr, False, Lbl_StandardWeight.Text, "標準体重", True)
                        If bG_FW = True Then
                            Mdl_Graph.SetGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sWeightMax, sWMin, dBodyFatWeightMax, dBodyFatWeightMin, "###.0", "体重(kg)", "日付", sTitle & " のグラフ", BodyFatWeight, strDate, Weight_P, Weight_PW, Weight_PCr, Weight_M, Weight_MW, Weight_MCr, False, Lbl_StandardWeight.Text, "", False)
                        End If
                    Case 2
                        Mdl_Graph.SetGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sBodyFatPerMax, sBodyFatPerMin, dBodyFatPerMax, dBodyFatPerMin, "###", "体脂肪率(%)", "日付", sTitle & " の体脂肪率グラフ", BodyFatPer, strDate, BodyFatPer_P, BodyFatPer_PW, BodyFatPer_PCr, BodyFatPer_M, BodyFatPer_MW, BodyFatPer_MCr, False, 0, "", True)
                    Case 3
                        If bG_FW = True Then
                            sWMin = 0.0!
                        Else
                            sWMin = sWeightMin
                        End If
                        ' Body-fat percent is drawn first, with True in the argument the other
                        ' calls set to False; weight is then laid over it on the weight range.
                        Mdl_Graph.SetGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sBodyFatPerMax, sBodyFatPerMin, dBodyFatPerMax, dBodyFatPerMin, "###", "体脂肪率(%)", "日付", sTitle & " のグラフ", BodyFatPer, strDate, BodyFatPer_P, BodyFatPer_PW, BodyFatPer_PCr, BodyFatPer_M, BodyFatPer_MW, BodyFatPer_MCr, True, 0, "", True)
                        Mdl_Graph.SetGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sWeightMax, sWMin, dWeightMax, dWeightMin, "###.0", "体重(kg)", "日付", sTitle & " のグラフ", Weight, strDate, Weight_P, Weight_PW, Weight_PCr, Weight_M, Weight_MW, Weight_MCr, False, Lbl_StandardWeight.Text, "標準体重", False)
                        If bG_FW = True Then
                            Mdl_Graph.SetGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sWeightMax, sWMin, dBodyFatWeightMax, dBodyFatWeightMin, "###.0", "体重(kg)", "日付", sTitle & " のグラフ", BodyFatWeight, strDate, Weight_P, Weight_PW, Weight_PCr, Weight_M, Weight_MW, Weight_MCr, False, Lbl_StandardWeight.Text, "", False)
                        End If
                    Case 4
                        ' The judgement chart plots the dx/dy pairs, both already mapped onto the
                        ' 0–40 scale above.
                        Mdl_Graph.SetHanteiGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sTitle & " の判定", dx, dy, Hantei_M, Hantei_MW, Hantei_MCr)
                    Case 5
                        Mdl_Graph.SetGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sBodyFatWeightMax, sBodyFatWeightMin, dBodyFatWeightMax, dBodyFatWeightMin, "###", "体脂肪量(kg)", "日付", sTitle & " のグラフ", BodyFatWeight, strDate, Weight_P, Weight_PW, Weight_PCr, Weight_M, Weight_MW, Weight_MCr, False, 0, "", True)
                    Case 6
                        Mdl_Graph.SetGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sBodyFatPerMax, sBodyFatPerMin, dBodyFatPerMax, dBodyFatPerMin, "###", "体脂肪率(%)", "日付", sTitle & " のグラフ", BodyFatPer, strDate, BodyFatPer_P, BodyFatPer_PW, BodyFatPer_PCr, BodyFatPer_M, BodyFatPer_MW, BodyFatPer_MCr, True, 0, "", True)
                        Mdl_Graph.SetGraph(objPicBox, iWeightRowCnt, 2, G_BCr0, G_BCr1, sBodyFatWeightMax, sBodyFatWeightMin, dBodyFatWeightMax, dBodyFatWeightMin, "###", "体脂肪量(kg)", "日付", sTitle & " のグラフ", BodyFatWeight, strDate, Weight_P, Weight_PW, Weight_PCr, Weight_M, Weight_MW, Weight_MCr, False, 0, "", False)
                End Select
            Next
        End With
        ' Leaving here keeps the successful path from running into the error message.
        Exit Sub
ERR_PROC:
        MsgBox("グラフ作成中にエラーが発生しました。" & vbCr & _
                "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "ｴﾗｰ")
        Exit Sub
    End Sub
#End Region

    Private Sub Txt_Weight_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Txt_Weight.ValueChanged
        ' Zero or a negative value clears the mirror text box instead of showing 0.
        If Txt_Weight.Value > 0 Then
            Txt_Weight1.Text = CStr(Txt_Weight.Value)
        Else
            Txt_Weight1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Copies the body-fat value into its text box in the same way, leaving it blank when the value
    ''' is not positive.
    ''' </summary>
    Private Sub Txt_BodyFatPer_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Txt_BodyFatPer.ValueChanged
        If Txt_BodyFatPer.Value > 0 Then
            Txt_BodyFatPer1.Text = CStr(Txt_BodyFatPer.Value)
        Else
            Txt_BodyFatPer1.Text = ""
        End If
    End Sub

#Region "体重設定画面"
    '体重設定画面表示
    Private Sub But_Mail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Mail.Click
        ' This form is hidden while the modal form is open. Disposing the default instance
        ' afterwards means the next access to Frm_Mail creates a fresh form.
        Me.Visible = False
        Frm_Mail.ShowDialog(Me)
        Frm_Mail.Dispose()
        Me.Visible = True
    End Sub
#End Region

#Region "ファイル出力イベント"
    'ｆテーブルのデータをＣＳＶで出力
    Private Sub But_Output_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Output.Click
        ' Errors go to ERR_PROC2, which closes the file, reports the error, and resumes at
        ' ERR_PROC to restore the cursor.
        On Error GoTo ERR_PROC2
        'DataGridViewにデータがあるか？
        If (DGrid_Health.Rows.Count - 1) <= 0 Then
            MsgBox("出力する情報がありません。", MsgBoxStyle.Information, "情報")
            Exit Sub
        End If
        Dim iFNo As Short
        'ファイル出力
        Dim iRow As Integer, Strdgrv As String
        Dim dgrv As DataGridViewRow
        ' The suggested file name is placed in the application folder; the user can change it in
        ' the save dialog.
        Dim sFileName As String = My.Application.Info.DirectoryPath & "\体重管理.csv"
        With SaveFileDialog
            .DefaultExt = "csv"
            .Filter = "CSV(*.csv)|*.csv"
            .FileName = sFileName
            .Title = "出力ﾌｧｲﾙ名の設定"
            If .ShowDialog() = DialogResult.OK Then
                sFileName = .FileName
            Else
                sFileName = ("")
            End If
        End With
        ' Cancelling the dialog empties the name, so nothing is written.
        If sFileName = "" Then Exit Sub
        ''親フォルダが無ければ作成する
        If PrePathCheck(sFileName) < 0 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        iFNo = CShort(FreeFile())
        ' Output mode creates the file or overwrites an existing one.
        FileOpen(iFNo, sFileName, OpenMode.Output, OpenAccess.Write, OpenShare.Default)
        With DGrid_Health
            ' Profile lines, a blank line and the column header are written once, just before the
            ' first data row.
            For iRow = 0 To iWeightRowCnt
                If iRow = 0 Then
                    PrintLine(iFNo, "氏名," & Lbl_Name.Text)
                    PrintLine(iFNo, "性別," & Lbl_Sex.Text)
                    PrintLine(iFNo, "生年月日," & Lbl_Birthday.Text)
                    PrintLine(iFNo, "")
                    PrintLine(iFNo, "日付,年齢,体重,BMI,体脂肪率,体脂肪量,判定,肥満度,身長,標準体重,日記")
                End If
                dgrv = .Rows(iRow)
                ' Cells 0–9 are joined unquoted and cell 10 is skipped; only the diary in cell 11
                ' gets CSV quoting.
                Strdgrv = dgrv.Cells(0).Value & ","
                Strdgrv = Strdgrv & dgrv.Cells(1).Value & ","
                Strdgrv = Strdgrv & dgrv.Cells(2).Value & "," '体重
                Strdgrv = Strdgrv & dgrv.Cells(3).Value & "," 'BMI
                Strdgrv = Strdgrv & dgrv.Cells(4).Value & "," '体脂肪率
                Strdgrv = Strdgrv & dgrv.Cells(5).Value & "," '体脂肪量
                Strdgrv = Strdgrv & dgrv.Cells(6).Value & "," '判定
                Strdgrv = Strdgrv & dgrv.Cells(7).Value & "," '肥満度
                Strdgrv = Strdgrv & dgrv.Cells(8).Value & "," '身長
                Strdgrv = Strdgrv & dgrv.Cells(9).Value & "," '標準体重
                Dim sDiary As String = dgrv.Cells(11).Value & ""
                ' カンマ・引用符・改行を含む日記だけを引用符で囲む
                If sDiary.IndexOfAny(("," & """" & vbCrLf).ToCharArray()) >= 0 Then sDiary = """" & Replace(sDiary, """", """""") & """"
                Strdgrv = Strdgrv & sDiary '日記
                PrintLine(iFNo, Strdgrv)
            Next
        End With
        ''ファイルを閉じる
        FileClose(iFNo)
        ' After the message, execution falls through into ERR_PROC so the cursor is reset on
        ' success too.
        MsgBox("ファイル出力が完了しました。", MsgBoxStyle.Information, "完了")
ERR_PROC:
        ' Later errors are ignored so that cleanup cannot fail again.
        On Error Resume Next
        '終了時の処理
        Cursor.Current = Cursors.Default
        Exit Sub
ERR_PROC2:
        ' The file is closed here as well, so an error midway does not leave the handle open.
        FileClose(iFNo)
        MsgBox("ファイル出力中にエラーが発生しました。" & vbCr & _
                "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "ｴﾗｰ")
        ' Resume clears the error and continues at ERR_PROC, which restores the cursor.
        Resume ERR_PROC

    End Sub
#End Region

#Region "日付指定の印刷ボタンクリック"
    '日付指定の印刷ボタンクリック
    Private Sub But_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Print.Click
        ' The flag is set on the print form before it is shown. Graphs are redrawn after it
        ' closes, since the print form may change shared state.
        Frm_Print.g_FrmPrintLoad = True
        Me.Visible = False
        Frm_Print.ShowDialog()
        Me.Visible = True
        GraphView()
    End Sub
#End Region

#Region "目標設定画面"
    '目標設定の設定ボタンクリック
    Private Sub But_MokuhyouSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_MokuhyouSet.Click
        MokuhyouSetOpen(False)
    End Sub
    '目標設定画面↓

    Private Sub MokuhyouSetOpen(ByVal bRet As Boolean, Optional ByVal FLogin As Boolean = False)
        Dim sqlstr As String = "", rs As New ADODB.Recordset
        ' Both flags must be set before ShowDialog so the settings form can read them as it opens.
        Frm_MokuhyouSetting.g_FstLogin = FLogin
        Frm_MokuhyouSetting.g_FstSet = bRet
        ' Called from Load too, while the form is hidden: it is shown again only if it was shown.
        Dim bVisible As Boolean = Me.Visible
        Me.Visible = False
        Frm_MokuhyouSetting.ShowDialog()
        Me.Visible = bVisible
        ' Writing Txt_Stand raises its ValueChanged handler when the value differs, which stores
        ' g_Stand and recalculates the standard weight before the explicit calls below.
        Txt_Stand.Value = CDec(g_Stand)
        MokuhyouSet()
        SetStandardWeight(g_Keisan)
        ' Only when the targets changed is the achievement value reset to 0 and written back to
        ' the user's record.
        If g_MokuhyouChange Then
            '目標に変更があれば、アチーブメントをクリア
            g_Tassei = 0
            sqlstr = "SELECT * FROM ユーザ情報 WHERE Insdkey = " & g_Insdkey
            ' The dynamic cursor with pessimistic locking allows the matching record to be edited
            ' in place. This method has no error handler, so a failed query or a missing record
            ' raises to the caller.
            rs.Open(sqlstr, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            rs.Fields("目標達成").Value = g_Tassei
            rs.Update()
            rs.Close()
            rs = Nothing
        End If

    End Sub
#End Region

#Region "標準体重変更イベント"
    Private Sub Txt_Stand_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_Stand.ValueChanged
        ' g_Stand is updated from the control before SetStandardWeight runs, so the global and the
        ' control agree for that recalculation.
        g_Stand = CDbl(Txt_Stand.Value)
        Call SetStandardWeight(g_Keisan)
    End Sub
#End Region

End Class
End Namespace
