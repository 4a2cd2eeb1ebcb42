' Shows a line chart of one person's monthly average weight over the twelve months ending with the
' current month, drawn on Pic_Graph1Y through a Graph2 object. AVG_Graph reads the history table
' only once per load and keeps the averages and their year/month labels in form fields. It then
' draws the axes, grid, standard-weight line, data line, point markers, value labels and titles.
' The Load handler clears the cache flag, and Shown draws the chart for the first time. The graph
' button redraws from the cached data, and the close button closes the form.
Namespace HealthCare
Public Class Frm_GraphView

    Public g_FrmGraphViewLoad As Boolean              'フォームロードしたか
    Dim m_GraphView As Boolean = False                'グラフを表示するかの判定
    Dim m_Deactivate As Boolean = False               '他のアプリケーションがアクティブになった時の判定
    ''' <summary>
    ''' Set to True once all twelve months have been read, so later calls to AVG_Graph reuse d_yData
    ''' and s_xData without querying again; only the Load handler clears it.
    ''' </summary>
    Dim m_GetDB As Boolean = False                    'データベース取得したか

    ''' <summary>
    ''' Indexes 0 to 11 hold the twelve months, oldest first; a value of 0 marks a month with no
    ''' data, and the plotting loops skip it.
    ''' </summary>
    Dim d_yData(11) As Double
    Dim s_xData(11) As String

    ''' <summary>
    ''' Running extremes over the months that have data. They start at 0 and 9999 so the first real
    ''' average replaces both; if no month has data they keep those start values and the standard
    ''' weight decides the range.
    ''' </summary>
    Dim dWeightMax As Double = 0
    Dim dWeightMin As Double = 9999
    Dim dWeightTemp As Double = 0

    ''' <summary>
    ''' Built as "first label ～ last label" from s_xData(0) and s_xData(11) and used in the chart
    ''' title.
    ''' </summary>
    Dim sTitle As String = ""

    Private Sub Frm_GraphView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Clearing m_GetDB here makes the first AVG_Graph call after a load query the database.
        g_FrmGraphViewLoad = False

        m_GetDB = False

        Me.Refresh()

    End Sub

    Private Sub AVG_Graph()
        Dim GetCutOffFlag As Boolean
        Dim dWeight As Double
        Dim ToDate As Date
        Dim GYear As Integer
        Dim GMonth As Integer

        ToDate = Date.Now
        GYear = ToDate.Year
        GMonth = ToDate.Month

        Dim xTitle As String

        'X軸、目盛りを表示する履歴件数
        Const CYear As Integer = 11
        Dim n As Integer
        Dim xStep As Integer
        Dim j, k As Integer
        j = 0
        k = 11
        Dim YYOld, MMOld As Integer

        YYOld = 0
        MMOld = 0

        Dim xScale As Graph2
        Dim AnyColor As Color, TextColor As Color
        Dim txtFont As Font
        Dim TextColor2 As Color
        Dim sFormat As String, sLineText As String, s_C_Weight As String
        Dim YMaxData As Single, YMinData As Single, YPlusMinusData As Single

        Dim gTitle As String
        Dim yTitle As String

        Dim xCount As Integer = 1

        '2006-01-28 検査履歴から取得するように修正
        Dim DB_Rec As ADODB.Recordset

        Dim t_SQL As String = ""

        DB_Rec = New ADODB.Recordset

        'データベース取得してない場合(初回のみ)

        If m_GetDB = False Then

            j = 0

            ' k starts at 11 and drops before each use, so it runs from 10 down to -1 across the
            ' twelve passes, stepping one month forward each time.
            Do

                k = k - 1

                '月計算

                If GMonth - k > 1 Then
                    YYOld = GYear
                    MMOld = GMonth - k - 1
                Else
                    YYOld = GYear - 1
                    MMOld = GMonth + xCount
                    xCount = xCount + 1
                End If

                ' AVG returns a single row for the person key, year and month, so the EOF and
                ' empty-value branches below both mean that month has no weight recorded.
                t_SQL = "SELECT AVG(体重) AS AVG_WEIGHT FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " AND 年 = " & YYOld & " AND 月 = " & MMOld

                '読み込み時点のDBをセットする
                DB_Rec.Open(t_SQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                If DB_Rec.EOF = False Then

                    ' The average is rounded to one decimal before it is stored and before it can
                    ' update the max and min.
                    If GetData(DB_Rec.Fields("AVG_WEIGHT").Value) <> "" Then
                        d_yData(j) = CDbl(Math.Round(DB_Rec.Fields("AVG_WEIGHT").Value, 1))

                        ' A one-digit month is zero-padded, so month 3 becomes "/03" and labels
                        ' stay the same width; every branch builds the label even when the weight
                        ' is 0.
                        If MMOld.ToString.Length = 1 Then
                            s_xData(j) = CStr(YYOld) + "/0" + CStr(MMOld)
                        Else
                            s_xData(j) = CStr(YYOld) + "/" + CStr(MMOld)
                        End If

                        dWeightTemp = d_yData(j)

                        If dWeightMax < dWeightTemp Then
                            dWeightMax = dWeightTemp
                        End If

                        If dWeightMin > dWeightTemp Then
                            dWeightMin = dWeightTemp
                        End If
                    Else
                        d_yData(j) = 0

                        If MMOld.ToString.Length = 1 Then
                            s_xData(j) = CStr(YYOld) + "/0" + CStr(MMOld)
                        Else
                            s_xData(j) = CStr(YYOld) + "/" + CStr(MMOld)
                        End If
                    End If

                Else
                    d_yData(j) = 0

                    If MMOld.ToString.Length = 1 Then
                        s_xData(j) = CStr(YYOld) + "/0" + CStr(MMOld)
                    Else
                        s_xData(j) = CStr(YYOld) + "/" + CStr(MMOld)
                    End If
                End If

                If j = 0 Then
                    sTitle = s_xData(j)
                End If

                If j = 11 Then
                    sTitle = sTitle + " ～ " + s_xData(j)
                End If

                DB_Rec.Close()

                j = j + 1

            Loop Until j > 11


            DB_Rec = Nothing

            m_GetDB = True

        End If

        YMaxData = 0
        YMinData = 0

        ' The text is converted to a number for the comparison. The range covers both the data and
        ' the standard weight: with data from 62.1 to 68.3 and a standard weight of 65, YMaxData
        ' is 69 and YMinData is 61.
        If Frm_Main.Lbl_StandardWeight.Text > dWeightMax Then
            YMaxData = Math.Round(CDbl(Frm_Main.Lbl_StandardWeight.Text), 0) + 1
        Else
            YMaxData = Math.Round(dWeightMax, 0) + 1
        End If

        If Frm_Main.Lbl_StandardWeight.Text < dWeightMin Then
            YMinData = Math.Round(CDbl(Frm_Main.Lbl_StandardWeight.Text), 0) - 1
        Else
            YMinData = Math.Round(dWeightMin, 0) - 1
        End If

        ' Adds a margin of 20% of the span plus 1 at each end: a span of 8 gives round(1.6)+1 = 3,
        ' so the range becomes 58 to 72.
        YPlusMinusData = Math.Round((YMaxData - YMinData) * 0.2, 0) + 1
        YMaxData = YMaxData + YPlusMinusData
        YMinData = YMinData - YPlusMinusData

        s_C_Weight = CStr(CDbl(Frm_Main.Lbl_StandardWeight.Text))

        AnyColor = Color.Gold
        TextColor = Color.LightGray
        TextColor2 = Color.Gold

        sFormat = "###.0"           ' 表示する目盛り形式
        sLineText = "標準体重"

        yTitle = "体重(kg)"
        xTitle = "年 月"
        gTitle = sTitle + " の月平均体重グラフ"
        n = CYear

        txtFont = New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)

        Dim ptStart As Drawing.Point = New Drawing.Point(0, 0)

        Dim ptEnd As Drawing.Point = New Drawing.Point(0, Pic_Graph1Y.Height)

        Dim LoadPicDraw As Drawing.Drawing2D.LinearGradientBrush

        ' Both brush colours are white, which gives the graph a plain white background; the brush
        ' is disposed once Graph2 has been built with it.
        LoadPicDraw = New Drawing.Drawing2D.LinearGradientBrush(ptStart, ptEnd, Color.White, Color.White)

        xScale = New Graph2(Pic_Graph1Y, 0, n, YMinData, YMaxData, 40, 40, LoadPicDraw, True)
        LoadPicDraw.Dispose()
        ' The x axis runs to n+1 while the data use 0 to n, which leaves space to the right of the
        ' last month.
        xScale.Axis(0, n + 1, YMinData, YMaxData, Color.Black, 2)
        '標準体重の数値を変更できるように、ここに書き込む
        txtFont.Dispose()
        txtFont = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular)
        ' The bottom value is labelled here because the loop below labels only multiples of 5 and
        ' the top value.
        xScale.Drawtext(Format(YMinData, sFormat), -(n * 0.05), YMinData, TextColor, txtFont, 0, 6)
        ' y軸の印刷間隔を指定する
        For j = YMinData To YMaxData
            ' 5単位ごとにテキストを印刷する
            If (j / 5) - Fix(j / 5) = 0 Then
                ' Dashed grid lines are drawn only at multiples of 5 and not at the top value,
                ' where the axis already ends.
                If j <> YMaxData Then
                    xScale.Line(0, j, n + 0.5, j, Color.White, 4, 2)
                End If

                xScale.Drawtext(Format(j, sFormat), -(n * 0.05), j, TextColor, txtFont, 0, 4)
            End If

            ' The top value and the unit label sit at YMaxData; the font is swapped to bold for
            ' the unit and then back to regular.
            If j = YMaxData Then
                xScale.Drawtext(Format(YMaxData, sFormat), -(n * 0.05), YMaxData, TextColor, txtFont, 0, 4)
                txtFont.Dispose()
                txtFont = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Bold)
                xScale.Drawtext(yTitle, -(n * 0.06), YMaxData, TextColor, txtFont, 0, 20)
                txtFont.Dispose()
                txtFont = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular)
            End If
        Next

        ' Month labels sit just below YMinData; index 0 is drawn here because the loop below
        ' starts at 1 so that it also draws a vertical line for each later month.
        xScale.Drawtext(s_xData(0), 0, YMinData - 0.6, Color.WhiteSmoke, txtFont, 25, 0)

        'x軸を印刷する目盛りを設定する
        xStep = 1
        For j = xStep To n Step xStep
            xScale.Drawtext(s_xData(j), j, YMinData - 0.6, Color.WhiteSmoke, txtFont, 25, 0)
            xScale.Line(j, YMinData, j, YMaxData, Color.White, 4, 2)
        Next

        '標準体重を印字
        If CDbl(s_C_Weight) <> 0 Then
            ' A standard weight of 0 skips the reference line and its label.
            xScale.Line(0, CDbl(s_C_Weight), n + 0.5, CDbl(s_C_Weight), Color.DeepSkyBlue, 2, 1)

            txtFont.Dispose()
            txtFont = New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)
            ' The same label is drawn four times, each offset by one pixel, in dark blue. A light
            ' blue copy is then drawn at the centre offset, so the text appears outlined.
            xScale.Drawtext(sLineText & " " & Format(CDbl(s_C_Weight), sFormat), n / 2, CDbl(s_C_Weight), Color.DarkBlue, txtFont, 39, 8)
            xScale.Drawtext(sLineText & " " & Format(CDbl(s_C_Weight), sFormat), n / 2, CDbl(s_C_Weight), Color.DarkBlue, txtFont, 41, 8)
            xScale.Drawtext(sLineText & " " & Format(CDbl(s_C_Weight), sFormat), n / 2, CDbl(s_C_Weight), Color.DarkBlue, txtFont, 40, 7)
            xScale.Drawtext(sLineText & " " & Format(CDbl(s_C_Weight), sFormat), n / 2, CDbl(s_C_Weight), Color.DarkBlue, txtFont, 40, 9)
            txtFont.Dispose()
            txtFont = New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)
            xScale.Drawtext(sLineText & " " & Format(CDbl(s_C_Weight), sFormat), n / 2, CDbl(s_C_Weight), Color.LightSkyBlue, txtFont, 40, 8)
            txtFont.Dispose()
            txtFont = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular)

        End If


        'グラフの内容を取得(古い順)

        dWeight = 0

        ' The flag becomes True at the first month with data; it is never cleared, so a zero month
        ' is skipped and the next month with data is passed to LineTo instead of starting a new
        ' point.
        GetCutOffFlag = False

        dWeight = d_yData(0)

        If dWeight <> 0 Then
            xScale.PutAPoint(0, d_yData(0), Color.SaddleBrown)
            GetCutOffFlag = True
        End If

        For j = 1 To n

            dWeight = d_yData(j)

            If dWeight <> 0 And GetCutOffFlag = True Then
                xScale.LineTo(j, d_yData(j), Color.SaddleBrown, 0, 3)
            ElseIf dWeight <> 0 Then
                xScale.PutAPoint(j, d_yData(j), Color.SaddleBrown)
                GetCutOffFlag = True
            End If
        Next

        txtFont.Dispose()
        txtFont = New Font("ＭＳ Ｐゴシック", 10, FontStyle.Bold)

        ' Each month with data gets two markers, brown and then gold with a smaller last argument.
        ' Its value is drawn in black at four offsets around a white centre copy so it stands out
        ' over the lines.
        For j = 0 To n
            If d_yData(j) <> 0 Then
                xScale.Plot(6, j, d_yData(j), Color.SaddleBrown, 5)
                xScale.Plot(6, j, d_yData(j), TextColor2, 4)
                txtFont.Dispose()
                txtFont = New Font("ＭＳ Ｐゴシック", 10, FontStyle.Regular)
                xScale.Drawtext(Format(d_yData(j), sFormat), j, d_yData(j), Color.Black, txtFont, 16, 20)
                xScale.Drawtext(Format(d_yData(j), sFormat), j, d_yData(j), Color.Black, txtFont, 14, 20)
                xScale.Drawtext(Format(d_yData(j), sFormat), j, d_yData(j), Color.Black, txtFont, 15, 19)
                xScale.Drawtext(Format(d_yData(j), sFormat), j, d_yData(j), Color.Black, txtFont, 15, 21)
                txtFont.Dispose()
                txtFont = New Font("ＭＳ Ｐゴシック", 10, FontStyle.Regular)
                xScale.Drawtext(Format(d_yData(j), sFormat), j, d_yData(j), Color.White, txtFont, 15, 20)
            End If
        Next

        ' The data path is traced a second time in gold over the brown pass, using the same skip
        ' rules but a smaller last argument to LineTo.
        GetCutOffFlag = False

        dWeight = d_yData(0)

        If dWeight <> 0 Then
            xScale.PutAPoint(0, d_yData(0), AnyColor)
            GetCutOffFlag = True
        End If

        For j = 1 To n

            dWeight = d_yData(j)

            If dWeight <> 0 And GetCutOffFlag = True Then
                xScale.LineTo(j, d_yData(j), AnyColor, 0, 2)
            ElseIf dWeight <> 0 Then
                xScale.PutAPoint(j, d_yData(j), AnyColor)
                GetCutOffFlag = True
            End If
        Next

        ' x軸の印刷
        txtFont.Dispose()
        txtFont = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Bold)
        ' The axis title is placed just left of the middle of the x range and below the month
        ' labels.
        xScale.Drawtext(xTitle, n / 2 * 0.95, YMinData - 1.3, Color.WhiteSmoke, txtFont, 0, -5)

        ' タイトルの印刷
        txtFont.Dispose()
        txtFont = New Font("ＭＳ Ｐゴシック", 10, FontStyle.Bold)
        ' The title pairs sTitle with a fixed suffix and is centred at n/2 on the top of the y
        ' range.
        xScale.Drawtext(gTitle, n / 2, YMaxData, Color.WhiteSmoke, txtFont, 120, 20)
        txtFont.Dispose()

    End Sub

    ''' <summary>
    ''' Drawing here rather than in Load means the picture box is already on screen when the first
    ''' chart is drawn.
    ''' </summary>
    Private Sub Frm_GraphView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        AVG_Graph()

    End Sub

    Private Sub But_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Close.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Redraws the chart; because m_GetDB is already True, the cached months are used and the
    ''' database is not read again.
    ''' </summary>
    Private Sub But_Graph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Graph.Click

        AVG_Graph()

    End Sub


End Class
End Namespace
