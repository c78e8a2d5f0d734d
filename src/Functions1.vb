''' <summary>
''' Provides helpers for sampled signals: finding an array's extreme values, adding a sine wave into
''' an array, and plotting a stretch of an array through Graph. DrawData scales its vertical axis
''' between the min and max it is given, such as the values found by calcMaxMin. Its second form
''' also draws full-height marker lines at a regular spacing of ticks.
''' </summary>
Module Functions1

    Public Sub calcMaxMin( _
    ByRef x() As Double, ByVal N As Integer, _
    ByRef max As Double, ByRef min As Double)

        ' データの最大値、最小値を求める
        max = x(0) : min = x(0)
        ' The search is seeded with x(0), so N must be at least 1. N = 1 returns x(0) as both
        ' limits, and {3, -1, 5} with N = 3 gives max 5 and min -1.
        For i = 1 To N - 1
            If x(i) > max Then max = x(i)
            If x(i) < min Then min = x(i)
        Next i

    End Sub

    Public Sub genSinWave( _
        ByVal f As Double, _
        ByVal k As Double, _
        ByVal phi As Double, _
        ByRef x() As Double, _
        ByVal N As Short)

        ' 正弦波 k *sin(2πft + phi) 、ただし t = 0～1 を
        ' 周波数 f 、振幅 k、初期位相 phi のデジタル波形に変換し、
        ' 配列 x() に加算する。N はサンプル数。

        Dim n0 As Short
        Dim ww As Double

        ww = 2 * Math.PI * f
        ' Adds to x instead of overwriting it, so repeated calls sum into one waveform and the
        ' caller must clear x first. The N samples span one time unit, so f is the number of
        ' cycles; for example, f = 2 with N = 8 advances the phase by π/2 per sample.
        For n0 = 0 To N - 1
            x(n0) = x(n0) + k * Math.Sin(ww * n0 / N + phi)
        Next n0

    End Sub

#Region "描画"
    Public Sub DrawData(ByRef pic As System.Windows.Forms.PictureBox, ByRef x() As Double, ByVal S As Integer, ByVal N As Integer, ByVal M As Integer, ByVal cl As Color, ByVal max As Double, ByVal min As Double, ByVal GraphLabel As String)
        Dim c As New Graph(pic, 0, N - 1, min, max, 20, 20)
        Dim k As Integer
        Dim dt As Double
        ' Assigning M/4 to the Integer M rounds it, so ticks fall every quarter of M samples. For
        ' example, M = 64 gives red ticks at 0, 16, 32 and so on, each reaching (max - min)/80
        ' above and below y = 0.
        M = M / 4
        c.Axis(0, N - 1, min, max, Color.DarkGray, 1, "T")

        For k = 0 To CInt(N / M - 1)
            c.Line(k * M, -(max - min) / 80, k * M, (max - min) / 80, Color.Red, 1)
        Next
        ' Plots x(S) through x(S + N - 1), so the array needs at least S + N elements. PutAPoint
        ' sets the start point that the first LineTo joins.
        c.PutAPoint(0, x(0 + S), cl, 1)

        For k = 0 To N - 1
            dt = k
            c.LineTo(k, x(k + S), cl, 1)
        Next k

        ' An orange label sits 30 pixels below the axis at the right end, while other colours sit
        ' 15 pixels below, which keeps the two labels apart when traces overlap.
        If cl = Color.Orange Then
            c.Drawtext(GraphLabel, N - 1, 0, cl, 8, "TR", 0, 30)
        Else
            c.Drawtext(GraphLabel, N - 1, 0, cl, 8, "TR", 0, 15)
        End If

    End Sub

    Public Sub DrawData(ByRef pic As System.Windows.Forms.PictureBox, ByRef x() As Double, ByVal S As Integer, ByVal N As Integer, ByVal M As Integer, ByVal cl As Color, ByVal max As Double, ByVal min As Double, ByVal GraphLabel As String, ByVal NS As Integer, ByVal NN As Integer, ByVal cnn As Color)
        'ピッチあたりの目盛り描画対応
        Dim c As New Graph(pic, 0, N - 1, min, max, 20, 20)
        Dim k As Integer
        Dim dt As Double
        M = M / 4
        c.Axis(0, N - 1, min, max, Color.DarkGray, 1, "T")

        For k = 1 To CInt(N / M - 1)
            ' Every NN-th tick counted from tick NS becomes a full-height line in cnn from min to
            ' max; for example, NS = 2 and NN = 4 mark ticks 2, 6, 10 and so on. Ticks start at 1
            ' here, so none is drawn at x = 0.
            If (k - NS) Mod NN = 0 Then
                c.Line(k * M, max, k * M, min, cnn, 1)
            Else
                c.Line(k * M, -(max - min) / 80, k * M, (max - min) / 80, Color.Red, 1)
            End If
        Next
        c.PutAPoint(0, x(0 + S), cl, 1)

        For k = 0 To N - 1
            dt = k
            c.LineTo(k, x(k + S), cl, 1)
        Next k

        If cl = Color.Orange Then
            c.Drawtext(GraphLabel, N - 1, 0, cl, 8, "TR", 0, 30)
        Else
            c.Drawtext(GraphLabel, N - 1, 0, cl, 8, "TR", 0, 15)
        End If

    End Sub
#End Region

End Module
