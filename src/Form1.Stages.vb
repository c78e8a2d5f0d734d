Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Verbose Flags"

    ''' <summary>
    ''' When set, every plot is cleared to white instead of its stage colour.
    ''' </summary>
    Public isDebug As Boolean

#End Region

#Region "データ収容"

    Dim NoOfRepeat As Integer          'No of Repeat (TextBox26)
    Dim NoOfDataOfOneWave As Double    'An wave/Samplingtime

    Dim sFuncType As String
    ''' <summary>
    ''' The stages fill XX, XCR, XIP, XOP, XDO, XCO, XCI and XDI in that order. Each Calc routine
    ''' reads the array filled by the one before it, so the routines must be called in this
    ''' sequence.
    ''' </summary>
    Dim XX() As Double   '送信源 Source
    Dim XCR() As Double  '応答圧
    Dim XIP() As Double  '入力圧
    Dim XOP() As Double  '出力圧
    Dim XDO() As Double  '結晶出力変位
    Dim XCO() As Double  '結晶出力応答
    Dim XCI() As Double  '結晶入力応答
    Dim XDI() As Double  '結晶入力変位
    Dim XXI() As Double  '結晶入力
    Dim XII() As Double  '結晶内部圧（電荷）
    Dim XAI() As Double  'アンプ入力
    Dim ExtFileLoaded As Boolean    '外部波形読込済み

    Dim LargeScalePitch As Integer
    Dim Old_Max As Double
    Dim Old_Min As Double


    Dim S_max As Double
    Dim S_min As Double


#End Region

#Region "Controls"

    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox

#End Region

