' Draws two kinds of chart onto a PictureBox through a Graph2 object: a series chart with limit
' lines and axis labels, and a fixed 0–40 by 0–40 scatter chart divided into labelled zones. Each
' routine builds a top-to-bottom gradient brush from two colours and hands it to the Graph2
' constructor. It then issues Axis, Line, Drawtext, PutAPoint, LineTo, Plot and RectangleGre calls
' in painting order, so later calls draw over earlier ones. A data value of zero is treated as a
' gap and gets no point or marker. Fonts are disposed and recreated whenever the text size or
' style changes.
Namespace HealthCare
Module Mdl_Graph
    ''' <summary>
    ''' Plots d_yData at x positions 0 to iRowCnt, so d_yData and s_xData must each hold at least
    ''' iRowCnt + 1 elements. blnRight chooses the layout: False puts value labels on the left and
    ''' adds x labels, titles and the optional sLine; True puts value labels and ticks on the right
    ''' edge and draws none of those extras.
    ''' </summary>
    Public Sub SetGraph( _
                        ByVal Pic As PictureBox, ByVal iRowCnt As Integer, ByVal gStyle As Integer, _
                        ByVal gCr1 As Color, ByVal gCr2 As Color, _
                        ByVal sMax As Single, ByVal sMin As Single, _
                        ByVal dMax As Double, ByVal dMin As Double, ByVal sFormat As String, _
                        ByVal yTitle As String, ByVal xTitle As String, ByVal gTitle As String, _
                        ByVal d_yData() As Double, ByVal s_xData() As String, _
                        ByVal PStyle As Integer, ByVal Pw As Integer, ByVal PCr As Color, _
                        ByVal MStyle As Integer, ByVal Mw As Integer, ByVal MCr As Color, _
                        ByVal blnRight As Boolean, ByVal sLine As Double, _
                        ByVal sLineText As String, ByVal bBack As Boolean)

        Dim yPrev As Double
        Dim bPrevFrag As Boolean
        Dim i As Integer
        Dim Ga As Graph2
        Dim TextFnt As Font
        Dim ptStart As Point
        Dim ptEnd As Point
        Dim bshBrush As System.Drawing.Drawing2D.LinearGradientBrush
        Dim xLabelInt As Integer

        TextFnt = New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)        'グラフ用フォント作成

        '背景に表示するグラデーションPic用
        ptStart = New Point(0, 0)
        ptEnd = New Point(0, Pic.Height)
        ' The gradient runs vertically from the top of the picture to its bottom, so gCr1 fills
        ' the top and gCr2 the bottom.
        bshBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ptStart, ptEnd, gCr1, gCr2)

        'グラフ描画域の初期設定/軸を描く
        Ga = New Graph2(Pic, 0, iRowCnt, sMin, sMax, 40, 30, bshBrush, bBack)
        ' The brush is not used again after the constructor call, so it is released here.
        bshBrush.Dispose()

        'X軸を表示する
        Ga.Axis(0, iRowCnt + 1, sMin, sMax, Color.Black, gStyle)

        'グラフ描画の実行
        yPrev = 0
        bPrevFrag = False       'グラフの「線」の継続フラグ

        i = 0

        'データの先頭が０以外の場合、プロット開始とする
        yPrev = d_yData(0)
        ' A nonzero first value starts the line at x 0; a zero first value leaves the start to the
        ' loop below.
        If yPrev <> 0 Then
            Ga.PutAPoint(0, d_yData(0), PCr)
            bPrevFrag = True
        End If

        ' bPrevFrag is never cleared, so once any nonzero value is placed, every later nonzero
        ' value goes to LineTo and zeros in between make no call. For data {0, 4, 0, 6}, index 1
        ' calls PutAPoint, index 2 does nothing and index 3 calls LineTo.
        For i = 1 To iRowCnt

            yPrev = d_yData(i)
            If yPrev <> 0 And bPrevFrag = True Then
                'グラフに "線"を描く
                Ga.LineTo(i, d_yData(i), PCr, PStyle, Pw)
            ElseIf yPrev <> 0 Then
                Ga.PutAPoint(i, d_yData(i), PCr)
                bPrevFrag = True
            End If

        Next

        'グラフの"点"を描く
        For i = 0 To iRowCnt
            ' Markers are drawn in a second pass after all line segments, so they are painted over
            ' the lines.
            If d_yData(i) <> 0 Then Ga.Plot(MStyle, i, d_yData(i), MCr, Mw)
        Next i

        TextFnt.Dispose()
        TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Regular)        'グラフ用フォント作成
        'グラフの表示

        If Not blnRight Then
            'Y軸データを描く
            Ga.Drawtext(Format(sMin, sFormat), -(iRowCnt * 0.07), sMin, PCr, TextFnt, 0, 4) '最小値
            '上限ライン描く
            Ga.Line(0, dMax, iRowCnt, dMax, Color.Red, 0, 1)
            ' Value labels sit left of the plot at x = -(iRowCnt × 0.07); for example, with
            ' iRowCnt 100 that is x = -7.
            Ga.Drawtext(Format(dMax, sFormat), -(iRowCnt * 0.07), dMax, Color.Red, TextFnt, 0, 4)

            '下限ライン描く
            Ga.Line(0, dMin, iRowCnt, dMin, Color.RoyalBlue, 0, 1)
            Ga.Drawtext(Format(dMin, sFormat), -(iRowCnt * 0.07), dMin, Color.RoyalBlue, TextFnt, 0, 4)

            '指定ライン描く
            If sLine <> 0 Then
                ' An sLine of zero means no reference line, its label or its caption are drawn.
                Ga.Line(0, sLine, iRowCnt, sLine, Color.DeepSkyBlue, 2, 1)
                Ga.Drawtext(Format(sLine, sFormat), -(iRowCnt * 0.07), sLine, Color.DodgerBlue, TextFnt, 0, 4)
                '指定名
                TextFnt.Dispose()
                TextFnt = New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)        'グラフ用フォント作成
                ' The caption is centred horizontally in a larger bold font, then the font is set
                ' back to 8-point regular for the labels that follow.
                Ga.Drawtext(sLineText, iRowCnt / 2, sLine, Color.DodgerBlue, TextFnt, 25, 6)
                TextFnt.Dispose()
                TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Regular)        'グラフ用フォント作成
            End If

            '目盛りマーカを描く
            For i = sMin To sMax
                If i / 5 - Fix(i / 5) = 0 Then Ga.Line(0, i, iRowCnt * 0.02, i, Color.Black, 0, 1)
                ' This branch runs only when the whole-number loop value equals sMax. It draws the
                ' top tick, the maximum label and yTitle above it.
                If i = sMax Then
                    Ga.Line(0, i, iRowCnt * 0.02, i, Color.Black, 0, 1) '最大値
                    Ga.Drawtext(Format(sMax, sFormat), -(iRowCnt * 0.07), sMax, PCr, TextFnt, 0, 4)
                    TextFnt.Dispose()
                    TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Bold)
                    Ga.Drawtext(yTitle, -(iRowCnt * 0.08), sMax, PCr, TextFnt, 0, 20)
                    TextFnt.Dispose()
                    TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Regular)        'グラフ用フォント作成
                End If
            Next

            ' X軸コメントの書き込み
            Ga.Drawtext(s_xData(0), 0, sMin - 0.5, Color.Black, TextFnt, 10, 0)
            xLabelInt = 0
            ' The label spacing grows with the point count; for example, iRowCnt 90 selects 10,
            ' giving labels at 10, 20, … 90.
            If iRowCnt < 5 Then
                xLabelInt = 1
            ElseIf iRowCnt < 60 Then
                xLabelInt = 5
            ElseIf iRowCnt < 120 Then
                xLabelInt = 10
            ElseIf iRowCnt < 240 Then
                xLabelInt = 20
            Else
                xLabelInt = 30
            End If

            ' Each label has a short upward tick at the axis, 2% of the value range tall.
            For i = xLabelInt To iRowCnt Step xLabelInt
                Ga.Drawtext(s_xData(i), i, sMin - 0.5, Color.Black, TextFnt, 10, 0)
                Ga.Line(i, sMin, i, sMin + (sMax - sMin) * 0.02, Color.Black, 0, 1)
            Next i

            'タイトル描く
            TextFnt.Dispose()
            TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Bold)
            ' xTitle is centred under the x labels, and gTitle is centred at the top at sMax.
            Ga.Drawtext(xTitle, iRowCnt / 2, sMin - 0.5, Color.Black, TextFnt, 0, -10)
            TextFnt.Dispose()
            TextFnt = New Font("ＭＳ Ｐゴシック", 10, FontStyle.Bold)
            Ga.Drawtext(gTitle, iRowCnt / 2, sMax, Color.Black, TextFnt, 120, 20)
        Else

            'Y軸データを描く
            Ga.Drawtext(Format(sMin, sFormat), iRowCnt, sMin, PCr, TextFnt, -8, 4) '最小値
            '上限ライン描く
            Ga.Line(0, dMax, iRowCnt, dMax, Color.Red, 1, 1)
            Ga.Drawtext(Format(dMax, sFormat), iRowCnt, dMax, Color.Red, TextFnt, -8, 4)

            '下限ライン描く
            Ga.Line(0, dMin, iRowCnt, dMin, Color.RoyalBlue, 1, 1)
            Ga.Drawtext(Format(dMin, sFormat), iRowCnt, dMin, Color.RoyalBlue, TextFnt, -8, 4)

            '目盛りマーカを描く
            Ga.Line(iRowCnt, sMin, iRowCnt, sMax, Color.Black, 0, 1)

            For i = sMin To sMax
                If i / 5 - Fix(i / 5) = 0 Then Ga.Line(iRowCnt, i, iRowCnt - iRowCnt * 0.02, i, Color.Black, 0, 1)
                If i = sMax Then
                    Ga.Line(iRowCnt, i, iRowCnt - iRowCnt * 0.02, i, Color.Black, 0, 1) '最大値
                    Ga.Drawtext(Format(sMax, sFormat), iRowCnt, sMax, PCr, TextFnt, -8, 4)
                    TextFnt.Dispose()
                    TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Bold)
                    Ga.Drawtext(yTitle, iRowCnt, sMax, PCr, TextFnt, 25, 20)
                End If
            Next

        End If
        ' Whichever font the chosen branch left in TextFnt is released here.
        TextFnt.Dispose()

    End Sub
    ''' <summary>
    ''' Places points (dx(i), dy(i)) for i from 0 to iRowCnt on a fixed 0–40 grid labelled with
    ''' body-fat rows and BMI columns, so dx and dy need iRowCnt + 1 elements. Points whose dy is
    ''' zero are skipped, and no connecting lines are drawn.
    ''' </summary>
    Public Sub SetHanteiGraph( _
                        ByVal Pic As PictureBox, ByVal iRowCnt As Integer, ByVal gStyle As Integer, _
                        ByVal gCr1 As Color, ByVal gCr2 As Color, _
                         ByVal gTitle As String, _
                        ByVal dx() As Double, ByVal dy() As Double, _
                        ByVal MStyle As Integer, ByVal Mw As Integer, ByVal MCr As Color)

        Dim yPrev As Double
        Dim bPrevFrag As Boolean
        Dim i As Integer
        Dim Ga As Graph2
        Dim TextFnt As Font
        Dim ptStart As Point
        Dim ptEnd As Point
        Dim bshBrush As System.Drawing.Drawing2D.LinearGradientBrush

        TextFnt = New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)        'グラフ用フォント作成

        '背景に表示するグラデーションPic用
        ptStart = New Point(0, 0)
        ptEnd = New Point(0, Pic.Height)
        bshBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ptStart, ptEnd, gCr1, gCr2)

        'グラフ描画域の初期設定/軸を描く
        Ga = New Graph2(Pic, 0, 40, 0, 40, 55, 55, bshBrush, True)

        ptStart = New Point(0, 0)
        ' The zone brushes share a diagonal gradient from (0,0) to (20,20).
        ptEnd = New Point(20, 20)
        '赤の範囲
        bshBrush.Dispose()
        bshBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ptStart, ptEnd, Color.LightSalmon, Color.DarkSalmon)
        ' The zone rectangles are filled before the axis and divider lines so those lines are
        ' drawn over them.
        Ga.RectangleGre(0, 20, 20, 19.9, bshBrush, 0, 1)
        bshBrush.Dispose()
        bshBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ptStart, ptEnd, Color.LightPink, Color.LightCoral)
        Ga.RectangleGre(20.1, 20, 20, 19.9, bshBrush, 0, 1)
        '緑の範囲
        bshBrush.Dispose()
        bshBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ptStart, ptEnd, Color.PaleTurquoise, Color.MediumTurquoise)
        Ga.RectangleGre(0, 0, 10, 20, bshBrush, 0, 1)
        bshBrush.Dispose()
        bshBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ptStart, ptEnd, Color.CornflowerBlue, Color.SteelBlue)
        Ga.RectangleGre(10, 0, 10, 20, bshBrush, 0, 1)
        bshBrush.Dispose()
        bshBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ptStart, ptEnd, Color.PaleGreen, Color.YellowGreen)
        Ga.RectangleGre(20.1, 0, 20, 20, bshBrush, 0, 1)
        bshBrush.Dispose()

        'X軸を表示する
        Ga.Axis(0, 41, 0, 40, Color.Black, gStyle)
        TextFnt.Dispose()
        TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Regular)        'グラフ用フォント作成
        '区切り横線
        Ga.Line(0, 10, 40, 10, Color.Gray, 4, 1)
        Ga.Drawtext("低い", 0, 5, Color.Black, TextFnt, 30, 4)
        Ga.Line(0, 20, 40, 20, Color.Black, 0, 1)
        Ga.Drawtext("標準", 0, 15, Color.Black, TextFnt, 30, 4)
        Ga.Line(0, 30, 40, 30, Color.Gray, 4, 1)
        Ga.Drawtext("やや高い", 0, 25, Color.Black, TextFnt, 50, 4)
        Ga.Line(0, 40, 40, 40, Color.Black, 0, 1)
        Ga.Drawtext("高い", 0, 35, Color.Black, TextFnt, 30, 4)
        TextFnt.Dispose()
        TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Bold)
        Ga.Drawtext("体脂肪率", 0, 40, Color.Red, TextFnt, 40, 20)

        TextFnt.Dispose()
        TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Regular)        'グラフ用フォント作成

        '区切り縦線
        Ga.Line(10, 0, 10, 20, Color.Black, 0, 1)
        Ga.Line(10, 20, 10, 40, Color.Gray, 4, 1)
        Ga.Drawtext("やせ", 5, -0.6, Color.Black, TextFnt, 10, 0)
        Ga.Line(20, 0, 20, 40, Color.Black, 0, 1)
        Ga.Drawtext("普通", 15, -0.6, Color.Black, TextFnt, 10, 0)
        Ga.Line(30, 0, 30, 40, Color.Gray, 4, 1)
        Ga.Drawtext("肥満1度", 25, -0.6, Color.Black, TextFnt, 15, 0)
        Ga.Line(40, 0, 40, 40, Color.Black, 0, 1)
        Ga.Drawtext("肥満2度", 35, -0.6, Color.Black, TextFnt, 15, 0)
        TextFnt.Dispose()
        TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Bold)
        Ga.Drawtext("ＢＭＩ", 20, -0.5, Color.Blue, TextFnt, 0, -10)
        TextFnt.Dispose()
        TextFnt = New Font("ＭＳ Ｐゴシック", 10, FontStyle.Bold)
        ' The zone captions are placed at fixed chart coordinates inside the shaded areas.
        Ga.Drawtext("かくれ肥満", 10, 30, Color.OrangeRed, TextFnt, 35, 6)
        Ga.Drawtext("肥満", 30, 30, Color.Red, TextFnt, 12, 6)
        Ga.Drawtext("やせ", 5, 10, Color.DodgerBlue, TextFnt, 12, 6)
        Ga.Drawtext("標準", 15, 10, Color.Blue, TextFnt, 12, 6)
        Ga.Drawtext("かた太り", 30, 10, Color.Green, TextFnt, 27, 6)
        TextFnt.Dispose()
        TextFnt = New Font("ＭＳ Ｐゴシック", 8, FontStyle.Regular)        'グラフ用フォント作成

        ' BMI・体脂肪率の場合、X軸コメントを表示しない

        'グラフ描画の実行
        yPrev = 0
        bPrevFrag = False       'グラフの継続フラグを初期化(線を描かないでプロットで対応)

        i = 0

        ' Only PutAPoint is called here, never LineTo, so the points stay unconnected and
        ' bPrevFrag plays no part.
        For i = 0 To iRowCnt
            If dy(i) <> 0 Then
                Ga.PutAPoint(dx(i), dy(i), MCr)
            End If
        Next

        'グラフの"点"を描く
        For i = 0 To iRowCnt
            ' Markers are drawn in a second pass, over the points placed above.
            If dy(i) <> 0 Then
                Ga.Plot(MStyle, dx(i), dy(i), MCr, Mw)
            End If
        Next i

        'タイトル描く
        TextFnt.Dispose()
        TextFnt = New Font("ＭＳ Ｐゴシック", 10, FontStyle.Bold)
        ' The title is placed at (25, 40) with its own pixel offsets.
        Ga.Drawtext(gTitle, 25, 40, Color.Black, TextFnt, 140, 40)
        TextFnt.Dispose()

    End Sub

End Module
End Namespace
