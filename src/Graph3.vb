''' <summary>
''' Maps a rectangle of world coordinates onto a pixel rectangle of a Graphics surface, and draws
''' axes, frames, boxes, ellipses, points, lines and text there. The constructor computes the scale
''' factors kx and ky and the offsets zx and zy. PCnv applies them and writes its results to the
''' shared fields xx1, yy1, xx2 and yy2, which each drawing method reads straight after calling it.
''' Lx1 to Ly2 hold the pixel rectangle widened by 2, and most drawing methods skip a shape when a
''' converted point falls outside it. xOld and yOld keep the last end point, so PutAPoint and
''' DrawLineTo can join successive calls into one polyline.
''' </summary>
Public Class Graph3
    ''' <summary>
    ''' These hold the last converted end point. They are zero until PutAPoint, DrawLine or
    ''' DrawLineTo sets them.
    ''' </summary>
    Protected xOld, yOld As Single
    Protected zx, zy, xx1, xx2, yy1, yy2, Lx1, Lx2, Ly1, Ly2 As Single
    Protected kx, ky As Single
    Protected MyPen As New System.Drawing.Pen(System.Drawing.Color.Black, 1.0F)
    Protected MyBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Protected g As System.Drawing.Graphics
    '-----------------------------------------------
    '座標が見える時の処理（座標変換初期化）
    Public Sub New(ByRef f As System.Drawing.Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal xn1 As Single, ByVal yn1 As Single, ByVal xn2 As Single, ByVal yn2 As Single)
        MyBase.New()
        ' The widened rectangle lets a point lying exactly on the plot edge still pass the strict
        ' inside tests used by the drawing methods.
        Lx1 = x1 - 2
        Lx2 = x2 + 2
        Ly1 = y1 - 2
        Ly2 = y2 + 2
        g = f
        ' For example, x1=50, x2=450, xn1=0 and xn2=100 give kx=4. ky is negated so that a larger
        ' world y goes up the screen, because pixel y grows downward.
        kx = (x2 - x1) / (xn2 - xn1)
        ky = -(y2 - y1) / (yn2 - yn1)
        ' zx is the pixel x of world x=0, so in the example world x=10 maps to 50+40=90. zy puts
        ' world yn1 on the bottom pixel y2. With y1=20, y2=320, yn1=0 and yn2=10, ky is -30 and
        ' world y=10 maps to 320-300=20, the top.
        zx = x1 + (-xn1 * kx)
        zy = y2 + (-yn1 * ky)
    End Sub '座標設定
    '-----------------------------------------------
    '座標の変換
    Public Sub PCnv(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        ' Each value is clamped to ±1e9 before CInt, because CInt throws for values outside the
        ' Integer range (about ±2.1e9). CInt also rounds a .5 to the even neighbour.
        If zx + kx * x1 > 1000000000 Then
            xx1 = 1000000000
        Else
            If zx + kx * x1 < -1000000000 Then
                xx1 = -1000000000
            Else
                xx1 = CInt(zx + kx * x1)
            End If
        End If
        If zx + kx * x2 > 1000000000 Then
            xx2 = 1000000000
        Else
            If zx + kx * x2 < -1000000000 Then
                xx2 = -1000000000
            Else
                xx2 = CInt(zx + kx * x2)
            End If
        End If
        If zy + ky * y1 > 1000000000 Then
            yy1 = 1000000000
        Else
            If zy + ky * y1 < -1000000000 Then
                yy1 = -1000000000
            Else
                yy1 = CInt(zy + ky * y1)
            End If
        End If
        If zy + ky * y2 > 1000000000 Then
            yy2 = 1000000000
        Else
            If zy + ky * y2 < -1000000000 Then
                yy2 = -1000000000
            Else
                yy2 = CInt(zy + ky * y2)
            End If
        End If
    End Sub
    '-----------------------------------------------
    '座標の軸を表示する
    Public Sub DrawAxis(ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double, ByVal cl As Color, ByVal wl As Integer, ByVal index As String)
        Dim x, xw, y, yw As Single
        MyPen.Width = wl
        MyPen.Color = cl
        ' The corners are copied into locals because the next PCnv call overwrites xx1 to yy2.
        Call PCnv(x1, y1, x2, y2)
        x = xx1
        xw = xx2
        y = yy1
        yw = yy2
        ' xx1 and yy1 now give the origin, where "+" crosses its axes.
        Call PCnv(0, 0, 0, 0)
        ' ProperCase turns "t" into "T" and leaves "+" unchanged. Any index not listed below draws
        ' nothing.
        index = StrConv(index, VbStrConv.ProperCase, 0)
        Select Case index
            Case "T"
                ' "T" draws a horizontal line at world y=0 across the x range, and a vertical line
                ' at the x1 edge.
                g.DrawLine(MyPen, CInt(x), CInt(yy1), CInt(xw), CInt(yy1))
                g.DrawLine(MyPen, CInt(x), CInt(y), CInt(x), CInt(yw))
            Case "L"
                g.DrawLine(MyPen, CInt(x), CInt(y), CInt(xw), CInt(y))
                g.DrawLine(MyPen, CInt(x), CInt(yw), CInt(x), CInt(y))
            Case "R"
                g.DrawLine(MyPen, CInt(x), CInt(yw), CInt(xw), CInt(yw))
                g.DrawLine(MyPen, CInt(x), CInt(yw), CInt(x), CInt(y))
            Case "+"
                ' "+" draws both lines through the converted origin, xx1 and yy1.
                g.DrawLine(MyPen, CInt(x), CInt(yy1), CInt(xw), CInt(yy1))
                g.DrawLine(MyPen, CInt(xx1), CInt(y), CInt(xx1), CInt(yw))
        End Select
    End Sub
    '-----------------------------------------------
    '枠を表示する
    Public Sub DrawFrame(ByVal cl As Color, ByVal wl As Integer)
        MyPen.Color = cl
        MyPen.Width = wl
        ' DrawFrame uses only the widened rectangle, so it does not depend on the world mapping.
        g.DrawLine(MyPen, Lx1, Ly1, Lx1, Ly2)
        g.DrawLine(MyPen, Lx2, Ly1, Lx2, Ly2)
        g.DrawLine(MyPen, Lx1, Ly1, Lx2, Ly1)
        g.DrawLine(MyPen, Lx1, Ly2, Lx2, Ly2)
    End Sub
    '-----------------------------------------------
    '枠をクリア（フィルする）
    Public Sub ClearFrame(ByVal cl As Color)
        Using SolidBrush As New System.Drawing.SolidBrush(cl)
            g.FillRectangle(SolidBrush, Lx1, Ly1, Lx2 - Lx1, Ly2 - Ly1)
        End Using
    End Sub
    '-----------------------------------------------
    '箱を書く
    Public Sub DrawBox(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal cl As Color, ByVal wl As Integer)
        Call PCnv(x1, y1, x2, y2)
        ' The box is drawn only when all four converted coordinates lie strictly inside the
        ' widened rectangle. It is never clipped partly.
        If xx1 > Lx1 And xx1 < Lx2 And yy1 > Ly1 And yy1 < Ly2 And xx2 > Lx1 And xx2 < Lx2 And yy2 > Ly1 And yy2 < Ly2 Then
            MyPen.Color = cl
            MyPen.Width = wl
            g.DrawLine(MyPen, xx1, yy1, xx1, yy2)
            g.DrawLine(MyPen, xx2, yy1, xx2, yy2)
            g.DrawLine(MyPen, xx1, yy1, xx2, yy1)
            g.DrawLine(MyPen, xx1, yy2, xx2, yy2)
        End If
    End Sub
    '-----------------------------------------------

    '楕円を書く
    Public Sub DrawEllipse(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal cl As Color, ByVal wl As Integer)
        Call PCnv(x1, y1, x2, y2)
        If xx1 > Lx1 And xx1 < Lx2 And yy1 < Ly2 And yy1 > Ly1 And xx2 > Lx1 And xx2 < Lx2 And yy2 < Ly2 And yy2 > Ly1 Then
            MyPen.Color = cl
            MyPen.Width = wl
            ' Min and Abs are needed because flipping y makes yy1 greater than yy2 when y1<y2. For
            ' example, yy1=200 and yy2=100 give top 100 and height 100.
            g.DrawEllipse(MyPen, Math.Min(xx1, xx2), Math.Min(yy1, yy2), Math.Abs(xx2 - xx1), Math.Abs(yy2 - yy1))
        End If
    End Sub
    '-----------------------------------------------
    '点を打つ
    Public Sub PutAPoint(ByVal x As Double, ByVal y As Double, ByVal cl As Color, ByVal wl As Integer)
        ' Only the brush colour is set here, so the joining line uses whatever colour MyPen last
        ' had.
        MyBrush.Color = cl
        MyPen.Width = wl
        Call PCnv(x, y, 0, 0)
        If xx1 > Lx1 And xx1 < Lx2 And yy1 > Ly1 And yy1 < Ly2 Then
            ' Only the new point is tested, so the joining line may start from an old point
            ' outside the frame.
            g.DrawLine(MyPen, CInt(xOld), CInt(yOld), CInt(xx1), CInt(yy1))
            g.FillRectangle(MyBrush, CInt(xx1), CInt(yy1), 1, 1)
        End If
        ' xOld and yOld are updated even when the point is outside, so the next call joins from
        ' that point.
        xOld = xx1
        yOld = yy1
    End Sub
    '-----------------------------------------------
    '線を書く
    Public Sub DrawLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal cl As Color, ByVal wl As Integer)
        Call PCnv(x1, y1, x2, y2)
        MyPen.Color = cl
        MyPen.Width = wl
        If xx1 > Lx1 And xx1 < Lx2 And yy1 > Ly1 And yy1 < Ly2 And xx2 > Lx1 And xx2 < Lx2 And yy2 > Ly1 And yy2 < Ly2 Then
            g.DrawLine(MyPen, xx1, yy1, xx2, yy2)
        End If
        ' The end point is kept so that a following DrawLineTo continues from it.
        xOld = xx2
        yOld = yy2
    End Sub
    '-----------------------------------------------
    '点から線を書く
    Public Sub DrawLineTo(ByVal x As Double, ByVal y As Double, ByVal cl As Color, ByVal wl As Integer)
        MyPen.Color = cl
        MyPen.Width = wl
        Call PCnv(x, y, 0, 0)
        ' Unlike PutAPoint, this method requires both the previous point and the new point to be
        ' inside the frame.
        If xx1 > Lx1 And xx1 < Lx2 And yy1 > Ly1 And yy1 < Ly2 And xOld > Lx1 And xOld < Lx2 And yOld > Ly1 And yOld < Ly2 Then
            g.DrawLine(MyPen, CInt(xOld), CInt(yOld), CInt(xx1), CInt(yy1))
        End If
        xOld = xx1
        yOld = yy1
    End Sub
    '-----------------------------------------------
    '文字列を書く
    Public Sub Drawtext(ByVal s As String, ByVal x As Double, ByVal y As Double, ByVal cl As Color, ByVal fsize As Integer, ByVal Align As String, ByVal xs As Single, ByVal ys As Single)
        Dim font As System.Drawing.Font
        Dim width As Single
        Dim height As Single
        font = New System.Drawing.Font("System", fsize, FontStyle.Regular)
        MyBrush.Color = cl
        Call PCnv(x, y, 0, 0)
        height = fsize
        ' Width is estimated as fsize per character. For example, fsize 10 and "abc" give width
        ' 30.
        width = height * Len(s)

        ' The first letter (C, B or T) places the text centred on, above, or below the point. The
        ' second letter (L, C or R) places it right of, centred on, or left of the point. xs and
        ' ys are pixel gaps. Any other code puts the text's top-left at the point.
        Select Case Align
            Case "CL"
                xx1 = xx1 + xs
                yy1 = yy1 - height / 2
            Case "CC"
                xx1 = xx1 - width / 2
                yy1 = yy1 - height / 2
            Case "CR"
                xx1 = xx1 - xs - width
                yy1 = yy1 - height / 2
            Case "BL"
                xx1 = xx1 + xs
                ' For "BL", the text's bottom edge sits ys pixels above the point.
                yy1 = yy1 - height - ys
            Case "BC"
                xx1 = xx1 - width / 2
                yy1 = yy1 - height - ys
            Case "BR"
                xx1 = xx1 - xs - width
                yy1 = yy1 - height - ys
            Case "TL"
                xx1 = xx1 + xs
                yy1 = yy1 + ys
            Case "TC"
                xx1 = xx1 - width / 2
                yy1 = yy1 + ys
            Case "TR"
                xx1 = xx1 - xs - width
                yy1 = yy1 + ys
        End Select
        g.DrawString(s, font, MyBrush, xx1, yy1)
        ' Only the font created here is disposed. MyBrush stays owned by the instance.
        font.Dispose()
    End Sub

    '-----------------------------------------------
    '文字列を書く（角度指定付き）
    Public Sub Drawtext(ByVal s As String, ByVal x As Double, ByVal y As Double, ByVal cl As Color, ByVal fsize As Integer, ByVal fAngle As Integer)
        Dim font As New System.Drawing.Font("MS明朝", fsize, FontStyle.Regular)
        MyBrush.Color = cl
        Call PCnv(x, y, 0, 0)
        ' The text starts at the converted point and is turned by fAngle degrees about it.
        g.TranslateTransform(xx1, yy1)
        ' fAngle is in degrees. Because pixel y points down, a positive angle turns the text
        ' clockwise on screen.
        g.RotateTransform(fAngle)
        g.DrawString(s, font, MyBrush, 0, 0)
        ' Turning and moving back stops later drawing on this surface from being rotated.
        g.RotateTransform(-fAngle)
        g.TranslateTransform(-xx1, -yy1)
        font.Dispose()
    End Sub
End Class
