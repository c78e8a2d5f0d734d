''' <summary>
''' Plots in data units on a PictureBox. Each drawing call multiplies coordinates by kx and ky, and
''' the Graphics transform adds the margins and flips y to point upward. The first constructor
''' derives scale and origin from the data limits, and the later drawing calls take data
''' coordinates. PutAPoint, LineTo and Line record the last point, so successive LineTo calls chain
''' into one trace. Drawing uses CreateGraphics, so the control does not keep it when it repaints,
''' and one pen and one brush are recoloured on every call.
''' </summary>
Public Class Graph
    ' フィールドの宣言
    Protected xOld As Single
    Protected yOld As Single
    ''' <summary>
    ''' Pixels per data unit. They are set by the first constructor or by SetScale and applied in
    ''' every drawing call before the Graphics transform.
    ''' </summary>
    Protected kx As Single
    Protected ky As Single
    Protected MyPen As New Pen(Color.Black, 1)
    Protected MyBrush As New SolidBrush(Color.Black)
    Protected g As Graphics

    ' コンストラクタ：図を描画するPictureBoxとサイズを渡す

    Public Sub New(ByRef pic As PictureBox, _
    ByVal xmin As Single, ByVal xmax As Single, ByVal ymin As Single, _
    ByVal ymax As Single, ByVal dx As Single, ByVal dy As Single)
        ' グラフの目盛マージン付きの設定

        g = pic.CreateGraphics()
        ' The data width fills the picture width less dx on each side. The height fills the
        ' picture height less dy above and 2·dy below. For a 260-pixel-high picture with dy = 20
        ' and y from -1 to 1, ky = 200 / 2 = 100.
        kx = (pic.Width - 2 * dx) / (xmax - xmin)
        ky = (pic.Height - 3 * dy) / (ymax - ymin)
        ' Together, the shift and flip send data y to row (H - 2·dy + ymin·ky) - ky·y. In the
        ' example, y = 1 lands on row 20 and y = -1 on row 220, and x = xmin lands on column dx.
        g.TranslateTransform(dx - xmin * kx, pic.Height - 2 * dy + ymin * ky)
        g.ScaleTransform(1, -1)
    End Sub

    Public Sub New(ByRef pic As PictureBox, _
 ByVal xmin As Single, ByVal xmax As Single, ByVal ymin As Single, _
 ByVal ymax As Single)
        ' kx and ky stay 0 and no transform is added, so SetScale must run before drawing;
        ' otherwise every point lands on the top-left pixel.
        g = pic.CreateGraphics()
    End Sub

    Public Sub SetScale(ByVal sx As Single, ByVal sy As Single)
        ' 拡大縮小スケールの変更
        kx = sx
        ky = sy
    End Sub

    Public Sub MoveOrign(ByVal dx As Single, ByVal dy As Single)
        ' オリジンの移動
        g.TranslateTransform(dx, dy)
    End Sub

    Public Sub Clear(ByVal cl As Color)
        ' 画面クリア
        g.Clear(cl)
    End Sub

    Public Sub Axis(ByVal x1 As Double, ByVal x2 As Double, _
    ByVal y1 As Double, ByVal y2 As Double, ByVal cl As Color, ByVal wl As Integer, ByVal index As String)
        ' 直線表記
        MyPen.Width = wl
        ' ProperCase makes a lowercase "t" or "l" match. A letter with no Case still sets the pen
        ' width but draws nothing.
        index = StrConv(index, VbStrConv.ProperCase)
        ' "T" draws the horizontal axis along y = 0 and the vertical one at x1. "L" puts the
        ' horizontal line at y1, "R" puts it at y2, and "+" crosses both lines at the origin.
        Select Case index
            Case "T"
                '  下に軸を描く

                MyPen.Color = cl
                g.DrawLine(MyPen, CInt(kx * x1), _
                CInt(ky * 0), CInt(kx * x2), CInt(ky * 0))
                ' 左に軸を描く
                g.DrawLine(MyPen, CInt(kx * x1), _
                CInt(ky * y1), CInt(kx * x1), CInt(ky * y2))

            Case "L"
                ' 下に軸を描く
                MyPen.Color = cl
                g.DrawLine(MyPen, CInt(kx * x1), _
                CInt(ky * y1), CInt(kx * x2), CInt(ky * y1))
                ' 左に軸を描く
                g.DrawLine(MyPen, CInt(kx * x1), _
                CInt(ky * y2), CInt(kx * x1), CInt(ky * y1))

            Case "R"
                ' 下に軸を描く
                MyPen.Color = cl
                g.DrawLine(MyPen, CInt(kx * x1), _
                CInt(ky * y2), CInt(kx * x2), CInt(ky * y2))
                ' 左に軸を描く
                g.DrawLine(MyPen, CInt(kx * x1), _
                CInt(ky * y2), CInt(kx * x1), CInt(ky * y1))

            Case "+"
                MyPen.Color = cl
                g.DrawLine(MyPen, _
                CInt(kx * x1), CInt(ky * 0), CInt(kx * x2), CInt(ky * 0))
                g.DrawLine(MyPen, _
                CInt(kx * 0), CInt(ky * y1), CInt(kx * 0), CInt(ky * y2))


        End Select
    End Sub

    Public Sub PutAPoint(ByVal x As Double, ByVal y As Double, _
    ByVal cl As Color, ByVal wl As Integer)
        ' 点を描く。サイズは一定
        MyBrush.Color = cl
        MyPen.Width = wl
        ' A filled 1×1 rectangle, so the dot is one pixel whatever the scale.
        g.FillRectangle(MyBrush, CInt(kx * x), CInt(ky * y), 1, 1)
        xOld = x : yOld = y
    End Sub

    Public Sub LineTo(ByVal x As Double, ByVal y As Double, _
            ByVal cl As Color, ByVal wl As Integer)
        ' 線分を描く。ひとつ前に描いた点と繋ぐ
        MyPen.Color = cl
        MyPen.Width = wl
        ' The segment starts at the previous PutAPoint, LineTo or Line end.
        g.DrawLine(MyPen, _
        CInt(kx * xOld), CInt(ky * yOld), CInt(kx * x), CInt(ky * y))
        xOld = x : yOld = y
    End Sub

    Public Sub Line(ByVal x1 As Double, ByVal y1 As Double, _
            ByVal x2 As Double, ByVal y2 As Double, _
            ByVal cl As Color, ByVal wl As Integer)
        ' 線分を描く。
        MyPen.Color = cl
        MyPen.Width = wl
        Dim X1a, X2a, Y1a, Y2a As Single
        ' Scaled coordinates are capped at ±1,000,000,000 before CInt so they stay inside the
        ' Integer range; for example, kx·x1 = 5e9 is drawn at 1e9. Line also records (x2, y2), so
        ' a following LineTo continues from its end.
        If kx * x1 > 1000000000 Then
            X1a = 1000000000
        ElseIf kx * x1 < -1000000000 Then
            X1a = -1000000000
        Else
            X1a = CInt(kx * x1)
        End If
        If kx * x2 > 1000000000 Then
            X2a = 1000000000
        ElseIf kx * x2 < -1000000000 Then
            X2a = -1000000000
        Else
            X2a = CInt(kx * x2)
        End If
        If ky * y1 > 1000000000 Then
            Y1a = 1000000000
        ElseIf ky * y1 < -1000000000 Then
            Y1a = -1000000000
        Else
            Y1a = CInt(ky * y1)
        End If
        If ky * y2 > 1000000000 Then
            Y2a = 1000000000
        ElseIf ky * y2 < -1000000000 Then
            Y2a = -1000000000
        Else
            Y2a = CInt(ky * y2)
        End If

        g.DrawLine(MyPen, X1a, Y1a, X2a, Y2a)
        xOld = x2 : yOld = y2
    End Sub


    Public Sub Drawtext(ByVal s As String, ByVal x As Double, ByVal y As Double, _
    ByVal cl As Color, ByVal fsize As Integer)
        ' テキストの描画
        Dim myFont As New Font("MS明朝", fsize, FontStyle.Regular)
        MyBrush.Color = cl

        ' The Graph's flip would mirror the text, so the y axis is flipped back for DrawString and
        ' restored afterwards, with y negated to reach the same point.
        g.ScaleTransform(1, -1)
        g.DrawString(s, myFont, MyBrush, CSng(kx * x), CSng(-ky * y))
        g.ScaleTransform(1, -1)
        myFont.Dispose()
    End Sub

    Public Sub Drawtext(ByVal s As String, ByVal x As Double, ByVal y As Double, _
    ByVal cl As Color, ByVal fsize As Integer, ByVal fAngle As Integer)
        ' テキストの描画 , テキスト角度
        Dim myFont As New Font("MS明朝", fsize, FontStyle.Regular)
        MyBrush.Color = cl

        g.ScaleTransform(1, -1)
        ' Moves the origin to the anchor and rotates there by fAngle degrees, clockwise on screen.
        ' Each step is then undone in reverse order, so later calls see the Graph's own transform.
        g.TranslateTransform(CSng(kx * x), CSng(-ky * y))
        g.RotateTransform(fAngle)

        g.DrawString(s, myFont, MyBrush, 0, 0)
        g.RotateTransform(-fAngle)
        g.TranslateTransform(CSng(-kx * x), CSng(ky * y))
        g.ScaleTransform(1, -1)
        myFont.Dispose()
    End Sub
    Public Sub Drawtext(ByVal s As String, ByVal x As Double, ByVal y As Double, _
        ByVal cl As Color, ByVal fsize As Integer, ByVal Align As String, _
        Optional ByVal xs As Single = 0, Optional ByVal ys As Single = 0)
        ' テキストの描画 , text文字列の左 "L"、中央 "C"、または右 "R" と
        ' 文字列の縦位置の上 "T"、下 "B"、中央 "C" を結合したもの (例..TL)
        ' として指定します。Align は既定で左上にテキストを配置します。
        Dim h, w As Single
        Dim font1 As New Font("System", fsize, FontStyle.Regular)
        MyBrush.Color = cl

        Dim xx As Single = CSng(kx * x)
        Dim yy As Single = CSng(-ky * y)
        ' Text size is estimated rather than measured: the height is fsize and the width is
        ' 0.8·fsize per character, so "ABC" at size 8 gives w = 19.2.
        h = fsize
        w = h * Len(s) * 0.8   '決め打ちだが横文字は、こんなもんだ


        g.ScaleTransform(1, -1)

        ' xs pushes the text away from a left or right anchor, and ys pushes it away from a top or
        ' bottom anchor. An unlisted code leaves the text's top-left corner at the point. "TR"
        ' with xs = 0 and ys = 15 puts the right edge at x and the top 15 pixels below y.
        Select Case Align   ' 位置合わせ
            Case "CL"
                xx = xx + xs : yy = yy - h / 2
            Case "CC"
                xx = xx - w / 2 : yy = yy - h / 2
            Case "CR"
                xx = xx - xs - w : yy = yy - h / 2

            Case "BL"
                xx = xx + xs : yy = yy - h - ys
            Case "BC"
                xx = xx - w / 2 : yy = yy - h - ys
            Case "BR"
                xx = xx - xs - w : yy = yy - h - ys
            Case "TL"
                xx = xx + xs : yy = yy + ys
            Case "TC"
                xx = xx - w / 2 : yy = yy + ys

            Case "TR"
                xx = xx - xs - w : yy = yy + ys
        End Select

        g.DrawString(s, font1, MyBrush, xx, yy)

        g.ScaleTransform(1, -1)
        font1.Dispose()
    End Sub
End Class