#Region "計算する"


    Public Sub CalcDelayInput()

        '**********************************************************************
        'Calculate the displacement at the interface between the delay line and 
        'the couplant.
        '
        'Inputs:            XCI(i)
        '       Roc         = TextBox19.Text
        '       Zl          = TextBox2.Text
        '       Zd          = TextBox11.Text
        '       Zdp         = TextBox5.Text or TextBox11.Text
        '       Zc          = TextBox8.Text or TextBox11.Text
        '       Thickness   = TextBox7.Text or TextBox30.Text (spike)
        '       Sampling frequency = TextBox17.Text
        '       fo          = TextBox15.Text
        '       Normalize Gain = TextBox23.Text
        '
        'OutPut:            XDI(i) displacement at the interface
        '                         between the delay line and the couplant.
        '
        'Variables:         n0  = NoOfRepeat
        '                   Tpg = Thickness * NoOfDataOfOneWave
        '                   aa3 = (Zd - Zc) / (Zd + Zc)
        '                   bb3 = (Zdp - Zc) / (Zdp + Zc)
        '                   bb1 = 2 * Zdp / (Zdp + Zc)
        '
        'Calculation:
        '
        '    For n = 0 To (NoOfDataOfOneWave * fo - 1) Step 1
        '       For k = 0 To -Tpg * n0 Step -1
        '           m = k + n
        '           j = -k \ (2 * Tpg)
        '           If -k Mod (2 * Tpg) > Tpg Then
        '              XDI(n) = XDI(n) + XCI(m) * aa3 * (aa3 * bb3) ^ j
        '           Else
        '              XDI(n) = XDI(n) + XCI(m) * (aa3 * bb3) ^ j
        '           End If
        '       Next k
        '       XDI(n) = XDI(n) * Gx1 * bb1
        '    Next n
        '**********************************************************************

        Dim Gx1 As Double
        Dim n, k, m As Integer
        Dim j As Double
        Dim Max, Min As Double
        Dim n0 As Double
        Dim GraphTitle As String

        GraphTitle = "Input from Couplant"

        ' CheckBox5 blanks the plot title in every stage.
        If CheckBox5.Checked = True Then GraphTitle = ""


        Dim Tpg As Double   '層の厚さ（サンプル数）


        Dim Roc As Double
        Dim Zl As Double
        Dim Zc As Double
        Dim Zdp As Double
        Dim Zd As Double
        Dim fs As Integer
        Dim fo As Integer
        Dim xxx As Double
        Dim aa1 As Double
        Dim bb1 As Double
        Dim aa2 As Double
        Dim bb2 As Double
        Dim aa3 As Double
        Dim bb3 As Double

        Roc = Val(TextBox19.Text)
        Zl = Val(TextBox2.Text)
        Zd = Val(TextBox11.Text)
        '
        If RadioButton7.Checked Then ' spike
            Zdp = Val(TextBox5.Text)
            Zc = Val(TextBox8.Text)
            If CheckBox8.Checked Then
                ' Converts the thickness setting from waves to samples: 2.5 * 10 samples per
                ' wave gives Tpg = 25, so one round trip spans 50 samples. CheckBox8 switches the
                ' source to TextBox30 only in this stage.
                Tpg = Val(TextBox30.Text) * NoOfDataOfOneWave
            Else
                Tpg = Val(TextBox7.Text) * NoOfDataOfOneWave
            End If
        ElseIf RadioButton8.Checked Then
            Zdp = Val(TextBox5.Text)
            Zc = Val(TextBox11.Text)
            Tpg = 1.0
        ElseIf RadioButton9.Checked Then
            Zdp = Val(TextBox11.Text)
            Zc = Val(TextBox11.Text)
            Tpg = 1.0
        End If

        fs = Val(TextBox17.Text)        'fs sampling frequency.  MHz
        ' fo is an Integer, so the Val result is rounded: 2.5 becomes 2. Only samples 0 to
        ' NoOfDataOfOneWave * fo - 1 are computed, for example 0 to 49 with 10 samples per wave
        ' and fo = 5.
        fo = Val(TextBox15.Text)        'fo
        Gx1 = Val(TextBox23.Text)
        '
        aa1 = (Roc - Zl) / (Roc + Zl)
        bb1 = (Zdp - Zl) / (Zdp + Zl)
        '
        xxx = 2 * Zdp / (Zdp + Zl)
        '
        aa2 = (Zc - Zdp) / (Zc + Zdp)
        bb2 = (Zl - Zdp) / (Zdp + Zl)
        bb2 = 2 * Zc / (Zc + Zdp)
        '
        aa3 = (Zd - Zc) / (Zd + Zc)
        bb3 = (Zdp - Zc) / (Zdp + Zc)
        '
        bb1 = 2 * Zdp / (Zdp + Zc)
        '
        For n = 0 To 32767
            XDI(n) = 0
        Next n
        ' Taps reach back Tpg * NoOfRepeat samples, which is NoOfRepeat / 2 round trips:
        ' NoOfRepeat = 6 sums three round trips of echoes. NoOfRepeat = 0 keeps only the direct tap
        ' at k = 0.
        n0 = NoOfRepeat
        For n = 0 To (NoOfDataOfOneWave * fo) - 1 Step 1 '
            xxx = 0
            ' Sums Tpg * NoOfRepeat + 1 taps behind sample n, so Tpg = 25 and NoOfRepeat = 4 gives
            ' 101 taps. One of RadioButton7, 8 or 9 must be checked. Otherwise Tpg stays 0 and the
            ' \ by 2 * Tpg throws on the very first tap.
            For k = 0 To -Tpg * n0 Step -1 'TOP_Down
                m = k + n
                If m >= 0 Then
                    ' j counts the whole round trips of 2 * Tpg samples that lie behind sample n.
                    ' The Mod test picks the later half of each round trip, which carries one
                    ' extra aa3 factor. With Tpg = 10: k = -5 gives weight 1, k = -15 gives aa3,
                    ' and k = -25 gives aa3 * bb3.
                    j = (-k) \ (2 * Tpg)
                    If -k Mod (2 * Tpg) > Tpg Then
                        xxx = xxx + XCI(m) * aa3 * (aa3 * bb3) ^ (j)
                    Else
                        xxx = xxx + XCI(m) * (aa3 * bb3) ^ (j)
                    End If
                End If
            Next k
            ' bb1 here is the transmission coefficient 2 * Zdp / (Zdp + Zc). With Zdp = 30 and Zc
            ' = 1.5 it is 60 / 31.5, about 1.905.
            XDI(n) = xxx * Gx1 * bb1
            '    
        Next n
        ' Unlike the later stages, Gx1 has already been applied above whichever mode is set.
        If CheckBox2.Checked = True Then
            Call calcMaxMin(XDI, 32768, Max, Min)
            ' Old_Max and Old_Min carry this stage's scale to the next stage. When CheckBox2 is
            ' clear, the previous stage's scale is reused, so the successive plots share one
            ' vertical scale.
            Old_Max = Max
            Old_Min = Min
        Else
            Max = Old_Max
            Min = Old_Min
        End If
        If isDebug = True Then
            DrawDataCLEAR(PictureBox7, Color.White)
        Else
            DrawDataCLEAR(PictureBox7, Color.LightPink)
        End If
        ' Nothing is drawn when the scale is zero at both ends, as happens for an all-zero
        ' waveform or an unset scale.
        If (Max <> 0) Or (Min <> 0) Then
            DrawData(PictureBox7, XDI, 0, NoOfDataOfOneWave * fo, NoOfDataOfOneWave, Color.Black, Max, Min, GraphTitle, 0, LargeScalePitch, Color.LightGray)
        End If
    End Sub
    Public Sub CalcCouplantInput()

        '**********************************************************************
        'Transmittance from the couplant into the crystal.
        '
        'Inputs:       XCO(i)
        '       Zc          = TextBox8.Text
        '       Zl          = TextBox11.Text
        'OutPut:       XCI(i)
        '
        'Variables:    bb = 2 * Zc / (Zc + Zl)
        '
        'Calculation:
        '
        '    For n = 0 To 32767
        '       XCI(n) = XCO(n) * bb
        '    Next n
        '**********************************************************************

        Dim n As Integer


        Dim Zc As Double
        Dim Zl As Double
        Dim bb As Double

        Zc = Val(TextBox8.Text)
        Zl = Val(TextBox11.Text)
        ' One-way transmission coefficient: Zc = 1.5 and TextBox11 = 30 give 3 / 31.5, about
        ' 0.095. Zc + Zl = 0 gives NaN or Infinity rather than an exception. This stage neither
        ' plots nor changes Old_Max and Old_Min.
        bb = 2 * Zc / (Zc + Zl)


        For n = 0 To 32767
            XCI(n) = XCO(n) * bb
        Next n

    End Sub
    Public Sub CalcCouplantOutput()
        '**********************************************************************
        'Calculate/Draw the RF Signal from the delay line to the couplant. 
        '   XDO(i) is the Input RF Signal.
        '
        'Inputs:       XDO(i)
        '       Roc         = TextBox19.Text
        '       Zl          = TextBox2.Text
        '       ZD          = TextBox11.Text
        '       Zdp         = TextBox5.Text or TextBox11.Text
        '       Zc          = TextBox8.Text or TextBox11.Text
        '       Thickness   = TextBox7.Text (spike)
        '       Normalize Gain = TextBox23.Text
        '
        'Variables:    
        '               Sampling frequency = TextBox17.Text
        '               Center Frequency  = TextBox15.Text
        '               n0  = NoOfRepeat
        '               Tpg = Thickness * NoOfDataOfOneWave
        '               aa3 = (ZD - Zc) / (ZD + Zc)
        '               bb3 = (Zdp - Zc) / (Zdp + Zc)
        '               bb1 = 2 * ZD / (ZD + Zc)
        '
        'Calculation:   Out_put
        '
        '    For n = 0 To (NoOfDataOfOneWave * fo - 1) Step 1
        '       For k = 0 To -Tpg * n0 Step -1
        '           m = k + n
        '           j = -k \ (2 * Tpg)
        '           If -k Mod (2 * Tpg) > Tpg Then
        '              XCO(n) = XCO(n) + XDO(m) * bb3 * (bb3 * aa3) ^ j
        '           Else
        '              XCO(n) = XCO(n) + XDO(m) * (bb3 * aa3) ^ j
        '           End If
        '       Next k
        '       XCO(n) = XCO(n) * Gx1 * bb1
        '    Next n
        '***************************************************************        


        Dim n0 As Double
        Dim n, k, m As Integer
        Dim j As Double
        Dim Max, Min As Double
        Dim Gx1 As Double
        Dim xxx As Double
        Dim GraphTitle As String

        GraphTitle = "Output from Couplant"

        If CheckBox5.Checked = True Then GraphTitle = ""
        Dim Tpg As Double

        Dim Roc As Double
        Dim Zl As Double
        Dim Zc As Double
        Dim Zdp As Double
        Dim fs As Integer
        Dim fo As Integer
        Dim ZD As Double
        Dim aa1 As Double
        Dim bb1 As Double
        Dim aa2 As Double
        Dim bb2 As Double
        Dim aa3 As Double
        Dim bb3 As Double


        Roc = Val(TextBox19.Text)
        Zl = Val(TextBox2.Text)        'Delay Member
        ZD = Val(TextBox11.Text)
        If RadioButton7.Checked Then ' spike
            Zdp = Val(TextBox5.Text)
            Zc = Val(TextBox8.Text)
            ' Only TextBox7 is read here; CheckBox8 and TextBox30 are not consulted.
            Tpg = Val(TextBox7.Text) * NoOfDataOfOneWave
        ElseIf RadioButton8.Checked Then
            Zdp = Val(TextBox5.Text)
            Zc = Val(TextBox11.Text)
            Tpg = 1.0
        ElseIf RadioButton9.Checked Then
            Zdp = Val(TextBox11.Text)
            Zc = Val(TextBox11.Text)
            Tpg = 1.0
        End If
        fs = Val(TextBox17.Text)        'fs sampling frequency.  MHz
        fo = Val(TextBox15.Text)        'fo Center frequency.  MHz
        Gx1 = Val(TextBox23.Text)       'Output from Couplant to teflon
        '
        aa1 = (Roc - Zl) / (Roc + Zl)   'delay line to crystal
        bb1 = (Zdp - Zl) / (Zdp + Zl)   'delay line to crystal.
        xxx = 2 * Zdp / (Zdp + Zl)      'delay line to crystal
        '
        aa2 = (Zc - Zdp) / (Zdp + Zc)   'X'tal to Couplant
        bb2 = (Zl - Zdp) / (Zdp + Zl)   'X'tal to Couplant
        bb2 = 2 * Zc / (Zc + Zdp)
        '
        aa3 = (ZD - Zc) / (ZD + Zc)     'Teflen to Couplant
        bb3 = (Zdp - Zc) / (Zdp + Zc)   'X'tal to Couplant
        bb1 = 2 * ZD / (ZD + Zc)
        '
        For n = 0 To 32767
            XCO(n) = 0
        Next n
        n0 = NoOfRepeat
        For n = 0 To (NoOfDataOfOneWave * fo) - 1 Step 1
            xxx = 0
            For k = 0 To -Tpg * n0 Step -1
                m = k + n
                If m >= 0 Then
                    j = (-k) \ (2 * Tpg)
                    If -k Mod (2 * Tpg) > Tpg Then
                        xxx = xxx + XDO(m) * bb3 * (bb3 * aa3) ^ j
                    Else
                        xxx = xxx + XDO(m) * (bb3 * aa3) ^ j
                    End If
                End If
            Next k
            ' With CheckBox2 checked the stored gain is left out, so the raw result can be
            ' measured and the gain that matches the previous stage written back to TextBox23.
            If CheckBox2.Checked = True Then
                XCO(n) = xxx * bb1
            Else
                XCO(n) = xxx * Gx1 * bb1
            End If
        Next n
        If CheckBox2.Checked = True Then
            Call calcMaxMin(XCO, 32768, Max, Min)
            ' The gain is the largest magnitude of the previous stage divided by the largest
            ' magnitude of this stage. Old_Max = 2 and Old_Min = -4 against Max = 0.5 and Min =
            ' -0.8 gives 4 / 0.8 = 5, shown as "5.0e00". It must be computed before Old_Max and
            ' Old_Min are overwritten below. This is a Double division, so an all-zero result
            ' gives Infinity or NaN rather than an exception.
            TextBox23.Text = Format(Math.Max(Math.Abs(Old_Max), Math.Abs(Old_Min)) / Math.Max(Math.Abs(Max), Math.Abs(Min)), "0.0e00")
            Old_Max = Max
            Old_Min = Min
        Else
            Max = Old_Max
            Min = Old_Min
        End If
        If isDebug = True Then
            DrawDataCLEAR(PictureBox6, Color.White)
        Else
            DrawDataCLEAR(PictureBox6, Color.LightCyan)
        End If
        If (Max <> 0) Or (Min <> 0) Then
            DrawData(PictureBox6, XCO, 0, NoOfDataOfOneWave * fo, NoOfDataOfOneWave, Color.Black, Max, Min, GraphTitle, 0, LargeScalePitch, Color.LightGray)
        End If
    End Sub
    Public Sub CalcDelayOutput()

        '**********************************************************************
        'Calculate/Draw the RF Signal in the delay line: Input from crystal (XDO = Displacement)
        '   XOP(i) is the Input RF Signal.
        '
        'Inputs:       XOP(i)
        '       Roc         = TextBox19.Text
        '       Zl          = TextBox2.Text
        '       Zdp         = TextBox5.Text or TextBox11.Text
        '       Zc          = TextBox8.Text or TextBox11.Text
        '       Thickness   = TextBox4.Text
        '       Normalize Gain = TextBox22.Text
        '
        'Variables:    
        '               Sampling frequency = TextBox17.Text
        '               Center Frequency  = TextBox15.Text
        '               n0  = NoOfRepeat
        '               Tpg = Thickness * NoOfDataOfOneWave
        '               aa3 = (Zc - Zdp) / (Zc + Zdp)
        '               bb3 = (Zl - Zdp) / (Zdp + Zl)
        '               bb1 = 2 * Zc / (Zc + Zdp)
        '
        'Calculation:   Out_put
        '
        '    For n = 0 To (NoOfDataOfOneWave * fo - 1) Step 1
        '       For k = 0 To -Tpg * n0 Step -1
        '           m = k + n
        '           j = -k \ (2 * Tpg)
        '           If -k Mod (2 * Tpg) > Tpg Then
        '              XDO(n) = XDO(n) + XOP(m) * bb3 * (aa3 * bb3) ^ j
        '           Else
        '              XDO(n) = XDO(n) + XOP(m) * (aa3 * bb3) ^ j
        '           End If
        '       Next k
        '       XDO(n) = XDO(n) * Gx1 * bb1
        '    Next n
        '***************************************************************        


        Dim n0 As Double
        Dim n, k, m As Integer
        Dim j As Double
        Dim Max, Min As Double
        Dim Gx1 As Double
        Dim Zl, Zdp, ZD As Double
        Dim xxx As Double
        Dim GraphTitle As String

        GraphTitle = "Output from Delay"

        If CheckBox5.Checked = True Then GraphTitle = ""
        Dim Tpg As Double

        Dim Roc As Double
        Dim Zc As Double
        Dim fs As Integer
        Dim fo As Integer

        Dim aa1 As Double
        Dim bb1 As Double
        Dim bb2 As Double
        Dim aa3 As Double
        Dim bb3 As Double


        Roc = Val(TextBox19.Text)
        Zl = Val(TextBox2.Text)        'Delay Member
        ZD = Val(TextBox11.Text)
        If RadioButton7.Checked Then ' spike
            Zdp = Val(TextBox5.Text)
            Zc = Val(TextBox8.Text)
            Tpg = Val(TextBox4.Text) * NoOfDataOfOneWave
        ElseIf RadioButton8.Checked Then
            Zdp = Val(TextBox5.Text)
            Zc = Val(TextBox11.Text)
            ' RadioButton8 also reads TextBox4 here, whereas the other stages use 1.0 for it.
            Tpg = Val(TextBox4.Text) * NoOfDataOfOneWave
        ElseIf RadioButton9.Checked Then
            Zdp = Val(TextBox11.Text)
            Zc = Val(TextBox11.Text)
            Tpg = 1.0
        End If
        fs = Val(TextBox17.Text)        'fs sampling frequency.  MHz
        fo = Val(TextBox15.Text)        'fo Center frequency.  MHz
        Gx1 = Val(TextBox22.Text)
        '
        bb2 = (Roc - Zl) / (Roc + Zl)   'delay line to crystal.
        aa1 = (Zdp - Zl) / (Zdp + Zl)
        xxx = 2 * Zdp / (Zdp + Zl)
        aa3 = (Zc - Zdp) / (Zc + Zdp)   'X'tal to Couplant
        bb3 = (Zl - Zdp) / (Zdp + Zl)
        ' bb1 is the transmission 2 * Zc / (Zc + Zdp) applied once to every output sample after
        ' the echo sum.
        bb1 = 2 * Zc / (Zc + Zdp)
        For n = 0 To 32767
            XDO(n) = 0
        Next n
        n0 = NoOfRepeat
        For n = 0 To (NoOfDataOfOneWave * fo) - 1 Step 1

            xxx = 0
            For k = 0 To -Tpg * n0 Step -1
                m = k + n
                If m >= 0 Then
                    j = (-k) \ (2 * Tpg)
                    If -k Mod (2 * Tpg) > Tpg Then
                        xxx = xxx + XOP(m) * bb3 * (aa3 * bb3) ^ (j)
                    Else
                        xxx = xxx + XOP(m) * (aa3 * bb3) ^ (j)

                    End If

                End If
            Next k
            If CheckBox2.Checked = True Then
                XDO(n) = xxx * bb1
            Else
                XDO(n) = xxx * Gx1 * bb1
            End If
        Next n

        If CheckBox2.Checked = True Then
            Call calcMaxMin(XDO, 32768, Max, Min)
            TextBox22.Text = Format(Math.Max(Math.Abs(Old_Max), Math.Abs(Old_Min)) / Math.Max(Math.Abs(Max), Math.Abs(Min)), "0.0e00")
            Old_Max = Max
            Old_Min = Min
        Else
            Max = Old_Max
            Min = Old_Min
        End If
        If isDebug = True Then
            DrawDataCLEAR(PictureBox5, Color.White)
        Else
            DrawDataCLEAR(PictureBox5, Color.LightPink)
        End If
        If (Max <> 0) Or (Min <> 0) Then
            DrawData(PictureBox5, XDO, 0, NoOfDataOfOneWave * fo, NoOfDataOfOneWave, Color.Black, Max, Min, GraphTitle, 0, LargeScalePitch, Color.LightGray)
        End If
    End Sub

    Public Sub CalcOutputPress()


        '**********************************************************************
        'Calculate/Draw the Pressure Signal in the delay line: ( output from cristal)
        '   XIP(i) is the Input Signal.
        '
        'Inputs:       XIP(i)
        '       Roc         = TextBox19.Text
        '       Zl          = TextBox2.Text
        '       ZD          = TextBox5.Text or TextBox11.Text
        '       Tpg         = TextBox3.Text * NoOfDataOfOneWave
        '       Gain        = TextBox21.Text
        'Variables:    
        '               Sampling frequency = TextBox17.Text
        '               Center Frequency  = TextBox15.Text
        '               n0  = NoOfRepeat
        '               aa3 = (Roc - Zl) / (Roc + Zl)
        '               bb3 = (ZD - Zl) / (ZD + Zl)
        '               bb1 = 2 * ZD / (ZD + Zl)
        '
        'Calculation:   Square (CheckBox1)
        '
        '    For n = 0 To NoOfDataOfOneWave * fo - 1
        '       XOP(n) = (XIP(n - Tpg) + ... + XIP(n)) * ch * bb1
        '    Next n
        '
        'Calculation:   Out_put
        '    For n = 0 To NoOfDataOfOneWave * fo - 1
        '       For k = 0 To -Tpg * n0 Step -1
        '          m = k + n
        '          j = -k \ (2 * Tpg)
        '          If -k Mod (2 * Tpg) > Tpg Then
        '              XOP(n) = XOP(n) + XIP(m) * aa3 * (bb3 * aa3) ^ j
        '          Else
        '              XOP(n) = XOP(n) + XIP(m) * (bb3 * aa3) ^ j
        '          End If
        '      Next k
        '      XOP(n) = XOP(n) * ch * bb1
        '   Next n
        '************************************************************************


        Dim n0 As Double
        Dim n, k, m As Integer
        Dim j As Double
        Dim Max, Min As Double
        Dim xxx As Double
        Dim ch As Double
        Dim GraphTitle As String

        GraphTitle = "X'tal Output Pressure"

        If CheckBox5.Checked = True Then GraphTitle = ""
        Dim Tpg As Double


        Dim Roc As Double
        Dim Zl As Double
        Dim ZD As Double
        Dim fs As Integer
        Dim fo As Integer
        Dim bb1 As Double
        Dim aa3 As Double
        Dim bb3 As Double

        Roc = Val(TextBox19.Text)
        Zl = Val(TextBox2.Text)        'Delay Member
        If RadioButton7.Checked Then     'spike.
            ZD = Val(TextBox5.Text)
        ElseIf RadioButton8.Checked Then
            ZD = Val(TextBox5.Text)
        ElseIf RadioButton9.Checked Then '
            ZD = Val(TextBox11.Text)
        End If
        fs = Val(TextBox17.Text)        'fs sampling frequency.  MHz
        fo = Val(TextBox15.Text)        'fo Center frequency.  MHz
        ch = Val(TextBox21.Text)
        aa3 = (Roc - Zl) / (Roc + Zl)   'delay line to crystal
        bb3 = (ZD - Zl) / (ZD + Zl)     'delay line to crystal.
        bb1 = 2 * ZD / (ZD + Zl)        'delay line to crystal
        ' Tpg always comes from TextBox3, whichever radio button is checked.
        Tpg = Val(TextBox3.Text) * NoOfDataOfOneWave
        For n = 0 To 32767  ' Zero any Data.
            XOP(n) = 0
        Next n
        ' Square mode is a plain running sum of the Tpg + 1 samples XIP(n - Tpg) to XIP(n) with no
        ' reflection weights. With Tpg = 20, each output adds 21 inputs.
        If CheckBox1.Checked = True Then   'Square
            For n = 0 To NoOfDataOfOneWave * fo - 1
                xxx = 0
                For k = -Tpg To 0 'TOP_Down
                    m = k + n
                    If m > 0 Then
                        xxx = xxx + XIP(m)
                    End If
                Next k
                If CheckBox2.Checked = True Then
                    XOP(n) = xxx * bb1
                Else
                    XOP(n) = xxx * ch * bb1
                End If
            Next n
        Else
            n0 = NoOfRepeat
            For n = 0 To NoOfDataOfOneWave * fo - 1 Step 1
                xxx = 0
                For k = 0 To -Tpg * n0 Step -1 'TOP_Down
                    m = k + n
                    If m >= 0 Then
                        j = (-k) \ (2 * Tpg)
                        If -k Mod (2 * Tpg) > Tpg Then
                            ' Here aa3 is the reflection at the Roc / Zl boundary and bb3 the one
                            ' at the ZD / Zl boundary. The pattern matches the other stages, with
                            ' the roles of the two factors swapped.
                            xxx = xxx + XIP(m) * aa3 * (bb3 * aa3) ^ (j)
                        Else
                            xxx = xxx + XIP(m) * (bb3 * aa3) ^ j
                        End If
                    End If
                Next k
                If CheckBox2.Checked = True Then
                    XOP(n) = xxx * bb1
                Else
                    XOP(n) = xxx * ch * bb1
                End If
            Next n
        End If
        If CheckBox2.Checked = True Then
            Call calcMaxMin(XOP, 32768, Max, Min)
            TextBox21.Text = Format(Math.Max(Math.Abs(Old_Max), Math.Abs(Old_Min)) / Math.Max(Math.Abs(Max), Math.Abs(Min)), "0.0e00")
            Old_Max = Max
            Old_Min = Min
        Else
            Max = Old_Max
            Min = Old_Min
        End If
        If isDebug = True Then
            DrawDataCLEAR(PictureBox4, Color.White)
        Else
            DrawDataCLEAR(PictureBox4, Color.YellowGreen)
        End If
        If (Max <> 0) Or (Min <> 0) Then
            DrawData(PictureBox4, XOP, 0, NoOfDataOfOneWave * fo, NoOfDataOfOneWave, Color.Black, Max, Min, GraphTitle, 0, LargeScalePitch, Color.LightGray)
        End If
    End Sub
    Public Sub CalcIntPress()

        '**********************************************************************
        'Calculate the pressure generated by the crystal as the difference
        'of the response pressure.
        '
        'Inputs:       XCR(i) = Response Pressure
        '
        'Outputs:      XIP(i) = XCR(i) - XCR(i - 1)
        '
        '**********************************************************************

        Dim i As Integer
        Dim M4 As Integer
        Dim a, b As Double
        Dim GraphTitle As String

        GraphTitle = "X'tal Generated Pressure"

        If CheckBox5.Checked = True Then GraphTitle = ""

        M4 = Val(TextBox15.Text)        'fo Center frequency.  MHz
        '
        For i = 0 To 32767
            XIP(i) = 0
        Next i
        '
        For i = 1 To NoOfDataOfOneWave * M4 - 1
            ' First difference of the response: XCR(4) = 0.3 and XCR(5) = 0.5 give XIP(5) = 0.2.
            ' XIP(0) has no predecessor and stays 0.
            XIP(i) = XCR(i) - XCR(i - 1)
        Next i
        '
        Call calcMaxMin(XIP, 32768, a, b)
        Old_Min = b
        Old_Max = a
        '
        If isDebug = True Then
            DrawDataCLEAR(PictureBox3, Color.White)
        Else
            DrawDataCLEAR(PictureBox3, Color.LightSteelBlue)
        End If
        '
        If (a <> 0) Or (b <> 0) Then
            DrawData(PictureBox3, XIP, 0, NoOfDataOfOneWave * M4, NoOfDataOfOneWave, Color.Black, a, b, GraphTitle, 0, LargeScalePitch, Color.LightGray)
        End If
    End Sub

