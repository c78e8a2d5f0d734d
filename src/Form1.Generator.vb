' Builds test waveforms into a caller-supplied sample array and handles the form's numeric
' parameter boxes, buttons and resize layout. FuncGenerate zeroes the delay region and then, for
' most shapes, adds one shape onto whatever the array already holds, so repeated calls stack
' signals. Each parameter box follows one pattern: KeyUp or MouseWheel rewrites the text, and the
' resulting TextChanged clamps it and calls CalcAndDisp to recompute and redraw. Resize relays the
' twelve picture boxes before recalculating. Handlers that check bStartUpFlg do nothing while it
' is True, so the form can be set up without triggering recalculation.
Imports System.Media

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox

#Region "開始方法"
    ''' <summary>
    ''' While True, the Resize, CheckBox1, TextChanged and MouseWheel handlers here return at once,
    ''' so no layout or recalculation runs; the KeyUp handlers do not check it.
    ''' </summary>
    Dim bStartUpFlg As Boolean
#End Region

#Region "関数発生器"
    ''' <summary>
    ''' Source samples for the "EXT" shape. It must hold at least T1*M values, because FuncGenerate
    ''' reads indices 0 through T1*M-1.
    ''' </summary>
    Dim XEXT() As Double                                            '外部入力波形
    ''' <summary>
    ''' M is the number of samples per cycle and NumberOfLamda the cycle count, so most shapes write
    ''' T1*M samples starting at index L1. B shifts the phase in samples and A sets the decay or
    ''' sweep rate. The array x must reach index L1+T1*M-1, and it must reach 32767 for STEP and
    ''' SPIKE.
    ''' </summary>
    Sub FuncGenerate(ByVal sType As String, ByVal Delay As Double, ByVal NumberOfLamda As Double, ByVal A As Double, ByVal B As Double, ByVal C As Double, ByVal D As Double, ByRef x() As Double, ByVal M As Int16)
        'Delay:				遅れ（初期）時間
        'sType:             関数発生発生器形状
        'NumberOfLamda:     繰り返し数（実測値）（単位なし）

        Dim L1 As Int32, i As Int32, j As Int32                        'L1整数に変換したDelay
        Dim T1 As Int32
        Dim SHT(16), FR As Double, H As Double, SHT2(16) As Double      'ピンクノイズ

        ' CType rounds to the nearest integer with ties to even, so a Delay of 2.5 gives 2 and 3.5
        ' gives 4.
        L1 = CType(Delay, Integer)                                      'Double型整数型へ
        T1 = CType(NumberOfLamda, Integer)
        ' Indices 0 through L1 inclusive are cleared. x(L1) is the first sample of the shape, so
        ' it starts from zero. Samples past L1 keep their earlier contents, which the adding cases
        ' build on.
        For I = 0 To L1
            x(I) = 0
        Next

        Select Case sType
            Case "EXT"
                ' EXT ignores the delay: it overwrites from index 0, including the region just
                ' cleared, and returns without reaching the other cases.
                For I = 0 To (T1 * M - 1) Step 1
                    x(I) = XEXT(I)
                Next I
                Exit Sub
            Case "PINK"                                     'ピンクノイズ
                For j = 0 To 15
                    SHT2(j) = 0
                Next
                ' The sixteen stage coefficients run from SHT(15)=0.5 down by a factor of 4 per
                ' stage: 0.125, 0.03125 and so on, down to 0.5*0.25^15 at SHT(0).
                SHT(15) = 0.5
                For J = 15 To 1 Step -1
                    SHT(J - 1) = SHT(J) * 0.25
                Next
                FR = 0
                ' Seeding from the system timer makes each call produce a different noise
                ' sequence.
                Randomize()
                For I = 0 To (T1 * M - 1) Step 1
                    ' Rnd returns values in [0,1), so H starts each sample uniform in [-1,1).
                    H = 2 * Rnd() - 1
                    For J = 0 To 15
                        ' Each stage is a one-pole low-pass with its own coefficient. Its state
                        ' carries over between samples, and H is then averaged with the stage
                        ' output before feeding the next stage.
                        SHT2(J) = H * SHT(J) + SHT2(J) * (1 - SHT(J))
                        H = (H + SHT2(J)) * 0.5
                    Next
                    ' FR is a further smoothing, 3/4 of the new value plus 1/4 of the previous
                    ' output. FR was reset to 0 before the loop.
                    FR = 3 / 4 * H + 1 / 4 * FR             'なまらせ
                    x(I + L1) = x(I + L1) + (FR)        '積み重ね
                Next

            Case "WHITE"
                Randomize()
                For i = 0 To (T1 * M - 1) Step 1
                    x(i + L1) += (2 * Rnd() - 1)
                Next
            Case "COS"
                For I = 0 To (T1 * M - 1) Step 1
                    ' Subtracting 1 shifts the cosine into [-2,0], so with B=0 the first added
                    ' sample is cos(0)-1 = 0.
                    x(i + L1) = x(i + L1) - 1 + Math.Cos((I + B) * 2 * Math.PI / M)   'コサイン　値１の処理お checked
                Next
            Case "SINS"
                For I = 0 To (T1 * M - 1) Step 1
                    ' The shape is the fundamental plus a 0.7 third harmonic (6π/M) and a 0.3
                    ' fourth harmonic (8π/M). Delay/6 and Delay/12 shift the phase of the
                    ' fundamental and the fourth harmonic only.
                    x(i + L1) += (Math.Sin((I + B + Delay / 6) * 2 * Math.PI / M) + 0.7 * Math.Sin((I + B) * 6 * Math.PI / M) + 0.3 * Math.Sin((I + B + Delay / 12) * 8 * Math.PI / M))
                Next
            Case "SIN"                                                                                'サインうぇーぶ
                For I = 0 To (T1 * M - 1) Step 1
                    x(i + L1) += (Math.Sin((I + B) * 2 * Math.PI / M))                'サインウェーブ　加算式
                Next

            Case "STEP"
                ' STEP ignores T1 and runs to index 32767. Only I > B adds -1, so with B=10 and
                ' L1=5 the first -1 lands at x(16).
                For I = 0 To 32767 - L1 Step 1
                    If I > B Then                                       'パラメータBの点でステップ状に０より－１へ遷移する
                        x(I + L1) += (-1)
                    End If
                Next

            Case "SPIKE"
                ' With A=20 and M=100, I=5 gives -exp(-1) ≈ -0.368. Like STEP, this runs to index
                ' 32767 regardless of T1.
                For I = 0 To 32767 - L1 Step 1 '０より－１へ減衰（Exp(-At)のA=200,100,...20)
                    x(i + L1) += (-Math.Exp(-A * I / M))
                Next
            Case "SQUARE"
                ' Only a single half-cycle is produced. With M=100 and B=10, indices L1+11 through
                ' L1+49 get -1, which is 39 samples, and the shape does not repeat over T1 cycles.
                For I = 0 To (M / 2 - 1) Step 1 'フルサイクルでパルスの半分が-1として出力される
                    If I > B Then
                        x(i + L1) += (-1)
                    End If
                Next

            Case "BURST"
                For I = 0 To (T1 * M - 1) Step 1
                    ' With M=100, positions 0 to 49 of each cycle add -1 and positions 50 to 99
                    ' add nothing, giving a 0/-1 pulse train.
                    If I Mod M < M / 2 Then
                        x(i + L1) += (-1)
                    End If
                Next

            Case "BURSTPM"
                For I = 0 To (T1 * M - 1) Step 1
                    ' B is a Double, so the Mod is floating-point. B shifts which samples fall in
                    ' the +1 half.
                    If (I + B) Mod M < M / 2 Then
                        x(i + L1) += (1)
                    Else
                        x(i + L1) += (-1)
                    End If
                Next
            Case "EXP"
                For I = 0 To (T1 * M - 1) Step 1
                    ' The value is 1 at the first sample and falls by a factor of e every M/A
                    ' samples, for example every 5 samples with M=100 and A=20.
                    x(i + L1) += (Math.Exp(-A * I / M))
                Next
            Case "EXPSIN"
                For I = 0 To (T1 * M - 1) Step 1
                    x(i + L1) += (Math.Exp(-A * I / M) * Math.Sin(2 * Math.PI * (I + B) / M))
                Next
            Case "CHIRPSIN"
                For I = 0 To (T1 * M - 1) Step 1
                    ' With N=T1*M, the phase multiplier exp((A/100)(I-3N/4)) equals 1 at I=3N/4.
                    ' For positive A it is below 1 before that point and above 1 after. For
                    ' example, N=400 gives the crossover at I=300.
                    x(i + L1) += Math.Sin(((I + B) / M * Math.Exp((A / 100) * (I - ((T1 * M) * 3) / 4))) * (Math.PI * 2))
                Next

            Case "CHIRPSQR"
                For I = 0 To (T1 * M - 1) Step 1
                    FR = Math.Sin(((I + B) / M * Math.Exp((A / 100) * (I - ((T1 * M) * 3) / 4))) * (Math.PI * 2))
                    If FR > 0 Then
                        ' Unlike the other cases this assigns rather than adds. Samples where the
                        ' sine is positive become -1, and the rest keep whatever x already held.
                        x(I + L1) = -1
                    End If
                Next

            Case "GAUSIANSIN"                                                             'ガウシァンサイン関数
                For I = 0 To (T1 * M - 1) Step 1
                    ' The Gaussian envelope is centred at I=N/2 (N=T1*M) and drops to exp(-1)
                    ' where |I-N/2| = M/A, so a larger A gives a narrower burst.
                    x(i + L1) += (Math.Exp(-((A / M * (I - (T1 * M) / 2)) ^ 2)) * Math.Sin(2 * Math.PI * (I + B) / M))
                Next
        End Select
    End Sub

