<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The numeric and drawing rules the plots rest on: mdFFT, calcLog10, FuncGenerate's shapes,
''' Graph's aligned text, and the public helpers the program itself does not call (genSinWave, Graph3).
''' </summary>
Public Class HelpersTests

    <Fact>
    Public Sub CalcFFT_SineOfKCyclesPeaksAtBinK_AndShortInputMatchesHandResult()
        Dim n As Integer = 64
        Dim x(n) As Double, y(n) As Double, f(n) As Double
        For i = 0 To n - 1
            x(i) = Math.Sin(2 * Math.PI * 5 * i / n)
        Next
        calcFFT(x, y, n, -1)
        calcAbs(x, y, f, n / 2)
        Dim peak = Array.IndexOf(f, f.Max())
        Assert.Equal(5, peak)
        Assert.Equal(n / 2, f(5), 9)
        Assert.Equal(0.0, f(4), 9)

        ' {1, 2, 3, 4} transforms to {10, -2+2i, -2, -2-2i}.
        Dim a() As Double = {1, 2, 3, 4}, b(3) As Double
        calcFFT(a, b, 4, -1)
        Assert.Equal({10.0, -2.0, -2.0, -2.0}, a.Select(Function(v) Math.Round(v, 9)))
        Assert.Equal({0.0, 2.0, 0.0, -2.0}, b.Select(Function(v) Math.Round(v, 9)))
    End Sub

    <Fact>
    Public Sub CalcLog10_FloorsAtBaseAndTakesLogOfRatio()
        Dim x() As Double = {0.0005, 0.01, 5, 7}
        Call New Form1().calcLog10(x, 3, 0.005)
        Assert.Equal(0.0, x(0))
        Assert.Equal(Math.Log10(2), x(1), 12)
        Assert.Equal(3.0, x(2), 12)
        Assert.Equal(7.0, x(3))
    End Sub

    ''' <summary>
    ''' Delay 3 samples, 2 waves of M = 8 samples, A = 1, B = 0, as CalcSource calls it.
    ''' </summary>
    Private Shared Function Generate(ByVal shape As String, Optional ByVal fill As Double = 0) As Double()
        Dim x(32767) As Double
        For i = 0 To x.Length - 1
            x(i) = fill
        Next
        Call New Form1().FuncGenerate(shape, 3, 2, 1, 0, 0, 0, x, 8)
        Return x
    End Function

    <Fact>
    Public Sub FuncGenerate_EachPulserShapeStartsAfterTheDelay()
        Dim x = Generate("SPIKE")
        Assert.Equal({0.0, -1.0}, {x(2), x(3)})
        Assert.Equal(-Math.Exp(-1), x(3 + 8), 12)

        x = Generate("SQUARE")
        Assert.Equal({0.0, 0.0, -1.0, -1.0, -1.0, 0.0}, x.Skip(2).Take(6))

        x = Generate("STEP")
        Assert.Equal({0.0, 0.0, -1.0}, x.Skip(2).Take(3))
        Assert.Equal(-1.0, x(32767))

        x = Generate("COS")
        Assert.Equal({0.0, -1.0, -2.0}, {x(3), Math.Round(x(5), 12), x(7)})
        Assert.Equal(0.0, x(3 + 16))

        x = Generate("BURST")
        Assert.Equal({0.0, -1, -1, -1, -1, 0, 0, 0, 0, -1, -1, -1, -1, 0, 0, 0, 0, 0}, x.Skip(2).Take(18))

        ' EXP fills the wave's 16 samples after the delay, so 3 + 16 entries hold it.
        Dim exp(18) As Double
        Call New Form1().FuncGenerate("EXP", 3, 2, 1, 0, 0, 0, exp, 8)
        Assert.Equal({0.0, 1.0}, {exp(2), exp(3)})
        Assert.Equal(Math.Exp(-15 / 8), exp(18), 12)

        x = Generate("EXPSIN")
        Assert.Equal(0.0, x(3))
        Assert.Equal(Math.Exp(-0.25), x(3 + 2), 12)

        ' The Gaussian is centred on sample 8 of 16 and falls to 1/e at M/A = 8 samples from it.
        x = Generate("GAUSIANSIN")
        Assert.Equal(Math.Exp(-1 / 16), x(3 + 10), 12)

        ' At three quarters of the length the chirp runs at the base rate: 12 / 8 waves = 3π.
        x = Generate("CHIRPSIN")
        Assert.Equal(Math.Sin(0.5 * Math.PI * Math.Exp(-0.1)), x(3 + 2), 12)
        Assert.Equal(0.0, x(3 + 12), 9)
    End Sub

    <Fact>
    Public Sub FuncGenerate_ChirpSqrAndExtOverwriteWhereOtherShapesAdd()
        ' CHIRPSQR sets -1 on the positive half cycles and keeps what the others held.
        Dim x = Generate("CHIRPSQR", 0.5)
        Assert.Equal({0.0, -1.0}, {x(3), x(3 + 1)})
        Assert.Equal(0.5, x(3 + 6))

        ' EXT copies XEXT (empty until a wave is loaded) from index 0, without the delay.
        x = Generate("EXT", 0.5)
        Assert.All(x.Take(16), Sub(v) Assert.Equal(0.0, v))
        Assert.Equal(0.5, x(16))

        x = Generate("BURST", 0.5)
        Assert.Equal({-1.0, -0.5, 0.5}, {x(3), x(4), x(3 + 4)})
    End Sub

    <Fact>
    Public Sub GenSinWave_AddsASineStartingAtPhasePhi()
        Dim x() As Double = {1, 1, 1, 1}
        genSinWave(1, 2, 0, x, 4)
        Assert.Equal({1.0, 3.0, 1.0, -1.0}, x.Select(Function(v) Math.Round(v, 12)))
        genSinWave(1, 1, Math.PI / 2, x, 4)
        Assert.Equal({2.0, 3.0, 0.0, -1.0}, x.Select(Function(v) Math.Round(v, 12)))
    End Sub

    <Fact>
    Public Sub Graph3_DrawsLineAndBoxOntoAGivenGraphics()
        Using bmp As New Bitmap(100, 100), g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ' Pixels 10..90 both ways show data 0..10, with y growing upward.
            Dim gr As New Graph3(g, 10, 10, 90, 90, 0, 0, 10, 10)
            gr.DrawLine(0, 5, 10, 5, Color.Red, 1)
            gr.DrawBox(2, 2, 8, 8, Color.Blue, 1)
            ' Outside the frame nothing is drawn.
            gr.DrawLine(0, 20, 10, 20, Color.Green, 1)
            Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(50, 50).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(12, 50).ToArgb())
            For Each p In {New Point(26, 40), New Point(74, 60), New Point(40, 26), New Point(60, 74)}
                Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(p.X, p.Y).ToArgb())
            Next
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(50, 40).ToArgb())
            For y = 0 To 99
                Assert.NotEqual(Color.Green.ToArgb(), bmp.GetPixel(50, y).ToArgb())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Graph3_FillsItsFrameAndPutsCrossAxesEllipseAndTurnedTextAtTheirPoints()
        Using bmp As New Bitmap(200, 200), g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ' Pixels 50..150 both ways show data -5..5, so the origin is at pixel (100, 100).
            Dim gr As New Graph3(g, 50, 50, 150, 150, -5, -5, 5, 5)
            gr.ClearFrame(Color.Yellow)
            Assert.Equal({Color.Yellow.ToArgb(), Color.White.ToArgb()}, {bmp.GetPixel(149, 149).ToArgb(), bmp.GetPixel(160, 160).ToArgb()})
            gr.DrawAxis(-5, 5, -5, 5, Color.Black, 1, "+")
            Assert.Equal({Color.Black.ToArgb(), Color.Black.ToArgb()}, {bmp.GetPixel(70, 100).ToArgb(), bmp.GetPixel(100, 70).ToArgb()})
            ' Corners (-4, 4) and (4, -4) bound a circle of radius 40 pixels about the origin.
            gr.DrawEllipse(-4, 4, 4, -4, Color.Red, 1)
            Dim red = (From x In Enumerable.Range(0, 200) From y In Enumerable.Range(0, 200) Where bmp.GetPixel(x, y).ToArgb() = Color.Red.ToArgb() Select Math.Sqrt((x - 100) ^ 2 + (y - 100) ^ 2)).ToArray()
            Assert.InRange(red.Length, 100, 400)
            Assert.All(red, Sub(r) Assert.InRange(r, 38.0, 42.0))
            ' Turned 90 degrees, text from (2, 2), pixel (120, 80), runs down with its top to the left.
            gr.Drawtext("W", 2, 2, Color.Blue, 12, 90)
            Dim blue = From x In Enumerable.Range(100, 21) From y In Enumerable.Range(80, 21) Let c = bmp.GetPixel(x, y) Where c.B > 150 And c.R < 100 And c.G < 100
            Assert.InRange(blue.Count(), 10, 441)
        End Using
    End Sub

    <Fact>
    Public Sub Graph_PutsAlignedTextAtItsPoint()
        Using f = Shown()
            ' Data 0..10 both ways fill the box with no margins, so y = 8 lies a fifth of the way down.
            Dim gr As New Graph(f.PictureBox2, 0, 10, 0, 10, 0, 0)
            gr.Clear(Color.White)
            gr.Drawtext("WWW", 5, 8, Color.Red, 12, "TL")
            Dim box = Snap(f.PictureBox2), h = box.Height
            Dim red = From x In Enumerable.Range(0, box.Width) From y In Enumerable.Range(0, h) Let c = box.GetPixel(x, y) Where c.R > 150 And c.G < 100 And c.B < 100 Select y
            Assert.NotEmpty(red)
            Assert.All(red, Sub(y) Assert.InRange(y, h \ 5 - 2, h \ 5 + 30))
        End Using
    End Sub

End Class
