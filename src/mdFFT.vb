Module mdFFT

    ''' <summary>
    ''' In-place complex FFT of N points, N a power of two. x holds the real part and y the
    ''' imaginary part; ind = -1 is the forward transform, exp(-2πi nk/N), and +1 the backward one,
    ''' without the 1/N scaling. x and y need at least N elements.
    ''' </summary>
    Public Sub calcFFT( _
        ByRef x() As Double, ByRef y() As Double, _
        ByVal N As Integer, ByVal ind As Integer)

        Dim i, j, k, m, mh As Integer
        Dim wr, wi, tr, ti, theta As Double

        ' ビット反転の順に並べ替える
        j = 0
        For i = 0 To N - 2
            If i < j Then
                tr = x(i) : x(i) = x(j) : x(j) = tr
                ti = y(i) : y(i) = y(j) : y(j) = ti
            End If
            k = N \ 2
            Do While k <= j
                j = j - k
                k = k \ 2
            Loop
            j = j + k
        Next i

        ' バタフライ演算：長さ m の変換を 2, 4, 8 ... N と重ねる
        m = 2
        Do While m <= N
            mh = m \ 2
            theta = ind * 2 * Math.PI / m
            For i = 0 To mh - 1
                wr = Math.Cos(theta * i)
                wi = Math.Sin(theta * i)
                For k = i To N - 1 Step m
                    j = k + mh
                    tr = wr * x(j) - wi * y(j)
                    ti = wr * y(j) + wi * x(j)
                    x(j) = x(k) - tr
                    y(j) = y(k) - ti
                    x(k) = x(k) + tr
                    y(k) = y(k) + ti
                Next k
            Next i
            m = m * 2
        Loop

    End Sub

    ''' <summary>
    ''' Writes the magnitudes Sqrt(x² + y²) of the first N points into f.
    ''' </summary>
    Public Sub calcAbs( _
        ByRef x() As Double, ByRef y() As Double, _
        ByRef f() As Double, ByVal N As Integer)

        For i = 0 To N - 1
            f(i) = Math.Sqrt(x(i) * x(i) + y(i) * y(i))
        Next i

    End Sub

End Module