#Region "送信源と応答圧の計算"

    Public Sub CalcZoCo()
        '**********************************************************************
        'Calculate Respose Pressure
        '
        'Inputs:       XX
        '              Ro*Co = TextBox13.Text
        '
        'Outputs:      XCR(i)
        '
        'local variables:
        '              Ro  = Exp(-1 / (Ro*Co) / NoOfDataOfOneWave)
        '    XCR(0) = 0
        '    XCR(n) = XCR(n - 1) + (XX(n) - XCR(n - 1)) * (1 - Ro)    n > 0
        '************************************************************************

        Dim Ro As Double
        Dim n As Integer
        Dim MX As Double
        Dim MN As Double
        Dim M2 As Integer
        Dim M4 As Integer
        Dim GraphTitle As String
        GraphTitle = "after Ro*Co Integ."

        If CheckBox5.Checked = True Then GraphTitle = ""

        M2 = Val(TextBox17.Text)        'fs sampling frequency.  MHz
        M4 = Val(TextBox15.Text)        'fo Center frequency.  MHz
        ' Ro is the per-sample decay of a one-pole lag with time constant Ro*Co waves. Ro*Co = 2
        ' with 10 samples per wave gives Ro = Exp(-0.05), about 0.951, so each step closes about
        ' 4.9% of the gap to XX(n). A value of 0 gives -1/0 = -Infinity, so Ro = 0 and XCR simply
        ' copies XX from index 1 onward.
        Ro = Math.Exp(-1.0 / Val(TextBox13.Text) / NoOfDataOfOneWave)


        For n = 0 To 32767
            XCR(n) = 0.0
        Next n
        ' XCR(0) stays 0, so the lag starts from rest whatever XX(0) holds.
        For n = 1 To NoOfDataOfOneWave * M4 - 1
            XCR(n) = XCR(n - 1) + (XX(n) - XCR(n - 1)) * (1.0 - Ro)
        Next n

        ' Plots with the source's scale from CalcSource, so the lagged curve is drawn against the
        ' same range as XX. CalcSource must run first, or S_max and S_min are 0 and nothing is
        ' drawn.
        MX = S_max
        MN = S_min

        If isDebug = True Then
            DrawDataCLEAR(PictureBox2, Color.White)
        Else
            DrawDataCLEAR(PictureBox2, Color.LightYellow)
        End If
        '
        If (MX <> 0) Or (MN <> 0) Then
            DrawData(PictureBox2, XCR, 0, NoOfDataOfOneWave * M4, NoOfDataOfOneWave, Color.Black, MX, MN, GraphTitle, 0, LargeScalePitch, Color.LightGray)
        End If
    End Sub
    Public Sub DrawDataCLEAR(ByRef pic As PictureBox, ByVal cl As Color)
        Dim sg = New Graph(pic, 0, 10, 0, 10, 1, 1)
        sg.Clear(cl)
    End Sub
    Public Sub CalcSource()

        '**********************************************************************
        'Calculate SOURCE: SPIKE, SQUARE, STEP, COS, BURST, EXT, EXPSIN,
        'GAUSIANSIN, CHIRPSIN, CHIRPSQR.
        ' inputs:
        '       fs          = TextBox17.Text
        '       fo          = TextBox15.Text
        '       Bandwidth   = TextBox16.Text
        '       duration    = TextBox25.Text * NoOfDataOfOneWave
        '       nx          = TextBox24.Text
        '
        ' output:       XX(i)
        '
        '       Features: XX(i) = (1/nx) * (XX(i) + XX(i - 1) + ... + XX(i - nx))
        '**********************************************************************
        Dim Sum As Double
        Dim S_NX As Double
        Dim i As Integer        ' 
        Dim k As Integer
        Dim duration As Double
        Dim Max As Double
        Dim Min As Double
        Dim fs As Double
        Dim fo As Double
        Dim Bandwidth As Double
        Dim FuncType As String

        FuncType = "SPIKE"
        If RadioButton1.Checked = True Then
            FuncType = "SPIKE"
        ElseIf RadioButton3.Checked = True Then
            FuncType = "SQUARE"
        ElseIf RadioButton4.Checked = True Then
            FuncType = "STEP"
        ElseIf RadioButton2.Checked = True Then
            FuncType = "COS"
        ElseIf RadioButton5.Checked = True Then
            FuncType = "BURST"
        ElseIf RadioButton6.Checked = True Then
            FuncType = "EXT"
        ElseIf RadioButton10.Checked = True Then
            FuncType = "EXPSIN"
        ElseIf RadioButton11.Checked = True Then
            FuncType = "GAUSIANSIN"
        ElseIf RadioButton12.Checked = True Then
            FuncType = "CHIRPSIN"
        ElseIf RadioButton13.Checked = True Then
            FuncType = "CHIRPSQR"
        End If

        'clear X(i)
        Array.Clear(XX, 0, 32767)

        fs = Val(TextBox17.Text)
        fo = Val(TextBox15.Text)
        ' Exp(Log(x)) returns x for x > 0. It gives 0 for an empty or zero field, because Log(0)
        ' is -Infinity, and NaN for a negative value.
        Bandwidth = Math.Exp(Math.Log(Val(TextBox16.Text)))

        Array.Clear(XX, 0, 32768)

        'Initial Excitation.
        duration = Val(TextBox25.Text) * NoOfDataOfOneWave
        Call FuncGenerate(FuncType, duration, fs, Bandwidth, 0, 0, 0, XX, NoOfDataOfOneWave)

        S_NX = Val(TextBox24.Text)
        If S_NX <> 0 Then

            ' Runs from the top index down so that XX(i - k) for k >= 1 still holds unsmoothed
            ' values when XX(i) is rewritten. Running upward would feed samples that are already
            ' averaged back into the sum. The sum covers S_NX + 1 samples but is divided by S_NX,
            ' so a constant input of 1 with S_NX = 4 comes out as 1.25. Below index S_NX fewer
            ' samples exist, so the average there is built from fewer terms.
            i = 32767

            Do
                Sum = 0.0
                For k = 0 To S_NX Step 1
                    If i - k >= 0 Then
                        Sum = Sum + XX(i - k)
                    End If
                Next k

                XX(i) = Sum / S_NX
                i = i - 1
            Loop Until i < 0
        End If
        sFuncType = FuncType
        FuncType = "Source=" + FuncType                   'Title
        If CheckBox5.Checked = True Then FuncType = ""
        ' S_min and S_max are kept so that CalcZoCo can draw its result on the source's scale.
        Call calcMaxMin(XX, 32768, Max, Min)
        S_min = Min
        S_max = Max

        If isDebug = True Then
            DrawDataCLEAR(PictureBox1, Color.White)
        Else
            DrawDataCLEAR(PictureBox1, Color.LightGray)
        End If
        '
        If (Max <> 0) Or (Min <> 0) Then
            DrawData(PictureBox1, XX, 0, NoOfDataOfOneWave * fo, NoOfDataOfOneWave, Color.Black, Max, Min, FuncType, 0, LargeScalePitch, Color.LightGray)
        End If
    End Sub
#End Region
#End Region

End Class
