' Draws charts on a PictureBox's image by mapping data coordinates to pixels. The Graph
' constructor makes a bitmap or reuses the current image, then fills the background. It computes
' the pixels-per-unit scales kx and ky from the data range and margins, and sets a transform that
' puts (xmin, ymin) at the lower-left margin with y pointing up. Every drawing method multiplies
' its own coordinates by kx and ky, and the transform then places them. LineTo continues from the
' point that PutAPoint, Line or LineTo last set, and Graph2 adds markers, a rectangle axis and
' text with a given font and offset.
Namespace HealthCare
Public Class Graph
    ''' <summary>
    ''' Current pen position in data units, used as the start of the next LineTo; it is 0,0 until
    ''' PutAPoint, LineTo or Line sets it.
    ''' </summary>
    Protected xOld As Single, yOld As Single  'warining 実使用
    ''' <summary>
    ''' Pixels per data unit; the transform does not apply them, so each drawing call scales its
    ''' coordinates by them itself.
    ''' </summary>
    Protected kx As Single, ky As Single      'warining 実使用
    Protected MyPen As New Pen(Color.Black, 1)      'warining 実使用 '棒グラフ表枠
    Protected MyBrush As New SolidBrush(Color.Black)   'warining 実使用
    ''' <summary>
    ''' Drawing surface over pic.Image that keeps the origin shift and y flip for the object's whole
    ''' life.
    ''' </summary>
    Protected g As Graphics
    Public Sub New(ByRef pic As PictureBox, _
                    ByVal xmin As Single, ByVal xmax As Single, _
                    ByVal ymin As Single, ByVal ymax As Single, _
                    ByVal dx As Single, ByVal dy As Single, _
                    ByVal cl As System.Drawing.Drawing2D.LinearGradientBrush, _
                    Optional ByVal bBack As Boolean = True)

        ' With bBack False the existing pic.Image is drawn over, so it must already hold a bitmap.
        If bBack Then
            pic.Image = New Bitmap(pic.ClientSize.Width, _
                                   pic.ClientSize.Height)
        End If

        g = Graphics.FromImage(pic.Image)   'g is a member variable
        If bBack Then g.FillRectangle(cl, 0, 0, pic.Width, pic.Height)
        Dim GrhRec As New RectangleF
        If pic.Name = "Pic_Graph1Y" Then
            GrhRec = New RectangleF(0, 0, pic.Width, pic.Height)
            g.DrawImage(My.Resources.背景_月平均グラフ, GrhRec)
        End If
        ' Example: Width 400, dx 20, xmin 0, xmax 12 gives kx = 360 / 12 = 30; equal bounds divide
        ' by zero and give an infinite or NaN scale, not an error.
        kx = (pic.Width - 2 * dx) / (xmax - xmin)
        ky = (pic.Height - 2 * dy) / (ymax - ymin)

        ' Transforms prepend, so a point is flipped first and then shifted: device y = Height - dy
        ' - ky * (y - ymin). With Height 300, dy 20, ymin 0, ymax 100 (ky 2.6), y 100 lands at 20
        ' and y 0 at 280, inside the margins.
        g.TranslateTransform(dx - xmin * kx, pic.Height - dy + ymin * ky)
        g.ScaleTransform(1, -1)
    End Sub
    ''' <summary>
    ''' Changes only the unit scale for later calls; the origin set by the constructor stays where
    ''' it is.
    ''' </summary>
    Public Sub SetScale(ByVal sx As Single, ByVal sy As Single)
        kx = sx
        ky = sy
    End Sub
    ''' <summary>
    ''' The shift is in pixels and in the flipped frame, so a positive dy moves the origin up on
    ''' screen.
    ''' </summary>
    Public Sub MoveOrign(ByVal dx As Single, ByVal dy As Single)
        g.TranslateTransform(dx, dy)
    End Sub
    ''' <summary>
    ''' Each index draws two lines in the given color, with width and dash from the last
    ''' ChangeMyPen; any other index draws nothing. Indexes 1 and 4 put the horizontal line at y 0,
    ''' index 2 at y1 ending one unit short of x2, and index 3 at y2; index 4 puts the vertical line
    ''' at x 0, the others at x1.
    ''' </summary>
    Public Sub Axis(ByVal x1 As Double, ByVal x2 As Double, _
                     ByVal y1 As Double, ByVal y2 As Double, _
                     ByVal cl As Color, ByVal index As Integer)
        Select Case index
            Case 1          '横軸左下　原点から１本、直線を書く
                MyPen.Color = cl  'グラフ表示のときGraphのときはpen色入れる
                g.DrawLine(MyPen, CSng(kx * x1), ky * 0, CSng(kx * x2), ky * 0)'横線書
                g.DrawLine(MyPen, CSng(kx * x1), CSng(ky * y1), CSng(kx * x1), CSng(ky * y2))'縦線書
                Exit Sub
            Case 2          '横軸左上　天高から降りて行く
                MyPen.Color = cl  'グラフのときpen色入れる
                g.DrawLine(MyPen, CSng(kx * x1), CSng(ky * y1), CSng(kx * (x2 - 1)), CSng(ky * y1))'横線書
                g.DrawLine(MyPen, CSng(kx * x1), CSng(ky * y2), CSng(kx * x1), CSng(ky * y1))'縦線書
            Case 3          '比較グラフ　前年度グラフがあり
                MyPen.Color = cl  'グラフのときpen色入れる
                g.DrawLine(MyPen, CSng(kx * x1), CSng(ky * y2), CSng(kx * x2), CSng(ky * y2))'横線書
                g.DrawLine(MyPen, CSng(kx * x1), CSng(ky * y2), CSng(kx * x1), CSng(ky * y1))'縦線書
            Case 4          '全て原点に向かいグラフが書いてある
                MyPen.Color = cl
                g.DrawLine(MyPen, CSng(kx * x1), ky * 0, CSng(kx * x2), ky * 0) '横線書
                g.DrawLine(MyPen, kx * 0, CSng(ky * y1), kx * 0, CSng(ky * y2)) '縦線書

        End Select
    End Sub
    ''' <summary>
    ''' Marks one pixel and makes (x, y) the start of the next LineTo.
    ''' </summary>
    Public Sub PutAPoint(ByVal x As Double, ByVal y As Double, _
                            ByVal cl As Color)
        MyBrush.Color = cl
        g.FillRectangle(MyBrush, CSng(kx * x), CSng(ky * y), 1, 1)
        xOld = x
        yOld = y
    End Sub
    ' 直線グラフ作成
    Public Sub LineTo(ByVal x As Double, ByVal y As Double, _
                            ByVal cl As Color, _
                            Optional ByVal pStyle As Integer = 0, _
                            Optional ByVal pWidth As Integer = 1)
        MyPen.Color = cl

        ' The style holds for this line only; the ChangeMyPen call below resets the shared pen to
        ' solid width 1 so it does not carry into later drawing.
        ChangeMyPen(pStyle, pWidth)
        ' xOld and yOld are Single, so the start point keeps only single precision.
        g.DrawLine(MyPen, kx * xOld, ky * yOld, CSng(kx * x), CSng(ky * y))

        xOld = x
        yOld = y
        ChangeMyPen()
    End Sub
    Public Sub Line(ByVal x1 As Double, ByVal y1 As Double, _
                            ByVal x2 As Double, ByVal y2 As Double, _
                            ByVal cl As Color, _
                            Optional ByVal pStyle As Integer = 0, _
                            Optional ByVal pWidth As Integer = 1)
        MyPen.Color = cl
        ChangeMyPen(pStyle, pWidth)
        g.DrawLine(MyPen, CSng(kx * x1), CSng(ky * y1), CSng(kx * x2), CSng(ky * y2))

        ' Moving the current point to the segment's end lets a following LineTo continue from it.
        xOld = x2
        yOld = y2
        ChangeMyPen()
    End Sub
    Public Sub Drawtext(ByVal s As String, ByVal x As Double, ByVal y As Double, _
                         ByVal cl As Color, ByVal fsize As Integer)
        Dim myFont As New Font("MS明朝", fsize, FontStyle.Regular)
        MyBrush.Color = cl
        ' Flipping back draws the text upright, and y is negated so the point matches the plotted
        ' position. The text's top-left corner sits on the data point, so the text hangs below it,
        ' and the second flip restores the chart frame.
        g.ScaleTransform(1, -1)
        g.DrawString(s, myFont, MyBrush, kx * x, -ky * y)
        g.ScaleTransform(1, -1)
    End Sub
    Public Sub ChangeMyPen(Optional ByVal pStyle As Integer = 0, _
                            Optional ByVal pWidth As Integer = 1)
        MyPen.Width = pWidth
        ' A pStyle outside 0 to 4 leaves the dash style as it was, while the width is always set.
        Select Case pStyle
            Case 0
                MyPen.DashStyle = Drawing2D.DashStyle.Solid
            Case 1
                MyPen.DashStyle = Drawing2D.DashStyle.Dash
            Case 2
                MyPen.DashStyle = Drawing2D.DashStyle.DashDot
            Case 3
                MyPen.DashStyle = Drawing2D.DashStyle.DashDotDot
            Case 4
                MyPen.DashStyle = Drawing2D.DashStyle.Dot
        End Select
    End Sub
    Public Sub Rectangle(ByVal x1 As Double, ByVal y1 As Double, _
                          ByVal x2 As Double, ByVal y2 As Double, _
                          ByVal cl As System.Drawing.Brush, _
                          Optional ByVal pStyle As Integer = 0, _
                          Optional ByVal pWidth As Integer = 1)
        ' x2 and y2 are width and height in data units, not a corner; in the flipped frame a
        ' positive height grows upward from (x1, y1), as a bar does from its base.
        g.FillRectangle(cl, CSng(kx * x1), CSng(ky * y1), CSng(kx * x2), CSng(ky * y2))

    End Sub
    '1.rectangleへグラーディエント
    Public Sub RectangleGre(ByVal x1 As Double, ByVal y1 As Double, _
                          ByVal x2 As Double, ByVal y2 As Double, _
                          ByVal cl As System.Drawing.Drawing2D.LinearGradientBrush, _
                          Optional ByVal pStyle As Integer = 0, _
                          Optional ByVal pWidth As Integer = 1)
        g.FillRectangle(cl, CSng(kx * x1), CSng(ky * y1), CSng(kx * x2), CSng(ky * y2))

    End Sub
    Public Sub BackColor(ByRef pic As PictureBox, _
                         ByVal cl As System.Drawing.Drawing2D.LinearGradientBrush)
        ' The rectangle is in the transformed frame, so its corner sits at the current origin
        ' rather than at the picture's top-left.
        g.FillRectangle(cl, 0, 0, pic.Width, pic.Height)
    End Sub

End Class
Public Class Graph2
    Inherits Graph
    Public Sub New(ByRef pic As PictureBox, _
                   ByVal xmin As Single, ByVal xmax As Single, _
                   ByVal ymin As Single, ByVal ymax As Single, _
                   ByVal dx As Single, ByVal dy As Single, _
                   ByVal cl As System.Drawing.Drawing2D.LinearGradientBrush, _
                   Optional ByVal bBack As Boolean = True)
        MyBase.New(pic, xmin, xmax, ymin, ymax, dx, dy, cl, bBack)
    End Sub
    ''' <summary>
    ''' Markers are centred on the scaled point, and size is in pixels, so they keep their size at
    ''' any scale; CInt rounds the position to whole pixels. Index 7 draws nothing, and any unlisted
    ''' index draws the same plus sign as index 1.
    ''' </summary>
    Public Sub Plot(ByVal index As Integer, ByVal x As Double, ByVal y As Double, _
                        ByVal cl As Color, ByVal size As Integer)

        MyBrush.Color = cl
        MyPen.Color = cl
        Select Case index

            Case 1          '　linear 1
                g.DrawLine(MyPen, CInt(kx * x) - size, CInt(ky * y), CInt(kx * x) + size, CInt(ky * y))
                g.DrawLine(MyPen, CInt(kx * x), CInt(ky * y) + size, CInt(kx * x), CInt(ky * y) - size)
            Case 2          '　reverse 2
                g.DrawLine(MyPen, CInt(kx * x) - size, CInt(ky * y) - size, _
                                   CInt(kx * x) + size, CInt(ky * y) + size)
                g.DrawLine(MyPen, CInt(kx * x) - size, CInt(ky * y) + size, _
                                   CInt(kx * x) + size, CInt(ky * y) - size)
            Case 3          '　square  3
                g.DrawRectangle(MyPen, CInt(kx * x) - size, CInt(ky * y) - size, _
                                        2 * size, 2 * size)
            Case 4          '   square 2 4　blackpoints
                g.FillRectangle(MyBrush, CInt(kx * x) - size, CInt(ky * y) - size, _
                                          2 * size, 2 * size)
            Case 5          '   circle 5
                g.DrawEllipse(MyPen, CInt(kx * x) - size, CInt(ky * y) - size, _
                                      2 * size, 2 * size)
            Case 6          '   circle2 6  blackpoints
                g.FillEllipse(MyBrush, CInt(kx * x) - size, CInt(ky * y) - size, _
                                       2 * size, 2 * size)
            Case 7

            Case Else
                g.DrawLine(MyPen, CInt(kx * x) - size, CInt(ky * y), CInt(kx * x) + size, CInt(ky * y))
                g.DrawLine(MyPen, CInt(kx * x), CInt(ky * y) + size, CInt(kx * x), CInt(ky * y) - size)

        End Select
    End Sub
    ''' <summary>
    ''' Declared Overloads with the base signature, this hides the base method only for calls
    ''' through a Graph2 reference; through a Graph reference, index 5 draws nothing.
    ''' </summary>
    Public Overloads Sub Axis(ByVal x1 As Double, ByVal x2 As Double, _
                                ByVal y1 As Double, ByVal y2 As Double, _
                                ByVal cl As Color, ByVal index As Integer)

        Select Case index
            Case 1, 2, 3, 4 '直線、矩形、三角など　左下、左上、怪我右下、他
                MyBase.Axis(x1, x2, y1, y2, cl, index)
            Case 5          '矩形四角　左下座標は(x1,y1)、長座は(x2,y2-x1,y1)
                ' Unlike the other cases, cl is not applied here, so the outline uses whatever
                ' color MyPen last received.
                g.DrawRectangle(MyPen, CSng(kx * x1), CSng(ky * y1), CSng(kx * (x2 - x1)), CSng(ky * (y2 - y1)))
        End Select
    End Sub

    Public Overloads Sub Drawtext(ByVal s As String, ByVal x As Double, ByVal y As Double, _
                            ByVal cl As Color, ByVal myFont As Font, Optional ByVal x1 As Double = 0, Optional ByVal y1 As Double = 0)
        MyBrush.Color = cl 'Brush クラスは、色およびスタイルの指定を行います。
        g.ScaleTransform(1, -1)
        ' x1 and y1 are pixel offsets subtracted after scaling: x1 of 10 moves the text 10 pixels
        ' left, and a positive y1 moves it up.
        g.DrawString(s, myFont, MyBrush, kx * x - x1, -ky * y - y1)
        g.ScaleTransform(1, -1)
    End Sub
End Class
End Namespace