#End Region

#Region "画面描画コマンドボタン"

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The started process is kept in Process1, and its Id is appended to the form title in
        ' hexadecimal.
        Process1 = Process.Start("Calc.exe")                            ' Calc.exeを呼び出した.
        Me.Text = Me.Text & String.Format(" Calc ID={0:X}", Process1.Id)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        DrawDataCLEAR(PictureBox1, Color.Cyan)
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' A Graph is built over PictureBox2 and cleared in red; nothing else is drawn here.
        Dim tPic As New Graph(PictureBox2, 0, 10, 0.0, 10.0, 1.0, 1.0)
        tPic.Clear(Color.Red)
    End Sub
#End Region

#Region "入力値の調整"


    Private Sub TextBox14_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyUp
        If e.KeyCode = Keys.Up Then
            ' Up and Down step by 0.01, PageUp and PageDown by 1. Str puts a leading space before
            ' positive numbers, which Val skips when reading the text back.
            TextBox14.Text = Str(0.01 + Val(TextBox14.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox14.Text = Str(1.0 + Val(TextBox14.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox14.Text = Str(-0.01 + Val(TextBox14.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox14.Text = Str(-1.0 + Val(TextBox14.Text))
        End If

        ' The value is clamped to 0.001–999.999. Each Text assignment raises TextChanged, which
        ' applies the same limits and recalculates.
        If Val(TextBox14.Text) < 0.001 Then
            TextBox14.Text = "0.001"
        End If
        If Val(TextBox14.Text) > 999.999 Then
            TextBox14.Text = "999.999"
        End If
    End Sub

    Private Sub TextBox14_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseWheel
        Dim myD As Double
        If bStartUpFlg Then Exit Sub                            '起動中

        myD = Val(TextBox14.Text)
        ' The step per notch depends on the current decade. e.Delta is 120 per notch, so 0.5 moves
        ' by 0.01 to 0.51, 5 by 0.1, 50 by 1, 500 by 10, and values above 700 by 100. The step
        ' grows tenfold at 0.7, 7 and 70.
        If Math.Abs(myD) <= 0.0007 Then
            myD = myD + e.Delta / 12000000
        ElseIf Math.Abs(myD) <= 0.007 Then
            myD = myD + e.Delta / 1200000
            ' The result is rounded to the step's decimal place with CLng, which rounds ties to
            ' even, so accumulated binary error does not show in the text.
            myD = CLng(10000 * myD) * 0.0001
        ElseIf Math.Abs(myD) <= 0.07 Then
            myD = myD + e.Delta / 120000
            myD = CLng(1000 * myD) * 0.001
        ElseIf Math.Abs(myD) <= 0.7 Then
            myD = myD + e.Delta / 12000
            myD = CLng(100 * myD) * 0.01
        ElseIf Math.Abs(myD) <= 7 Then
            myD = myD + e.Delta / 1200
            myD = CLng(10 * myD) * 0.1
        ElseIf Math.Abs(myD) <= 70 Then
            myD = myD + e.Delta / 120
            myD = CLng(myD)
        ElseIf Math.Abs(myD) <= 700 Then
            myD = myD + e.Delta / 12
            ' Integer division truncates to the tens, so 505 plus one notch (515) becomes 510.
            myD = (CLng(myD) \ 10) * 10
        Else
            myD = myD + e.Delta / (12 / 10)
            myD = (CLng(myD) \ 100) * 100
        End If
        If myD < 0.001 Then                      ' 最小
            myD = 0.001
        End If
        If myD > 999.999 Then
            myD = 999.999
        End If
        ' Three decimals are shown, so the unrounded 0.0007-range branch shows at most three
        ' places. That value is already raised to 0.001 by the clamp above.
        TextBox14.Text = Format(myD, "0.000")
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        If bStartUpFlg Then Exit Sub                            '起動中

        ' Assigning Text here re-enters this handler once. The clamped value passes both checks,
        ' so CalcAndDisp runs twice for one clamp.
        If Val(TextBox14.Text) < 0.001 Then
            TextBox14.Text = "0.001"
        End If
        If Val(TextBox14.Text) > 999.999 Then
            TextBox14.Text = "999.999"
        End If
        ' Refresh repaints the form before the calculation, which may take a while.
        Me.Refresh()
        Call CalcAndDisp()
    End Sub

#End Region

#Region "入力値の調整"
    ''' <summary>
    ''' Same stepping and clamping scheme as TextBox14.KeyUp.
    ''' </summary>
    Private Sub TextBox13_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox13.Text = Str(0.01 + Val(TextBox13.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox13.Text = Str(1.0 + Val(TextBox13.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox13.Text = Str(-0.01 + Val(TextBox13.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox13.Text = Str(-1.0 + Val(TextBox13.Text))
        End If

        If Val(TextBox13.Text) < 0.001 Then
            TextBox13.Text = "0.001"
        End If
        If Val(TextBox13.Text) > 999.999 Then
            TextBox13.Text = "999.999"
        End If
    End Sub

    ''' <summary>
    ''' Same decade-dependent stepping as TextBox14.MouseWheel, with the same 0.001–999.999 limits
    ''' and three-decimal display.
    ''' </summary>
    Private Sub TextBox13_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox13.MouseWheel
        Dim myD As Double
        If bStartUpFlg Then Exit Sub                            '起動中

        myD = Val(TextBox13.Text)
        If Math.Abs(myD) <= 0.0007 Then
            myD = myD + e.Delta / 12000000
        ElseIf Math.Abs(myD) <= 0.007 Then
            myD = myD + e.Delta / 1200000
            myD = CLng(10000 * myD) * 0.0001
        ElseIf Math.Abs(myD) <= 0.07 Then
            myD = myD + e.Delta / 120000
            myD = CLng(1000 * myD) * 0.001
        ElseIf Math.Abs(myD) <= 0.7 Then
            myD = myD + e.Delta / 12000
            myD = CLng(100 * myD) * 0.01
        ElseIf Math.Abs(myD) <= 7 Then
            myD = myD + e.Delta / 1200
            myD = CLng(10 * myD) * 0.1
        ElseIf Math.Abs(myD) <= 70 Then
            myD = myD + e.Delta / 120
            myD = CLng(myD)
        ElseIf Math.Abs(myD) <= 700 Then
            myD = myD + e.Delta / 12
            myD = (CLng(myD) \ 10) * 10
        Else
            myD = myD + e.Delta / (12 / 10)
            myD = (CLng(myD) \ 100) * 100
        End If
        If myD < 0.001 Then                      ' 最小
            myD = 0.001
        End If
        If myD > 999.999 Then
            myD = 999.999
        End If
        TextBox13.Text = Format(myD, "0.000")
    End Sub

    ''' <summary>
    ''' Clamps and recalculates as TextBox14.TextChanged does.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If bStartUpFlg Then Exit Sub                            '起動中

        If Val(TextBox13.Text) < 0.001 Then
            TextBox13.Text = "0.001"
        End If
        If Val(TextBox13.Text) > 999.999 Then
            TextBox13.Text = " 999.999"
        End If
        Me.Refresh()
        Call CalcAndDisp()
    End Sub

#End Region

#Region "フォームリサイズ"

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If bStartUpFlg Then Exit Sub                            '起動中

        ' Layout is recomputed before CalcAndDisp, so the recalculation runs with the new box
        ' sizes.
        Call FormSizePosAdjust(150)                     'フォームを調整
        Me.Refresh()
        Call CalcAndDisp()
    End Sub


    Sub FormSizePosAdjust(ByVal TopPos As Single)
        Dim sDivide As Single
        Dim IntButtomPos As Single
        ' IntButtomPos starts at 0, so after this it holds Button2's bottom edge plus an 8-pixel
        ' gap. The picture grid starts there.
        IntButtomPos += Button2.Top + Button2.Height + 8
        ' The space below the buttons, minus 36 pixels of margin, is split into six rows with 2
        ' pixels removed for spacing. A form 800 high with the grid starting at 100 gives
        ' (800-100-36)/6-2 ≈ 108.7.
        sDivide = (Me.Height - IntButtomPos - 28 - 8) / 6 - 2

        PictureBox1.Left = 2
        PictureBox2.Left = 2
        PictureBox3.Left = 2
        PictureBox4.Left = 2
        PictureBox5.Left = 2
        ' The right column starts at half of (Width-16) plus 2. A form 816 wide puts it at x=402,
        ' and each column is then 398 wide.
        PictureBox6.Left = (Me.Width - 16) / 2 + 2
        PictureBox7.Left = (Me.Width - 16) / 2 + 2
        PictureBox8.Left = (Me.Width - 16) / 2 + 2
        PictureBox9.Left = (Me.Width - 16) / 2 + 2
        PictureBox10.Left = (Me.Width - 16) / 2 + 2
        PictureBox11.Left = 2
        PictureBox12.Left = (Me.Width - 16) / 2 + 2


        PictureBox1.Width = (Me.Width - 16) / 2 - 2
        PictureBox2.Width = (Me.Width - 16) / 2 - 2
        PictureBox3.Width = (Me.Width - 16) / 2 - 2
        PictureBox4.Width = (Me.Width - 16) / 2 - 2
        PictureBox5.Width = (Me.Width - 16) / 2 - 2
        PictureBox6.Width = (Me.Width - 16) / 2 - 2
        PictureBox7.Width = (Me.Width - 16) / 2 - 2
        PictureBox8.Width = (Me.Width - 16) / 2 - 2
        PictureBox9.Width = (Me.Width - 16) / 2 - 2
        PictureBox10.Width = (Me.Width - 16) / 2 - 2
        PictureBox11.Width = (Me.Width - 16) / 2 - 2
        PictureBox12.Width = (Me.Width - 16) / 2 - 2

        ' Each row sits sDivide+2 below the previous one. Boxes 1–5 and 11 fill the left column
        ' top to bottom, and 6–10 and 12 fill the right column.
        PictureBox1.Top = IntButtomPos
        PictureBox6.Top = IntButtomPos
        PictureBox2.Top = sDivide + IntButtomPos + 2
        PictureBox7.Top = sDivide + IntButtomPos + 2
        PictureBox3.Top = 2 * sDivide + IntButtomPos + 4
        PictureBox8.Top = 2 * sDivide + IntButtomPos + 4
        PictureBox4.Top = 3 * sDivide + IntButtomPos + 6
        PictureBox9.Top = 3 * sDivide + IntButtomPos + 6
        PictureBox5.Top = 4 * sDivide + IntButtomPos + 8
        PictureBox10.Top = 4 * sDivide + IntButtomPos + 8
        PictureBox11.Top = 5 * sDivide + IntButtomPos + 10
        PictureBox12.Top = 5 * sDivide + IntButtomPos + 10

        PictureBox1.Height = sDivide
        PictureBox3.Height = sDivide
        PictureBox2.Height = sDivide
        PictureBox4.Height = sDivide
        PictureBox5.Height = sDivide

        PictureBox6.Height = sDivide
        PictureBox7.Height = sDivide
        PictureBox8.Height = sDivide
        PictureBox9.Height = sDivide
        PictureBox10.Height = sDivide
        PictureBox11.Height = sDivide
        PictureBox12.Height = sDivide
    End Sub

#End Region

#Region "入力関数"
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If bStartUpFlg Then Exit Sub
        ' Checking the box disables TextBox18–20 and unchecking re-enables them. The recalculation
        ' runs in both cases.
        If CheckBox1.Checked Then
            TextBox18.Enabled = False
            TextBox19.Enabled = False
            TextBox20.Enabled = False
        Else
            TextBox18.Enabled = True
            TextBox19.Enabled = True
            TextBox20.Enabled = True
        End If
        CalcAndDisp()
    End Sub
#End Region

#Region "入力関数 τ"

    ''' <summary>
    ''' Arrow keys step by 0.01 and page keys by 1, with limits 0.01–99.99.
    ''' </summary>
    Private Sub TextBox16_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox16.Text = Str(0.01 + Val(TextBox16.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox16.Text = Str(1.0 + Val(TextBox16.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox16.Text = Str(-0.01 + Val(TextBox16.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox16.Text = Str(-1.0 + Val(TextBox16.Text))
        End If

        If Val(TextBox16.Text) < 0.01 Then
            TextBox16.Text = "0.01"
        End If
        If Val(TextBox16.Text) > 99.99 Then
            TextBox16.Text = "99.99"
        End If
    End Sub

    Private Sub TextBox16_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseWheel
        Dim myD As Double
        If bStartUpFlg Then Exit Sub                            '起動中

        myD = Val(TextBox16.Text)
        ' Values up to 0.3 both step by 0.01 per notch, but only the 0.03–0.3 branch rounds to two
        ' decimals. Above that the step becomes 0.1, then 1, then 10.
        If Math.Abs(myD) <= 0.03 Then
            myD = myD + e.Delta / 12000
        ElseIf Math.Abs(myD) <= 0.3 Then
            myD = myD + e.Delta / 12000
            myD = CLng(myD * 100) / 100
        ElseIf Math.Abs(myD) <= 3 Then
            myD = myD + e.Delta / 1200
            myD = CLng(myD * 10) / 10
        ElseIf Math.Abs(myD) <= 30 Then
            myD = myD + e.Delta / 120
            myD = CLng(myD)
        ElseIf Math.Abs(myD) <= 300 Then
            myD = myD + e.Delta / 12
            myD = (CLng(myD) \ 10) * 10
        Else
            myD = myD + e.Delta / (12 / 10)
            myD = (CLng(myD) \ 100) * 100
        End If

        If myD < 0.01 Then                      ' 最小
            myD = 0.01
        End If
        If myD > 100 Then
            myD = 100
        End If
        ' Two decimals are shown, matching the finest step of 0.01.
        TextBox16.Text = Format(myD, "0.00")
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged
        If bStartUpFlg Then Exit Sub                            '起動中

        If Val(TextBox16.Text) < 0.01 Then
            TextBox16.Text = "0.01"
        End If
        ' This upper limit is 100, while KeyUp caps at 99.99.
        If Val(TextBox16.Text) > 100 Then
            TextBox16.Text = " 100"
        End If
        Me.Refresh()
        ' The value is only recalculated when one of radio buttons 1, 10, 11, 12 or 13 is
        ' selected. Otherwise the box is clamped and repainted without recomputing.
        If RadioButton1.Checked Or RadioButton10.Checked Or RadioButton11.Checked Or RadioButton12.Checked Or RadioButton13.Checked Then
            Call CalcAndDisp()
        End If


    End Sub

#End Region

#Region "イベントプライベート"

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If bStartUpFlg Then Exit Sub                            '起動中
        ' These boxes have no clamping; any text change triggers a full recalculation.
        CalcAndDisp()
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        If bStartUpFlg Then Exit Sub                            '起動中
        CalcAndDisp()
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        If bStartUpFlg Then Exit Sub                            '起動中
        CalcAndDisp()
    End Sub
    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        If bStartUpFlg Then Exit Sub                            '起動中
        CalcAndDisp()
    End Sub


#End Region

#Region "入力値の調整"


    Private Sub TextBox2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox2.MouseWheel
        Dim myD As Double
        If bStartUpFlg Then Exit Sub                            '起動中

        myD = Val(TextBox2.Text)
        ' The stepping matches TextBox14, but the finest branch adds 0.00001 per notch without
        ' rounding, which reaches down to the 0.00001 minimum.
        If Math.Abs(myD) <= 0.0007 Then
            myD = myD + e.Delta / 12000000
        ElseIf Math.Abs(myD) <= 0.007 Then
            myD = myD + e.Delta / 1200000
            myD = CLng(10000 * myD) * 0.0001
        ElseIf Math.Abs(myD) <= 0.07 Then
            myD = myD + e.Delta / 120000
            myD = CLng(1000 * myD) * 0.001
        ElseIf Math.Abs(myD) <= 0.7 Then
            myD = myD + e.Delta / 12000
            myD = CLng(100 * myD) * 0.01
        ElseIf Math.Abs(myD) <= 7 Then
            myD = myD + e.Delta / 1200
            myD = CLng(10 * myD) * 0.1
        ElseIf Math.Abs(myD) <= 70 Then
            myD = myD + e.Delta / 120
            myD = CLng(myD)
        ElseIf Math.Abs(myD) <= 700 Then
            myD = myD + e.Delta / 12
            myD = (CLng(myD) \ 10) * 10
        Else
            myD = myD + e.Delta / (12 / 10)
            myD = (CLng(myD) \ 100) * 100
        End If
        If myD < 0.00001 Then                      ' 最小
            myD = 0.00001
        End If
        If myD > 200 Then
            myD = 200
        End If
        ' Above 0.05 the value is shown with two or three decimals. At or below 0.05 it is shown
        ' in scientific form, for example 0.005 as 5.0e-3.
        If myD > 0.05 Then
            TextBox2.Text = Format(myD, "0.00#")
        Else
            TextBox2.Text = Format(myD, "0.0e0")
        End If

    End Sub

    ''' <summary>
    ''' The limits here are 0.00001–200, matching the wheel handler's clamp.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If bStartUpFlg Then Exit Sub                            '起動中

        If Val(TextBox2.Text) < 0.00001 Then
            TextBox2.Text = "0.00001"
        End If
        If Val(TextBox2.Text) > 200 Then
            TextBox2.Text = "200"
        End If
        Me.Refresh()
        Call CalcAndDisp()
    End Sub
#End Region

#Region "入力値の調整"


    ''' <summary>
    ''' Identical to TextBox2.MouseWheel, including the 200 cap from the wheel and the switch to
    ''' scientific display at 0.05.
    ''' </summary>
    Private Sub TextBox5_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox5.MouseWheel
        Dim myD As Double
        If bStartUpFlg Then Exit Sub                            '起動中

        myD = Val(TextBox5.Text)
        If Math.Abs(myD) <= 0.0007 Then
            myD = myD + e.Delta / 12000000
        ElseIf Math.Abs(myD) <= 0.007 Then
            myD = myD + e.Delta / 1200000
            myD = CLng(10000 * myD) * 0.0001
        ElseIf Math.Abs(myD) <= 0.07 Then
            myD = myD + e.Delta / 120000
            myD = CLng(1000 * myD) * 0.001
        ElseIf Math.Abs(myD) <= 0.7 Then
            myD = myD + e.Delta / 12000
            myD = CLng(100 * myD) * 0.01
        ElseIf Math.Abs(myD) <= 7 Then
            myD = myD + e.Delta / 1200
            myD = CLng(10 * myD) * 0.1
        ElseIf Math.Abs(myD) <= 70 Then
            myD = myD + e.Delta / 120
            myD = CLng(myD)
        ElseIf Math.Abs(myD) <= 700 Then
            myD = myD + e.Delta / 12
            myD = (CLng(myD) \ 10) * 10
        Else
            myD = myD + e.Delta / (12 / 10)
            myD = (CLng(myD) \ 100) * 100
        End If
        If myD < 0.00001 Then                      ' 最小
            myD = 0.00001
        End If
        If myD > 200 Then
            myD = 200
        End If
        If myD > 0.05 Then
            TextBox5.Text = Format(myD, "0.00#")
        Else
            TextBox5.Text = Format(myD, "0.0e0")
        End If

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        If bStartUpFlg Then Exit Sub                            '起動中

        If Val(TextBox5.Text) < 0.00001 Then
            TextBox5.Text = "0.00001"
        End If
        ' Typed values may go up to 500 here, although the wheel stops at 200.
        If Val(TextBox5.Text) > 500 Then
            TextBox5.Text = "500"
        End If
        Me.Refresh()
        Call CalcAndDisp()
    End Sub
#End Region

End Class
