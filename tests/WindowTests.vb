''' <summary>
''' The window's jobs as a user drives them: the start, Calc.and Dsp., the pulser, the parameter
''' fields, the couplant modes and options, the spectra, debug mode and resizing.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub Start_TitlesTheWindowAndComputesTheChainWithAutoGain()
        Using f = Shown()
            Assert.EndsWith("送信から受信まで  (C)Contoso Acoustics Inc.", f.Text)
            Assert.Equal(16, Field(f, "NoOfRepeat"))
            ' The last stage holds a nonzero sample, so Load ran the whole chain.
            Assert.Contains(Stage(f, "XAI"), Function(v) v <> 0)
            ' Each gain is the previous stage's peak over this stage's peak.
            Dim peak = Function(name As String) Stage(f, name, 32768).Max(Function(v) Math.Abs(v))
            ' Peaks are taken over the whole 32768-sample arrays; a ratio of 1234 would show as
            ' 1.2e03.
            Assert.Equal(Format(peak("XIP") / peak("XOP"), "0.0e00"), f.TextBox21.Text)
            Assert.Equal(Format(peak("XOP") / peak("XDO"), "0.0e00"), f.TextBox22.Text)
            Assert.Equal(Format(peak("XDO") / peak("XCO"), "0.0e00"), f.TextBox23.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CalcAndDsp_RecomputesTheChain_StagesFollowTheirRules()
        Using f = Shown()
            Dim xai = Stage(f, "XAI")
            ' XAI is zeroed in place first, so getting the same values back proves the button
            ' recomputed it.
            Array.Clear(CType(Field(f, "XAI"), Double()), 0, 32768)
            f.Button2.PerformClick()
            Assert.Equal(xai, Stage(f, "XAI"))

            Dim gain = f.TextBox23.Text
            ' Typing in TextBox11 alone recalculates: the third gain changes without a click.
            f.TextBox11.Text = "20"
            Assert.NotEqual(gain, f.TextBox23.Text)

            ' The couplant passes XCO on with 2 Zc / (Zc + Zl); the crystal's pressure is the first
            ' difference of the Ro*Co lag.
            Dim xco = Stage(f, "XCO"), xci = Stage(f, "XCI"), xcr = Stage(f, "XCR"), xip = Stage(f, "XIP")
            For n = 0 To 1023
                ' 3 / 21.5 is 2 Zc / (Zc + Zl) with Zc 1.5 and Zl 20.
                Assert.Equal(xco(n) * 3 / 21.5, xci(n), 12)
            Next
            Assert.Equal(0.0, xip(0))
            For n = 1 To 1023
                Assert.Equal(xcr(n) - xcr(n - 1), xip(n), 12)
            Next

            ' A run over fewer waves leaves nothing of a longer run past its end.
            f.TextBox15.Text = "20"
            ' 20 waves of 64 filled 1280 samples; back at 16, every sample from 1024 on must be 0.
            f.TextBox15.Text = "16"
            For Each name In {"XIP", "XOP", "XII"}
                Assert.All(Stage(f, name, 32768).Skip(1024), Sub(v) Assert.Equal(0.0, v))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PulserButtonsAndFields_RecomputeFromTheChosenShape()
        Using f = Shown()
            ' Delay 2 waves of 64 samples; tr,tf 0.1 scales the wave by 1 / 0.1.
            f.RadioButton4.Checked = True
            Dim xx = Stage(f, "XX")
            ' STEP is 0 through sample 128, the end of the 2 × 64 delay, then -10 to the end.
            Assert.Equal({0.0, -10.0, -10.0}, {xx(128), xx(129), xx(1023)})
            ' XCR lags the step, so at sample 1023 it is within 0.1 of -10.
            Assert.InRange(Stage(f, "XCR")(1023), -10.0, -9.9)

            f.RadioButton5.Checked = True
            xx = Stage(f, "XX")
            ' BURST is on from 128, off at 160 (half a wave in), and its fifth wave, from 128 + 4
            ' × 64, is the last one.
            Assert.Equal({-10.0, 0.0, -10.0, 0.0}, {xx(128), xx(160), xx(128 + 4 * 64), xx(128 + 5 * 64)})
            f.TextBox17.Text = "3"
            xx = Stage(f, "XX")
            ' TextBox17 sets the burst count: with 3, the third wave is on and the one from 128 +
            ' 3 × 64 is off.
            Assert.Equal({-10.0, 0.0}, {xx(128 + 2 * 64), xx(128 + 3 * 64)})
            f.TextBox24.Text = "1"
            ' 1 in TextBox24 brings the level from -10 down to -1.
            Assert.Equal(-1.0, Stage(f, "XX")(128))
        End Using
    End Sub

    <Fact>
    Public Sub ParameterFields_ClampStepAndRecalculate()
        Using f = Shown()
            f.TextBox26.Text = "50"
            ' 50 is clamped to the top value 30, and an empty box to the bottom value 3, both in
            ' the box and in NoOfRepeat.
            Assert.Equal({"30", "30"}, {f.TextBox26.Text, CStr(Field(f, "NoOfRepeat"))})
            f.TextBox26.Text = ""
            Assert.Equal({"3", "3"}, {f.TextBox26.Text, CStr(Field(f, "NoOfRepeat"))})
            KeyUp(f.TextBox26, Keys.PageUp)
            ' PageUp steps by 10, so 3 becomes 13.
            Assert.Equal(13, Field(f, "NoOfRepeat"))

            Wheel(f.TextBox14, 1)
            ' A notch shows three decimals; from 75 it lands on 80.
            Assert.Equal("11.000", f.TextBox14.Text)
            f.TextBox14.Text = "75"
            Wheel(f.TextBox14, 1)
            Assert.Equal("80.000", f.TextBox14.Text)
            f.TextBox14.Text = ""
            ' An empty box falls back to 0.001.
            Assert.Equal("0.001", f.TextBox14.Text)
            ' Each wheel handler snaps to its band's step: 0.005 + 0.0001, and 45 + 10 down to 50.
            f.CheckBox2.Checked = False
            f.TextBox21.Text = "0.005"
            Wheel(f.TextBox21, 1)
            Assert.Equal("5.1e-3", f.TextBox21.Text)
            ' From 0.05 a notch adds 0.001, which the box shows, so the next notch goes on from it.
            f.TextBox21.Text = "0.05"
            Wheel(f.TextBox21, 1)
            Wheel(f.TextBox21, 1)
            Assert.Equal("0.052", f.TextBox21.Text)
            f.CheckBox6.Checked = True
            f.TextBox28.Text = "45"
            Wheel(f.TextBox28, 1)
            Assert.Equal("50.00", f.TextBox28.Text)

            ' PageUp brings TextBox3 to 1.5, and Down then takes 0.01 off it.
            KeyUp(f.TextBox3, Keys.PageUp)
            Assert.Equal(1.5, Val(f.TextBox3.Text))
            KeyUp(f.TextBox3, Keys.Down)
            Assert.Equal(1.49, Val(f.TextBox3.Text), 9)
            KeyUp(f.TextBox30, Keys.PageDown)
            Assert.Equal("0.01", f.TextBox30.Text)

            Dim xcr = Stage(f, "XCR")
            f.TextBox13.Text = "2"
            Assert.NotEqual(xcr, Stage(f, "XCR"))

            ' The delay stays under 90 % of the width, and the width over 1.1 times the delay.
            f.TextBox25.Text = "30"
            ' 30 is cut to 0.9 × 16 = 14.4 for the 16-wave width.
            Assert.Equal(14.4, Val(f.TextBox25.Text), 9)
            f.TextBox25.Text = "10"
            f.TextBox15.Text = "1"
            ' With a delay of 10, a width of 1 is raised to 1.1 × 10 = 11.
            Assert.Equal(11.0, Val(f.TextBox15.Text), 9)
        End Using
    End Sub

    <Fact>
    Public Sub CouplantModesAndOptions_EnableTheirFieldsAndRecalculate()
        Using f = Shown()
            Dim fields = {f.TextBox4, f.TextBox5, f.TextBox6, f.TextBox7, f.TextBox8, f.TextBox9}
            Dim enabled = Function() fields.Select(Function(t) t.Enabled).ToArray()
            Dim xco = Stage(f, "XCO")
            f.RadioButton8.Checked = True
            ' RadioButton8 enables only the first three of the six fields, RadioButton9 none and
            ' RadioButton7 all six.
            Assert.Equal({True, True, True, False, False, False}, enabled())
            Assert.NotEqual(xco, Stage(f, "XCO"))
            f.RadioButton9.Checked = True
            Assert.Equal({False, False, False, False, False, False}, enabled())
            f.RadioButton7.Checked = True
            Assert.Equal({True, True, True, True, True, True}, enabled())
            ' Back on RadioButton7, XCO is exactly what it was, so switching modes leaves no trace
            ' in it.
            Assert.Equal(xco, Stage(f, "XCO"))

            Dim xop = Stage(f, "XOP")
            f.CheckBox1.Checked = True
            Assert.False(f.TextBox18.Enabled Or f.TextBox19.Enabled Or f.TextBox20.Enabled)
            ' CheckBox1 disables TextBox18 to TextBox20 and changes XOP; it is unchecked again so
            ' the later steps start from the usual state.
            Assert.NotEqual(xop, Stage(f, "XOP"))
            f.CheckBox1.Checked = False

            ' Without Auto Gain the typed gains hold; with it they are written again.
            f.CheckBox2.Checked = False
            Assert.True(f.TextBox21.Enabled And f.TextBox22.Enabled And f.TextBox23.Enabled)
            f.TextBox21.Text = "5"
            Assert.Equal("5", f.TextBox21.Text)
            f.CheckBox2.Checked = True
            Assert.False(f.TextBox21.Enabled Or f.TextBox22.Enabled Or f.TextBox23.Enabled)
            Assert.NotEqual("5", f.TextBox21.Text)

            For Each pair In {Tuple.Create(f.CheckBox6, f.TextBox28), Tuple.Create(f.CheckBox7, f.TextBox29), Tuple.Create(f.CheckBox8, f.TextBox30)}
                pair.Item1.Checked = True
                ' Each option box enables its own field, and unchecking CheckBox6 disables
                ' TextBox28 again.
                Assert.True(pair.Item2.Enabled)
            Next
            f.CheckBox6.Checked = False
            Assert.False(f.TextBox28.Enabled)

            ' No Comment leaves the plots without their titles.
            Dim withTitle = CountPixels(Snap(f.PictureBox1), Color.Black)
            f.CheckBox5.Checked = True
            ' Titles off removes at least 20 black pixels, but the plot keeps some.
            Assert.InRange(CountPixels(Snap(f.PictureBox1), Color.Black), 1, withTitle - 20)
        End Using
    End Sub

    <Fact>
    Public Sub Fft_DrawsTheSpectraOfTheChosenStages()
        Using f = Shown()
            f.CheckBox4.Checked = True
            ' Turning the spectra on sets TextBox25 to 4.
            Assert.Equal(4.0, Val(f.TextBox25.Text))
            Dim left = Snap(f.PictureBox11), right = Snap(f.PictureBox12)
            Assert.Equal(Color.Khaki.ToArgb(), left.GetPixel(2, 2).ToArgb())
            ' Each spectrum box has its own background and at least 50 pixels of its trace colour.
            Assert.InRange(CountPixels(left, Color.Blue), 50, Integer.MaxValue)
            Assert.Equal(Color.Plum.ToArgb(), right.GetPixel(2, 2).ToArgb())
            Assert.InRange(CountPixels(right, Color.Yellow), 50, Integer.MaxValue)

            Dim linear = CountPixels(left, Color.Blue)
            f.CheckBox9.Checked = True
            ' CheckBox9 changes how the spectrum is drawn, and while it is checked TextBox31
            ' changes it again.
            Assert.NotEqual(linear, CountPixels(Snap(f.PictureBox11), Color.Blue))
            Dim source = CountPixels(Snap(f.PictureBox11), Color.Blue)
            f.TextBox31.Text = "5"
            Assert.NotEqual(source, CountPixels(Snap(f.PictureBox11), Color.Blue))

            ' A delay past the transformed samples leaves a flat spectrum, on either scale.
            f.TextBox25.Text = "10"
            ' Unchecking CheckBox9 after the change shows that the other scale is flat as well.
            f.CheckBox9.Checked = False
            Assert.Equal(0, CountPixels(Snap(f.PictureBox11), Color.Blue))
        End Using
    End Sub

    ''' <summary>
    ''' Runs the program's start with these arguments and reports what its window shows.
    ''' </summary>
    Private Shared Function StartWith(ByVal ParamArray args() As String) As Object()
        ' The application object runs the program's own start, so /debug is read as on a real
        ' command line; Run blocks until the form closes.
        Dim app As New 音送信から受信.My.MyApplication()
        Dim t As New Timer With {.Interval = 100}
        Dim seen As Object() = Nothing
        AddHandler t.Tick, Sub()
                               ' The tick stops the timer first, so the checks run only once even
                               ' if they take longer than 100 ms.
                               t.Stop()
                               ' The first open form is the main window that the start created.
                               Dim f = CType(Application.OpenForms(0), Form1)
                               Application.DoEvents()
                               ' Calc.and Dsp. is clicked before looking, so the plot's background
                               ' has been drawn.
                               f.Button2.PerformClick()
                               seen = {f.SaveAsToolStripMenuItem.Enabled, f.ToolStripMenuItem3.Enabled, f.LoadWaveToolStripMenuItem.Enabled,
                                       f.Button3.Top >= 0, f.Button4.Top >= 0, Snap(f.PictureBox1).GetPixel(2, 2).ToArgb()}
                               ' Closing the main window ends app.Run, which then returns seen.
                               f.Close()
                           End Sub
        t.Start()
        app.Run(args)
        Return seen
    End Function

    <Fact>
    Public Sub DebugMode_EnablesTheFileItemsAndShowsTheTestButtons()
        ' With /debug the File items are enabled, the test buttons sit on screen (Top not
        ' negative) and plots are white; without it all of these are off and plots are light gray.
        Assert.Equal(New Object() {True, True, True, True, True, Color.White.ToArgb()}, StartWith("/debug"))
        Assert.Equal(New Object() {False, False, False, False, False, Color.LightGray.ToArgb()}, StartWith())
    End Sub

    <Fact>
    Public Sub Resize_LaysThePlotsOutAgain()
        Using f = Shown()
            f.Size = New Size(1016, 800)
            ' At 1016 × 800 the plots form two columns of width 498, the left one at x 2 and the
            ' right one at 2 + 498 + 2 = 502.
            Assert.Equal({2, 502, 502, 498, 498}, {f.PictureBox1.Left, f.PictureBox6.Left, f.PictureBox12.Left, f.PictureBox1.Width, f.PictureBox12.Width})
            Assert.Equal(f.PictureBox1.Top + f.PictureBox1.Height + 2, f.PictureBox2.Top)
            Assert.Equal(f.PictureBox11.Top, f.PictureBox12.Top)
        End Using
    End Sub

    <Fact>
    Public Sub Plots_StayOnScreenAfterAFieldChangeAWheelNotchAndAResize()
        Using f = Shown()
            ' What a user sees once the window's pending repaints have run.
            Dim traced = Function(box As Control)
                             ' Five rounds of message pumping and 50 ms sleeps let pending
                             ' repaints reach the screen before it is copied.
                             For i = 1 To 5
                                 Application.DoEvents()
                                 Threading.Thread.Sleep(50)
                             Next
                             Return CountPixels(Snap(box), Color.Black)
                         End Function
            f.TextBox2.Text = "30"
            ' At least 100 black pixels means the plot is still drawn after the field change.
            Assert.InRange(traced(f.PictureBox1), 100, Integer.MaxValue)
            Wheel(f.TextBox2, 1)
            Assert.InRange(traced(f.PictureBox6), 100, Integer.MaxValue)
            ' A resize lays the plots out and paints them again, and both must still show their
            ' trace.
            f.Size = New Size(1100, 1000)
            Assert.InRange(traced(f.PictureBox1), 100, Integer.MaxValue)
            Assert.InRange(traced(f.PictureBox6), 100, Integer.MaxValue)
        End Using
    End Sub

End Class
