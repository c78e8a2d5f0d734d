' Simulates a chain of signal stages over a sampled wave, plots each stage in its own picture box,
' and can also plot the spectra of two chosen stages. Each stage keeps its samples in a form-level
' array of 32768 doubles created in New, at 64 samples per wave period. CalcAndDisp runs the
' stages in a fixed order because a stage reads the array filled by the one before it; for the
' stages here the path is XDI to XXI to XII to XAI. Stage parameters come from the form's text
' boxes, check boxes and radio buttons. The vertical plot range is either found again for each
' stage or reused through the shared Old_Max and Old_Min. bStartUpFlg blocks computing while the
' form is being built; Form1_Load clears it and runs the first pass, and Button2 runs the pass
' again.
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' The Text assignments in InitializeComponent raise the TextChanged handlers, which return
        ' while the flag is set; Form1_Load clears it.
        bStartUpFlg = True
        InitializeComponent()
        ' Each stage array holds 32768 samples (indices 0 to 32767). The stages write up to 64
        ' times the wave count from TextBox15, but some stages clear or scan the whole 32768.
        XX = New Double(32767) {} : XCR = New Double(32767) {} : XIP = New Double(32767) {}
        XOP = New Double(32767) {} : XDO = New Double(32767) {} : XCO = New Double(32767) {}
        XCI = New Double(32767) {} : XDI = New Double(32767) {} : XXI = New Double(32767) {}
        XII = New Double(32767) {} : XAI = New Double(32767) {} : XEXT = New Double(32767) {}
        ' Samples per wave period. CalcFFTs uses it to place the fundamental at bin NN/64, and the
        ' delays given in wave periods are multiplied by it to get sample counts.
        NoOfDataOfOneWave = 64
        ' Read once, at construction. The echo loops in CalcXtalInput and CalcXtalInternal use it
        ' as the number of delays to sum over.
        NoOfRepeat = Val(TextBox26.Text)
    End Sub

    ''' <summary>
    ''' The plots are drawn straight onto the boxes. Under Mono the boxes are repainted later, from
    ''' the message queue, which would wipe what is drawn after Refresh; so those repaints run here.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim chkRet As MsgBoxResult   '　チェック結果をうける変数
        Dim ps() As System.Diagnostics.Process  '　実行中のアプリケーション配列
        Dim psr As String    'アプリケーションの名称
        psr = System.Diagnostics.Process.GetCurrentProcess.ProcessName  '　実行中のアプリケーションのプロセス名を返す
        ps = System.Diagnostics.Process.GetProcessesByName(psr)     '　ローカルコンピュータ上で実行中のすべてのプロセス（アプリケーション）が返す
        ' Another process with the same name means a copy is already running. OK carries on as a
        ' second copy, and Cancel ends this one.
        If ps.Length > 1 Then       '　配列の数が１よりも大きいと
            chkRet = MsgBox("既に起動しています。" & Chr(13) _
            & "このまま続けますか？Yes" & Chr(13) _
            & "中止しますか？Cancel", _
            MsgBoxStyle.OkCancel, "選択")   '　メッセージBOXを表示
            If chkRet = vbCancel Then   '　"中止します"を選択すると
                End                     '　プログラムの実行を終了する
            End If
        End If

        If isDebug Then
            SaveAsToolStripMenuItem.Enabled = True
            ToolStripMenuItem3.Enabled = True
            LoadWaveToolStripMenuItem.Enabled = True
        Else
            ' Outside debug mode the two buttons are not removed; they are moved above the form's
            ' top edge, out of view.
            Button3.Top = -100 : Button4.Top = -100
        End If

        'MACアドレスの取得
        Dim strCommand As String
        Dim objNetWork As Object
        strCommand = "SELECT * FROM Win32_NetworkAdapter WHERE MACAddress IS NOT NULL"
        For Each objNetWork In GetObject("winmgmts:").ExecQuery(strCommand)

        Next
        ' Until this point Button2_Click and CalcFFTs return at once. The flag must be cleared
        ' before the first CalcAndDisp so the spectra can be computed.
        bStartUpFlg = False

        FormSizePosAdjust(150)
        Text = Text & "  (C)Contoso Acoustics Inc."
        ' Computes and draws every stage once, so the boxes are filled when the form first shows.
        CalcAndDisp()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If bStartUpFlg = True Then Exit Sub
        ' Reruns the whole chain, so any changed parameter is picked up by every stage and by the
        ' spectra.
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Computes and plots the magnitude spectra of two stage arrays, chosen by number in TextBox31
    ''' (drawn in PictureBox11) and TextBox32 (drawn in PictureBox12). A number outside 1 to 10
    ''' falls back to XX. Both spectra use the same length NN and the same linear or log choice from
    ''' CheckBox9.
    ''' </summary>
    Sub CalcFFTs()
        If bStartUpFlg = True Then Exit Sub

        Dim i As Integer
        Dim NN As Integer
        Dim Max As Double
        Dim Min As Double
        Dim WorkMax As Double

        Dim NNN As Integer

        NN = 32768
        NNN = Val(TextBox15.Text)
        ' Finds the largest power of two strictly below the shown sample count, so the transform
        ' covers only computed samples. For 10 waves, 640 samples give i=9 and NN=512.
        For i = 16 To 5 Step -1
            If 2 ^ i < NoOfDataOfOneWave * NNN Then Exit For
        Next i
        ' If the loop runs out, i ends at 4; i=5 means only one wave (64 samples) is shown. Fewer
        ' than two waves therefore give no spectrum, and both boxes keep their old plots.
        If i < 6 Then Exit Sub
        NN = 2 ^ i

        ' The VB bound makes these NN+1 long; only indices 0 to NN-1 are used.
        Dim X(NN) As Double
        Dim Y(NN) As Double
        Dim F(NN) As Double
        Dim LIN_LOG As String
        Dim GraphLabel As String

        For i = 0 To NN - 1
            Y(i) = 0
        Next i

        GraphLabel = "Source"
        Select Case Val(TextBox31.Text)
            Case 1
                For i = 0 To NN - 1
                    X(i) = XX(i)
                Next i
                GraphLabel = "FFT: Source"
            Case 2
                For i = 0 To NN - 1
                    X(i) = XCR(i)
                Next i
                GraphLabel = "FFT: Ro*Co Intg."
            Case 3
                For i = 0 To NN - 1
                    X(i) = XIP(i)
                Next i
                GraphLabel = "FFT: Pressure inside"
            Case 4
                For i = 0 To NN - 1
                    X(i) = XOP(i)
                Next i
                GraphLabel = "FFT: Pressure inside"
            Case 5
                For i = 0 To NN - 1
                    X(i) = XDO(i)
                Next i
                GraphLabel = "FFT: Out from Delay"
            Case 6
                For i = 0 To NN - 1
                    X(i) = XCO(i)
                Next i
                GraphLabel = "FFT: Out from Delay"
            Case 7
                For i = 0 To NN - 1
                    X(i) = XDI(i)
                Next i
                GraphLabel = "FFT: Out from Couplant"
            Case 8
                For i = 0 To NN - 1
                    X(i) = XXI(i)
                Next i
                GraphLabel = "FFT: Input from Delay"
            Case 9
                For i = 0 To NN - 1
                    X(i) = XII(i)
                Next i
                GraphLabel = "FFT: Charge"
            Case 10
                For i = 0 To NN - 1
                    X(i) = XAI(i)
                Next i
                GraphLabel = "FFT: Amp Input"
            Case Else
                For i = 0 To NN - 1
                    X(i) = XX(i)
                Next i
                GraphLabel = "FFT: Source"
        End Select
        If RadioButton4.Checked = True Then GraphLabel = "FFT dose not work well !!  " & GraphLabel

        Call calcFFT(X, Y, NN, -1)

        LIN_LOG = "LINEAR"
        ' Only the first NN/2 bins become magnitudes: the half of a real signal's transform up to
        ' the Nyquist bin.
        Call calcAbs(X, Y, F, NN / 2)
        Call Functions1.calcMaxMin(F, NN, Max, Min)
        ' Taken from the linear magnitudes. The log scale below sets its floor relative to this
        ' value.
        WorkMax = Math.Max(Math.Abs(Max), Math.Abs(Min))

        If CheckBox9.Checked = True Then
            ' The floor is one thousandth of the peak, so the log plot spans three decades.
            Call calcLog10(F, NN / 2, WorkMax / 1000)
            LIN_LOG = "LOG"
            Call Functions1.calcMaxMin(F, NN, Max, Min)
        End If

        If isDebug Then
            Call DrawDataCLEAR(PictureBox11, Color.White)
            ' N = 3*NN/64 and M = NN/64. At 64 samples per wave the fundamental falls on bin
            ' NN/64, so the plot runs up to the third harmonic. For NN=512 this gives M=8 and
            ' N=24.
            Call DrawFFT(PictureBox11, F, 3 * NN / NoOfDataOfOneWave, NN / NoOfDataOfOneWave, _
                Color.Black, "LINE", LIN_LOG, Max, Min, GraphLabel)
        Else

            Call DrawDataCLEAR(PictureBox11, Color.Khaki)
            Call DrawFFT(PictureBox11, F, 3 * NN / NoOfDataOfOneWave, NN / NoOfDataOfOneWave, _
                Color.Blue, "LINE", LIN_LOG, Max, Min, GraphLabel)
        End If

        ' The first calcFFT call received Y and may have written into it, so it is zeroed again. X
        ' is overwritten by the copy below.
        For i = 0 To NN - 1
            Y(i) = 0
        Next i
        Select Case Val(TextBox32.Text)
            Case 1
                For i = 0 To NN - 1
                    X(i) = XX(i)
                Next i
                GraphLabel = "FFT: Source"
            Case 2
                For i = 0 To NN - 1
                    X(i) = XCR(i)
                Next i
                GraphLabel = "FFT: Ro*Co Intg."
            Case 3
                For i = 0 To NN - 1
                    X(i) = XIP(i)
                Next i
                GraphLabel = "FFT: Pressure inside"
            Case 4
                For i = 0 To NN - 1
                    X(i) = XOP(i)
                Next i
                GraphLabel = "FFT: Pressure inside"
            Case 5
                For i = 0 To NN - 1
                    X(i) = XDO(i)
                Next i
                GraphLabel = "FFT: Out from Delay"
            Case 6
                For i = 0 To NN - 1
                    X(i) = XCO(i)
                Next i
                GraphLabel = "FFT: Out from Delay"
            Case 7
                For i = 0 To NN - 1
                    X(i) = XDI(i)
                Next i
                GraphLabel = "FFT: Out from Couplant"
            Case 8
                For i = 0 To NN - 1
                    X(i) = XXI(i)
                Next i
                GraphLabel = "FFT: Input from Delay"
            Case 9
                For i = 0 To NN - 1
                    X(i) = XII(i)
                Next i
                GraphLabel = "FFT: Charge"
            Case 10
                For i = 0 To NN - 1
                    X(i) = XAI(i)
                Next i
                GraphLabel = "FFT: Amp Input"
            Case Else
                For i = 0 To NN - 1
                    X(i) = XX(i)
                Next i
                GraphLabel = "FFT: Source"
        End Select
        Call calcFFT(X, Y, NN, -1)
        Call calcAbs(X, Y, F, NN / 2)
        Call Functions1.calcMaxMin(F, NN, Max, Min)
        WorkMax = Math.Max(Math.Abs(Max), Math.Abs(Min))

        ' LIN_LOG keeps its value from the first spectrum. That value matches here, because both
        ' spectra follow the same CheckBox9.
        If CheckBox9.Checked = True Then
            Call calcLog10(F, NN / 2, WorkMax / 1000)
            LIN_LOG = "LOG"
            Call Functions1.calcMaxMin(F, NN, Max, Min)
        End If

        If isDebug Then
            Call DrawDataCLEAR(PictureBox12, Color.White)
            Call DrawFFT(PictureBox12, F, 3 * NN / NoOfDataOfOneWave, NN / NoOfDataOfOneWave, _
                Color.Black, "LINE", LIN_LOG, Max, Min, GraphLabel)
        Else
            Call DrawDataCLEAR(PictureBox12, Color.Plum)
            Call DrawFFT(PictureBox12, F, 3 * NN / NoOfDataOfOneWave, NN / NoOfDataOfOneWave, _
                Color.Yellow, "LINE", LIN_LOG, Max, Min, GraphLabel)
        End If

        ' FFT End

    End Sub

    ''' <summary>
    ''' Turns the first N values into decades above base, with anything at or below base mapped to
    ''' 0. For a peak of 2.0 the base is 0.002, so 2.0 maps to 3, 0.02 maps to 1, and 0.001 maps to
    ''' 0.
    ''' </summary>
    Sub calcLog10(ByRef x() As Double, ByVal N As Integer, ByVal base As Double)
        Dim i As Integer

        For i = 0 To N - 1
            If x(i) < base Then x(i) = base
            x(i) = Math.Log10(x(i) / base)
            If x(i) < 0 Then x(i) = 0
        Next i
    End Sub

    ''' <summary>
    ''' Plots the first N spectrum bins in pic. It puts a harmonic tick every M bins and labels them
    ''' fo, 2fo and so on. Type "LINE" joins the points; any other value draws a bar from 0 for each
    ''' bin. max and min set the vertical range.
    ''' </summary>
    Sub DrawFFT(ByRef pic As PictureBox, ByRef xx() As Double, _
        ByVal N As Integer, ByVal M As Integer, ByVal cl As Color, _
        ByVal Type As String, ByVal LOG_LIN As String, _
        ByVal max As Double, ByVal min As Double, ByVal GraphLabel As String)

        Dim k As Integer
        Dim xPos As Integer
        Dim g As Graph
        Dim i As Double
        ' Works on a local copy of the first N bins; the caller's array is only read.
        Dim x(N) As Double

        For k = 0 To N - 1
            x(k) = xx(k)
        Next

        ' Pulls 0 into the range, so the axis and the bars start from zero.
        If min > 0 Then min = 0
        ' An all-zero trace gives a flat spectrum (NaN on the log scale) with no range to scale
        ' to, so it is left undrawn, as the time plots leave a zero trace.
        If Not (max > min) Then Exit Sub

        g = New Graph(pic, 0, N - 1, min, max, 20, 20)


        If LOG_LIN = "LOG" Then
            ' On the log scale each integer step is one decade, so one grid line is drawn per
            ' whole decade up to max.
            For k = 1 To Fix(max)
                g.Line(0, k, N, k, Color.LightGray, 1)
            Next k
        Else
            ' On the linear scale, grid lines are drawn at each quarter of the range.
            For i = (max - min) / 4 To max - min Step (max - min) / 4
                g.Line(0, i, N, i, Color.LightGray, 1)
            Next i
        End If

        ' Draws long ticks at multiples of M (harmonics) and short ticks at quarters of M. For
        ' M=8, long ticks fall at 8 and 16, and short ticks at 2, 4, 6, 10 and so on.
        For k = 1 To N - 1
            If k Mod (M) = 0 Then
                g.Line(k, -(max - min) / 40, k, 0, Color.Red, 1)
            ElseIf k Mod (M / 4) = 0 Then
                g.Line(k, -(max - min) / 80, k, 0, Color.Red, 1)
            End If

        Next k

        g.Axis(0, N - 1, min, max, Color.Black, 1, "T")

        If Type = "LINE" Then
            g.PutAPoint(0, x(0), cl, 1)
            For k = 0 To N - 2
                g.Line(k, x(k), k + 1, x(k + 1), cl, 1)
            Next k
        Else

            For k = 0 To N - 1
                g.Line(k, 0, k, x(k), cl, 1)
            Next k
        End If

        ' Allows about 40 pixels per label, then steps the label spacing in whole multiples of M
        ' until the N/M harmonics fit.
        xPos = Fix(pic.Width / 40)

        ' Worked examples for N/M=3. A 400-pixel box gives xPos=10, which is above 3, so every
        ' harmonic is labelled. An 80-pixel box gives xPos=2, which is not above 3 but is above
        ' 1.5, so every second harmonic is labelled.
        If xPos > N / M Then
            xPos = M
        ElseIf xPos > N / M / 2 Then
            xPos = 2 * M
        ElseIf xPos > N / M / 3 Then
            xPos = 3 * M
        ElseIf xPos > N / M / 4 Then
            xPos = 4 * M
        Else
            xPos = 5 * M
        End If

        g.Drawtext("fo", M, 0, Color.Green, 12, "TC", 0, 3)
        ' Labels "0" only when one fo spans more than 14 pixels, so it does not crowd the "fo"
        ' label.
        If (pic.Width / N * M) > 14 Then
            g.Drawtext("0", -5, 0, Color.Green, 12, "TC", 0, 3)
        End If
        For k = 0 To N Step xPos
            ' "fo" is already drawn at M, so only 2fo and higher are labelled here. xPos is a
            ' multiple of M, so every visited k passes the Mod test.
            If k Mod M = 0 And k > M Then
                g.Drawtext(Trim(Str((k / M))) & "fo", k, 0, Color.Red, 12, "TC", 0, 4)
            End If
        Next k

        g.Drawtext(GraphLabel, N - 1, 0, cl, 8, "TR", 0, 20)

    End Sub

    ''' <summary>
    ''' Runs every stage once, in order, and then the spectra. The order matters: CalcXtalInput
    ''' reads XDI, CalcXtalInternal reads the XXI it writes, and CalcAmpInput reads the resulting
    ''' XII.
    ''' </summary>
    Sub CalcAndDisp()
        Dim NN As Integer
        Dim i As Integer

        NN = Val(TextBox15.Text)
        ' Clears XX over the shown length before CalcSource runs.
        For i = 0 To NoOfDataOfOneWave * NN - 1
            XX(i) = 0
        Next i
        LargeScalePitch = Val(TextBox27.Text)
        Call CalcSource()
        Call CalcZoCo()
        Call CalcIntPress()
        Call CalcOutputPress()
        Call CalcDelayOutput()
        Call CalcCouplantOutput()
        Call CalcCouplantInput()
        Call CalcDelayInput()
        Call CalcXtalInput()
        Call CalcXtalInternal()
        Call CalcAmpInput()

        ' Comes last, so the spectra see the arrays just computed in this pass.
        If CheckBox4.Checked = True Then Call CalcFFTs()
    End Sub

    ''' <summary>
    ''' Forms the amplifier input from the charge trace XII. It takes sample-to-sample differences
    ''' with a leak, smooths them, and plots the result in PictureBox10.
    ''' </summary>
    Sub CalcAmpInput()
        Dim flush As Double
        Dim Max As Double, Min As Double
        Dim GrWidth As Integer
        Dim i As Integer
        Dim GraphTitle As String

        GraphTitle = "Amp. Input"
        If CheckBox5.Checked = True Then GraphTitle = ""

        flush = Val(TextBox14.Text)
        GrWidth = Val(TextBox15.Text)

        ' Clearing sets XAI(0)=0, the start value the recurrence builds on.
        For i = 0 To NoOfDataOfOneWave * GrWidth - 1
            XAI(i) = 0
        Next i
        For i = 1 To NoOfDataOfOneWave * GrWidth - 1
            ' A leaky accumulator of XII's differences, with factor 1-exp(-flush). With flush=0
            ' the factor is 0, so XAI is the plain difference. With a large flush the factor nears
            ' 1, so XAI follows XII(i)-XII(0). With flush=1 the factor is about 0.632.
            XAI(i) = XAI(i - 1) * (1 - System.Math.Exp(-flush)) + (XII(i) - XII(i - 1))
        Next i

        ' A trailing moving average over up to 4 samples, done in place. Running from the end
        ' means each average reads earlier samples that are not yet smoothed. Running forward
        ' would average already averaged values.
        For i = NoOfDataOfOneWave * GrWidth - 1 To 0 Step -1
            If i <> 0 Then
                If i = 1 Then
                    XAI(i) = (XAI(i - 1) + XAI(i)) / 2
                ElseIf i = 2 Then
                    XAI(i) = (XAI(i) + XAI(i - 1) + XAI(i - 2)) / 3
                Else
                    XAI(i) = (XAI(i) + XAI(i - 1) + XAI(i - 2) + XAI(i - 3)) / 4
                End If
            End If
        Next i

        ' With CheckBox2 the range is found from this trace and saved. Without it, the range last
        ' saved by any stage is reused, so the plots share one scale.
        If CheckBox2.Checked Then
            Call Functions1.calcMaxMin(XAI, NoOfDataOfOneWave * GrWidth, Max, Min)
            Old_Max = Max
            Old_Min = Min
        Else
            Max = Old_Max
            Min = Old_Min
        End If

        ' Show Input Amp. Data

        If isDebug Then
            Call DrawDataCLEAR(PictureBox10, Color.White)
        Else
            Call DrawDataCLEAR(PictureBox10, Color.LightGray)
        End If
        ' A flat zero range means there is nothing to scale, so the box is only cleared.
        If Max <> 0 Or Min <> 0 Then _
            Call DrawData(PictureBox10, XAI, 0, NoOfDataOfOneWave * GrWidth, _
                NoOfDataOfOneWave, Color.Black, _
                Max, Min, GraphTitle, 0, LargeScalePitch, Color.LightGray)

        ' END Show Input Amp. Data

    End Sub

    ''' <summary>
    ''' Forms the crystal's internal charge from XXI, the input it receives from the delay. Unless
    ''' CheckBox1 is set, it sums echoes weighted per round trip. It then integrates over a window
    ''' of Tpg+1 samples and plots XII in PictureBox9.
    ''' </summary>
    Sub CalcXtalInternal()
        Dim Tpg As Double
        Dim Max As Double, Min As Double
        Dim q As Integer
        Dim i As Integer, j As Double
        Dim C As Integer
        Dim B_ As Integer
        Dim GrWidth As Integer, RoundTrips As Double
        Dim flushT As Double
        Dim GraphTitle As String
        Dim GL_Max As Double, GL_Min As Double, CL_Max As Double, CL_Min As Double
        Dim CS_Max As Double
        Dim w1 As Double, w2 As Double

        Dim Work1(2 ^ 15) As Double

        GraphTitle = "X'tal Internal Pressure(Charge)"
        If CheckBox5.Checked = True Then GraphTitle = ""


        GL_Max = Val(TextBox19.Text)
        CL_Max = Val(TextBox2.Text)
        GL_Min = Val(TextBox5.Text)
        CL_Min = Val(TextBox8.Text)
        CS_Max = Val(TextBox11.Text)
        If RadioButton7.Checked Then
            GL_Min = Val(TextBox5.Text)
            CL_Min = Val(TextBox8.Text)
        ElseIf RadioButton8.Checked Then
            GL_Min = Val(TextBox5.Text)
            CL_Min = Val(TextBox11.Text)
        ElseIf RadioButton9.Checked Then
            GL_Min = Val(TextBox11.Text)
            CL_Min = Val(TextBox11.Text)
        End If


        GrWidth = Val(TextBox17.Text)
        q = Val(TextBox15.Text)

        ' Both weights have the form (a-b)/(a+b), which stays between -1 and 1 for positive
        ' inputs. Only GL_Min from the min pair enters them. For TextBox19=30, TextBox2=10 and
        ' GL_Min=20, w1=0.5 and w2=1/3, so each round trip scales by 1/6.
        w1 = (GL_Max - CL_Max) / (CL_Max + GL_Max)
        w2 = (GL_Min - CL_Max) / (GL_Min + CL_Max)

        If CheckBox6.Checked = True Then
            ' The delay is entered in wave periods. For example, 0.5 gives Tpg = 32 samples.
            Tpg = Val(TextBox28.Text) * NoOfDataOfOneWave
        Else
            Tpg = Val(TextBox3.Text) * NoOfDataOfOneWave
        End If

        ' Cleared over the whole array because XII is built by adding into it below.
        For i = 0 To 32767
            XII(i) = 0
        Next i

        ' With CheckBox1 set, XXI is passed on unchanged, with no echo sum.
        If CheckBox1.Checked Then
            For i = 0 To NoOfDataOfOneWave * q - 1
                Work1(i) = XXI(i)
            Next i
        Else
            ' NoOfRepeat is the number of delays over which echoes are summed.
            j = NoOfRepeat
            For i = 0 To NoOfDataOfOneWave * q - 1
                flushT = 0
                ' Every lag from 0 to Tpg*NoOfRepeat samples contributes, not only the echo
                ' instants, so the kernel is a decaying staircase. Lags that reach before index 0
                ' are skipped.
                For B_ = 0 To -Tpg * j Step -1
                    C = B_ + i
                    If C >= 0 Then
                        RoundTrips = (-B_) \ (2 * Tpg)
                        ' The lag d = -B_ is split into round trips of 2*Tpg samples. Each full
                        ' trip multiplies by w2*w1, and lags in the later half of a trip carry one
                        ' more w1. For Tpg=32 and d=100, RoundTrips=1 and 100 Mod 64=36>32, so the
                        ' weight is w1*(w2*w1).
                        Select Case (-B_) Mod (2 * Tpg) > Tpg
                            Case False
                                flushT = flushT + XXI(C) * (w2 * w1) ^ ((RoundTrips))
                            Case Else
                                flushT = flushT + XXI(C) * w1 * (w2 * w1) ^ ((RoundTrips))
                        End Select
                    End If
                Next
                Work1(i) = flushT
            Next i
        End If
        ' Each output sums the Tpg+1 latest samples of Work1. Work1 is a separate buffer, so the
        ' loop direction does not change the result.
        For i = NoOfDataOfOneWave * q - 1 To 0 Step -1
            For B_ = 0 To Tpg
                C = i - B_
                If C >= 0 Then
                    XII(i) = XII(i) + Work1(C)
                End If
            Next
        Next i

        ' The range is taken over the whole array. The samples past 64*q are zero, so at most they
        ' pull 0 into the range.
        If CheckBox2.Checked Then
            Call Functions1.calcMaxMin(XII, 32768, Max, Min)
            Old_Max = Max
            Old_Min = Min
        Else
            Max = Old_Max
            Min = Old_Min
        End If

        If isDebug Then
            Call DrawDataCLEAR(PictureBox9, Color.White)
        Else
            Call DrawDataCLEAR(PictureBox9, Color.LightYellow)
        End If
        If Max <> 0 Or Min <> 0 Then _
            Call DrawData(PictureBox9, XII, 0, NoOfDataOfOneWave * q, NoOfDataOfOneWave, _
                Color.Black, Max, Min, GraphTitle, 0, LargeScalePitch, Color.LightGray)

    End Sub

    ''' <summary>
    ''' Forms the crystal input XXI from XDI by summing echoes weighted per round trip. The sum is
    ''' scaled by the gain in TextBox23 and the factor w3, then plotted in PictureBox8. The three
    ''' radio buttons choose which values set GL_Min, CL_Min and the delay.
    ''' </summary>
    Sub CalcXtalInput()
        Dim Tpg As Double
        Dim Max As Double, Min As Double
        Dim q As Integer
        Dim i As Integer, j As Double
        Dim C As Integer
        Dim B_ As Integer
        Dim GrWidth As Integer, RoundTrips As Double
        Dim Gx1 As Double
        Dim GraphTitle As String
        Dim GL_Max As Double, GL_Min As Double, CL_Max As Double, CL_Min As Double
        Dim CS_Max As Double
        Dim w1 As Double, w3 As Double, flushT As Double
        Dim w2 As Double

        GraphTitle = "Input from Delay"
        If CheckBox5.Checked = True Then GraphTitle = ""


        GL_Max = Val(TextBox19.Text)
        CL_Max = Val(TextBox2.Text)
        GL_Min = Val(TextBox5.Text)
        CL_Min = Val(TextBox8.Text)
        CS_Max = Val(TextBox11.Text)
        If RadioButton7.Checked Then
            GL_Min = Val(TextBox5.Text)
            CL_Min = Val(TextBox8.Text)
            If CheckBox7.Checked = True Then
                Tpg = Val(TextBox29.Text) * NoOfDataOfOneWave
            Else
                Tpg = Val(TextBox4.Text) * NoOfDataOfOneWave
            End If
        ElseIf RadioButton8.Checked Then
            GL_Min = Val(TextBox5.Text)
            CL_Min = Val(TextBox11.Text)
            If CheckBox7.Checked = True Then
                Tpg = Val(TextBox29.Text) * NoOfDataOfOneWave
            Else
                Tpg = Val(TextBox4.Text) * NoOfDataOfOneWave
            End If
        ElseIf RadioButton9.Checked Then
            GL_Min = Val(TextBox11.Text)
            CL_Min = Val(TextBox11.Text)
            ' With RadioButton9 the delay is a single sample rather than a number of wave periods.
            Tpg = 1
        End If


        GrWidth = Val(TextBox17.Text)
        q = Val(TextBox15.Text)
        Gx1 = Val(TextBox23.Text)

        ' w3 = 2*CL_Max/(GL_Min+CL_Max) equals 1+w2. For CL_Max=10 and GL_Min=30, w2=-0.5 and
        ' w3=0.5.
        w1 = (CL_Min - GL_Min) / (CL_Min + GL_Min)
        w2 = (CL_Max - GL_Min) / (GL_Min + CL_Max)
        w3 = 2 * CL_Max / (GL_Min + CL_Max)
        ' Cleared over the whole array because the range search below scans all 32768 samples, not
        ' only the 64*q written here.
        For i = 0 To 32767
            XXI(i) = 0
        Next i
        j = NoOfRepeat

        For i = 0 To NoOfDataOfOneWave * q - 1
            flushT = 0
            For B_ = 0 To -Tpg * j Step -1
                C = B_ + i
                If C >= 0 Then
                    RoundTrips = (-B_) \ (2 * Tpg)
                    ' The round-trip weighting matches CalcXtalInternal, but here the later half
                    ' of a trip adds w1 alone. With RadioButton9 and a nonzero TextBox11, w1 is 0
                    ' and Tpg is 1, so only lags 0 and 1 keep weight 1 and all longer lags
                    ' vanish.
                    If (-B_) Mod (2 * Tpg) > Tpg Then
                        flushT = flushT + XDI(C) * w1 * (w1 * w2) ^ ((RoundTrips))
                    Else
                        flushT = flushT + XDI(C) * (w1 * w2) ^ ((RoundTrips))
                    End If
                End If
            Next
            ' Lag 0 has weight 1, so each output starts from XDI(i)*Gx1*w3, and earlier samples
            ' add to it as echoes.
            XXI(i) = flushT * Gx1 * w3
        Next i

        If CheckBox2.Checked Then
            Call Functions1.calcMaxMin(XXI, 32768, Max, Min)
            Old_Max = Max
            Old_Min = Min
        Else
            Max = Old_Max
            Min = Old_Min
        End If

        If isDebug Then
            Call DrawDataCLEAR(PictureBox8, Color.White)
        Else
            Call DrawDataCLEAR(PictureBox8, Color.YellowGreen)
        End If
        If Max <> 0 Or Min <> 0 Then _
            Call DrawData(PictureBox8, XXI, 0, NoOfDataOfOneWave * q, _
                NoOfDataOfOneWave, Color.Black, Max, Min, GraphTitle, 0, LargeScalePitch, Color.LightGray)

    End Sub
End Class
