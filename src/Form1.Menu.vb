' Serves the form's input controls and menu commands. Numeric text boxes can be stepped by mouse
' wheel or arrow and page keys, radio buttons and check boxes switch options, and menu items set
' the resolution, show help and version text, and save or load waveform data. Text box edits pass
' through a chain: a wheel or key handler writes a new Text, which raises TextChanged, which
' clamps the value and calls CalcAndDisp to recalculate from the current controls. The shared flag
' bStartUpFlg makes most handlers return at once while it is set. Loading a wave fills XEXT and
' sets ExtFileLoaded, which RadioButton6 needs before it will recalculate.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One wheel notch (Delta 120) moves the value by about one unit of the digit below its leading
    ''' digit, so the step grows with the magnitude. For example, 0.3 falls in the 0.7 band and
    ''' becomes 0.31; 5 becomes 5.1; 50 becomes 51. CLng rounds to the nearest whole number, and \
    ''' then cuts back to a multiple of 10 or 100 in the two upper bands.
    ''' </summary>
    Private Sub TextBox21_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox21.MouseWheel
        If bStartUpFlg Then Exit Sub
        Dim TP As Double = Val(TextBox21.Text)
        ' In the smallest band the step is 1e-5 and no rounding follows, so the result keeps full
        ' precision.
        If Math.Abs(TP) <= 0.0007 Then
            TP = TP + e.Delta / (120.0# * 100000.0#)
        ElseIf Math.Abs(TP) <= 0.007 Then
            TP = TP + e.Delta / (120.0# * 10000.0#)
            TP = CLng(10000.0# * TP) * 0.0001
        ElseIf Math.Abs(TP) <= 0.07 Then
            TP = TP + e.Delta / (120.0# * 1000.0#)
            TP = CLng(1000.0# * TP) * 0.001
        ElseIf Math.Abs(TP) <= 0.7 Then
            TP = TP + e.Delta / (120.0# * 100.0#)
            TP = CLng(100.0# * TP) * 0.01
        ElseIf Math.Abs(TP) <= 7.0# Then
            TP = TP + e.Delta / (120.0# * 10.0#)
            TP = CLng(10.0# * TP) * 0.1
        ElseIf Math.Abs(TP) <= 70.0# Then
            TP = TP + e.Delta / (120.0#)
            TP = CLng(TP)
        ElseIf Math.Abs(TP) <= 700 Then
            TP = TP + e.Delta / (12.0#)
            ' Example: 123 plus one notch gives 133, and (133 \ 10) * 10 gives 130, so the value
            ' snaps down to the tens.
            TP = (CLng(TP) \ 10) * 10
        Else
            TP = TP + e.Delta / (1.2#)
            TP = (CLng(TP) \ 100) * 100
        End If
        ' The wheel keeps the value between 1e-5 and 200, a narrower range than the 0.001 to
        ' 100000 that TextChanged enforces on typed input.
        If TP < 0.00001 Then TP = 0.00001
        If TP > 200.0# Then TP = 200.0#
        ' Values above 0.05 are shown with two or three decimals. Smaller values use scientific
        ' notation, so 0.003 shows as 3.0e-3. The assignment raises TextChanged, which
        ' recalculates.
        If TP > 0.05 Then
            TextBox21.Text = Format(TP, "0.00#")
        Else
            TextBox21.Text = Format(TP, "0.0e0")
        End If
    End Sub

    Private Sub TextBox21_TextChanged_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        If bStartUpFlg Then Exit Sub
        ' Assigning Text here raises this handler again, so a clamped entry runs CalcAndDisp
        ' twice.
        If Val(TextBox21.Text) < 0.001 Then TextBox21.Text = "0.001"
        If Val(TextBox21.Text) > 100000 Then TextBox21.Text = "100000"
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' While CheckBox2 is checked, TextBox21, 22 and 23 are disabled so they cannot be edited.
    ''' Either state triggers a recalculation.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If CheckBox2.Checked Then
            TextBox22.Enabled = False
            TextBox21.Enabled = False
            TextBox23.Enabled = False
        Else
            TextBox21.Enabled = True
            TextBox22.Enabled = True
            TextBox23.Enabled = True
        End If
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Up and Down step by 0.1, and PageUp and PageDown by 1. Str puts a leading space before
    ''' positive numbers, which Val ignores. There is no range check here because the TextChanged
    ''' handler raised by the assignment clamps the value.
    ''' </summary>
    Private Sub TextBox24_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox24.Text = Str(0.1 + Val(TextBox24.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox24.Text = Str(1 + Val(TextBox24.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox24.Text = Str(-0.1 + Val(TextBox24.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox24.Text = Str(-1 + Val(TextBox24.Text))
        End If
    End Sub

    ''' <summary>
    ''' The wheel moves the value in whole units below 30, so a fraction left by the arrow keys is
    ''' rounded away (12.4 plus one notch gives 13). Because the result is clamped to 0 to 99.9, the
    ''' tens and hundreds bands only run when the text was already above that range.
    ''' </summary>
    Private Sub TextBox24_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox24.MouseWheel
        If bStartUpFlg Then Exit Sub
        Dim TP As Double = Val(TextBox24.Text)
        If Math.Abs(TP) <= 30.0# Then
            TP = TP + e.Delta / (120.0#)
            TP = CLng(TP)
        ElseIf Math.Abs(TP) <= 300 Then
            TP = TP + e.Delta / (12.0#)
            TP = (CLng(TP) \ 10) * 10
        Else
            TP = TP + e.Delta / (1.2#)
            TP = (CLng(TP) \ 100) * 100
        End If
        If TP < 0.0# Then TP = 0.0#
        If TP > 99.9 Then TP = 99.9
        TextBox24.Text = Format(TP, "0.0")
    End Sub

    ''' <summary>
    ''' A value above 99.99 is reset to 99.9 rather than 99.99. Me.Refresh repaints the form before
    ''' the recalculation starts.
    ''' </summary>
    Private Sub TextBox24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged
        If bStartUpFlg Then Exit Sub
        If Val(TextBox24.Text) < 0.0# Then TextBox24.Text = "0.0"
        If Val(TextBox24.Text) > 99.99 Then TextBox24.Text = "99.9"
        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both on the button losing its check and on the one gaining it. Testing
    ''' Checked limits each switch to a single recalculation, from the newly selected button. The
    ''' other option buttons below follow the same pattern.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton4.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton3.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton2.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton5.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton1.Checked Then
            CalcAndDisp()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down step by 0.1, and PageUp and PageDown by 10. TextChanged then applies the limits.
    ''' </summary>
    Private Sub TextBox25_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox25.Text = Str(0.1 + Val(TextBox25.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox25.Text = Str(10 + Val(TextBox25.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox25.Text = Str(-0.1 + Val(TextBox25.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox25.Text = Str(-10 + Val(TextBox25.Text))
        End If
    End Sub

    ''' <summary>
    ''' Below 3, one notch adds 120/1200 = 0.1 with no rounding. Above that the value moves in whole
    ''' units, tens or hundreds. Only the lower bound is enforced here; TextChanged applies the
    ''' caps.
    ''' </summary>
    Private Sub TextBox25_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox25.MouseWheel
        If bStartUpFlg Then Exit Sub
        Dim TP As Double = Val(TextBox25.Text)
        If Math.Abs(TP) <= 3.0# Then
            TP = TP + e.Delta / (12.0# * 100.0#)
        ElseIf Math.Abs(TP) <= 30.0# Then
            TP = TP + e.Delta / (120.0#)
            TP = CLng(TP)
        ElseIf Math.Abs(TP) <= 300 Then
            TP = TP + e.Delta / (12.0#)
            TP = (CLng(TP) \ 10) * 10
        Else
            TP = TP + e.Delta / (1.2#)
            TP = (CLng(TP) \ 100) * 100
        End If
        If TP < 0.0# Then TP = 0.0#
        TextBox25.Text = Format(TP, "0.0")
    End Sub

    ''' <summary>
    ''' The value is capped first at 50 and then at 90% of the cycle count in TextBox15. For
    ''' example, with 20 cycles an entry of 25 becomes " 18". Each reassignment raises this handler
    ''' again, which then finds the value in range.
    ''' </summary>
    Private Sub TextBox25_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.TextChanged
        If bStartUpFlg Then Exit Sub
        If Val(TextBox25.Text) < 0.0# Then TextBox25.Text = "0.0"
        If Val(TextBox25.Text) > 50.0# Then TextBox25.Text = "50"
        If Val(TextBox25.Text) > 0.9 * Val(TextBox15.Text) Then TextBox25.Text = Str(0.9 * Val(TextBox15.Text))
        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' The prompt shows the current point count as a power of two, so 1024 shows as "10". Only
    ''' exponents strictly between 2 and 16 are accepted. An empty or cancelled input gives Val 0
    ''' and is ignored. No recalculation is started here.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim TP As String
        TP = InputBox("Please input resolution for one wave N", "Resolution", Format(Math.Log(NoOfDataOfOneWave) / Math.Log(2.0#), "0"))
        If Val(TP) > 2.0# And Val(TP) < 16.0# Then NoOfDataOfOneWave = 2.0# ^ Val(TP)
    End Sub

    ''' <summary>
    ''' Explorer is started on the help file in the application directory, and the call does not
    ''' wait for it to finish.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Dim MyProc As Integer
        MyProc = Shell("Explorer.exe """ & My.Application.Info.DirectoryPath & "\TransmitReceiveHelp.mht""", AppWinStyle.NormalFocus, False, -1)
    End Sub

    ''' <summary>
    ''' The lines are joined with vbCr and shown in one message box.
    ''' </summary>
    Private Sub VersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionToolStripMenuItem.Click
        Dim ST As String
        ST = "V.1.00 2009/12/25"
        ST = ST & vbCr & "V1.01 2009/12/28 speed up"
        ST = ST & vbCr & "CopyRight : Sample Works Co.,Ltd."
        ST = ST & vbCr & "　1-2-3 Sample Town Example City"
        MsgBox(ST, MsgBoxStyle.OkOnly, "Version")
    End Sub

    ''' <summary>
    ''' For "PULSER", writes a 32-line header followed by one line per sample of XX. For "ALL", the
    ''' text is started fresh with a column title row followed by eleven arrays per sample, so it
    ''' has no header block. Any other Index writes nothing. Runtime errors jump to L1, which
    ''' reports them and recalculates.
    ''' </summary>
    Private Sub DataSave(ByVal Index As String)
        On Error GoTo L1
        Dim I, NOC As Integer
        Dim ST, SF As String
        With SaveFileDialog1
            .RestoreDirectory = True
            .OverwritePrompt = True
            .Title = "Save Data As..."
            .Filter = "CSV(*.csv)|*.csv|Data(*.dat)|*.dat"
            .DefaultExt = "csv"
            .AddExtension = True
            .FilterIndex = 1
            ' Only .csv and .dat names are accepted. A cancelled dialog leaves the method before
            ' anything is written.
            If .ShowDialog() = DialogResult.OK Then
                If System.IO.Path.GetExtension(.FileName) = ".csv" Or System.IO.Path.GetExtension(.FileName) = ".dat" Then
                    SF = .FileName
                Else
                    MsgBox("Can be use TXT,CSV DAT only", MsgBoxStyle.OkOnly, "Caution")
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            SF = .FileName
        End With
        If SF = "" Or SF = "*.csv" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        ST = "PULSER data=," & SF & vbCr
        ST = ST & "Date:," & Now.ToString & vbCr
        ST = ST & "Type:," & sFuncType & vbCr
        ST = ST & "Data Number/Cycle =," & Str(NoOfDataOfOneWave) & vbCr
        NOC = Val(TextBox15.Text)
        ST = ST & "Number Cycle=," & TextBox15.Text & vbCr
        For I = 5 To 31
            ST = ST & Str(I) & ": , " & vbCr
        Next
        If Index = "PULSER" Then
            ' The sample count is points per cycle times the cycle count. For example, 1024 points
            ' and 3 cycles give indices 0 to 3071.
            For I = 0 To NoOfDataOfOneWave * NOC - 1
                ST = ST & Str(I) & " , " & Str(XX(I)) & vbCr
            Next
        ElseIf Index = "ALL" Then
            ST = "No.  , Pulser Intl. , After CR , Internal Press. , from X'tal , from Delay , from Couplant , to Couplant , to Delay , to X'tal , X'tal Intg. , after CR , =AMP Input" & vbCr

            For I = 0 To NoOfDataOfOneWave * NOC - 1
                ST = ST & Str(I) & " , " & Str(XX(I)) & " , " & Str(XCR(I)) & " , " & Str(XIP(I)) & _
                          " , " & Str(XOP(I)) & " , " & Str(XDO(I)) & " , " & Str(XCO(I)) & " , " & Str(XCI(I)) & _
                          " , " & Str(XDI(I)) & " , " & Str(XXI(I)) & " , " & Str(XII(I)) & " , " & Str(XAI(I)) & vbCr
            Next
        Else
            GoTo L0
        End If
        ' The first write replaces any existing file, and the second appends the trailer line
        ' after the data.
        My.Computer.FileSystem.WriteAllText(SF, ST, False)
        My.Computer.FileSystem.WriteAllText(SF, "LastData,Sample Works Co.Ltd.2009/12/25", True)
' On the normal exit only the cursor is restored. On the error path the cursor is restored and
' CalcAndDisp is also called.
L0:
        Me.Cursor = Cursors.Default
        Exit Sub
L1:
        If Err.Number <> 0 Then
            ST = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            MsgBox(ST, MsgBoxStyle.Information, "Error")
        End If
        Me.Cursor = Cursors.Default
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Reads the whole file as one string and acts only when its first field starts with "PULSER".
    ''' It then cuts the 32 header lines, keeping the text after the first comma, fills the cycle
    ''' count and point count from them, and parses the samples into XEXT. A file written by
    ''' DataSave("ALL") does not start with that word, so it is passed over without a message.
    ''' </summary>
    Private Sub DataOpen(ByVal Index As String)
        Dim I As Integer
        Dim ST, SF As String
        Dim HD(100) As String
        Dim Ver As String = "STD"
        Dim T As String

        On Error GoTo L0
        With OpenFileDialog1
            .CheckFileExists = True
            .RestoreDirectory = True
            .Title = "Function Data Open"
            .Filter = "CSV(*.csv)|*.csv|Data(*.dat)|*.dat"
            .FilterIndex = 1
            .DefaultExt = "csv"
            .AddExtension = True
            ' Presetting the name to "*.csv" matters because on cancel SF still takes FileName.
            ' The check before reading then sees "*.csv" and exits.
            .FileName = "*.csv"
            If .ShowDialog() = DialogResult.OK Then
                If System.IO.Path.GetExtension(.FileName) = ".csv" Or System.IO.Path.GetExtension(.FileName) = ".dat" Then
                    SF = .FileName
                Else
                    MsgBox("Please select data file", MsgBoxStyle.OkOnly, "Caution")
                    Exit Sub
                End If
            End If
            SF = .FileName
        End With
        If SF = "" Or SF = "*.csv" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        ST = My.Computer.FileSystem.ReadAllText(SF)

        ' The text before the first comma is the file's type tag.
        HD(0) = Mid(ST, 1, InStr(ST, ",") - 1)
        If Mid(HD(0), 1, 6) = "PULSER" Then
            If Index <> "PULSER" Then
                MessageBox.Show("ファイルのタイプが異なります。", "注意", MessageBoxButtons.OK)
                GoTo L10
            Else
                ' Each pass drops the text up to the next comma, keeps the rest of that line as
                ' HD(I), and moves past the vbCr. HD(3) is the points per cycle and HD(4) the
                ' cycle count. For example, the line "Data Number/Cycle =, 1024" gives " 1024".
                For I = 0 To 31
                    ST = Mid(ST, InStr(ST, ",") + 1)
                    HD(I) = Strings.Left(ST, InStr(ST, vbCr) - 1)
                    ST = Mid(ST, InStr(ST, vbCr) + 1)
                Next
                TextBox15.Text = HD(4)
                NoOfDataOfOneWave = Val(HD(3))

                ' This skips the index field of the first data line. In each pass the text up to
                ' vbCr is the sample value, and moving past the next comma lands on the value of
                ' the following line. For example, "0 ,  0.5" then "1 ,  0.7" give 0.5 and then
                ' 0.7.
                ST = Mid(ST, InStr(ST, ",") + 1)
                For I = 0 To NoOfDataOfOneWave * Val(TextBox15.Text) - 1
                    T = Strings.Left(ST, InStr(ST, vbCr) - 1)
                    XEXT(I) = Val(T)
                    ST = Mid(ST, InStr(ST, ",") + 1)
                Next
                ' The flag is set only after every sample has been parsed, so a file that fails
                ' partway leaves it unchanged.
                ExtFileLoaded = True
            End If
        End If
L10:
        Me.Cursor = Cursors.Default
        Exit Sub
L0:
        If Err.Number <> 0 Then
            ST = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            MsgBox(ST, MsgBoxStyle.Information, "Error")
        End If
        Me.Cursor = Cursors.Default
        CalcAndDisp()
    End Sub

    Private Sub LoadWaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadWaveToolStripMenuItem.Click
        DataOpen("PULSER")
        ' Checking RadioButton6 raises its handler, which recalculates with the loaded wave. If it
        ' is already checked, the recalculation is started here.
        If ExtFileLoaded And RadioButton6.Checked Then CalcAndDisp()
        If ExtFileLoaded And RadioButton6.Checked = False Then RadioButton6.Checked = True
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        DataSave("PULSER")
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        DataSave("ALL")
    End Sub

    ''' <summary>
    ''' End stops the program immediately, without the form's normal closing sequence.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        End
    End Sub

    ''' <summary>
    ''' RadioButton8 enables TextBox4 to 6 and disables 7 to 9, RadioButton9 disables all six, and
    ''' RadioButton7 enables all six. The enabled state is set on both check and uncheck events, but
    ''' only the checked button recalculates.
    ''' </summary>
    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        If bStartUpFlg Then Exit Sub
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = False
        TextBox8.Enabled = False
        TextBox9.Enabled = False
        If RadioButton8.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        If bStartUpFlg Then Exit Sub
        TextBox4.Enabled = False
        TextBox5.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TextBox8.Enabled = False
        TextBox9.Enabled = False
        If RadioButton9.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        If bStartUpFlg Then Exit Sub
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TextBox8.Enabled = True
        TextBox9.Enabled = True
        If RadioButton7.Checked Then
            CalcAndDisp()
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys step by 1 and the page keys by 10, with the same 3 to 30 limits as the other
    ''' handlers.
    ''' </summary>
    Private Sub TextBox26_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox26.Text = Str(1 + Val(TextBox26.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox26.Text = Str(10 + Val(TextBox26.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox26.Text = Str(-1 + Val(TextBox26.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox26.Text = Str(-10 + Val(TextBox26.Text))
        End If
        ' The range is 3 to 30 in all three TextBox26 handlers. TextChanged also copies the value
        ' to NoOfRepeat before recalculating.
        If Val(TextBox26.Text) < 3 Then TextBox26.Text = "3"
        If Val(TextBox26.Text) > 30 Then TextBox26.Text = "30"
    End Sub

    ''' <summary>
    ''' One notch changes the count by 1. This handler does not check bStartUpFlg, but the
    ''' TextChanged it raises does.
    ''' </summary>
    Private Sub TextBox26_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox26.MouseWheel
        TextBox26.Text = Str(Val(TextBox26.Text) + e.Delta / (120.0#))
        If Val(TextBox26.Text) < 3 Then TextBox26.Text = "3"
        If Val(TextBox26.Text) > 30 Then TextBox26.Text = "30"
    End Sub

    ''' <summary>
    ''' On each single-line If, both statements after Then run only when the condition holds. For
    ''' example, "45" sets NoOfRepeat to 30 and rewrites the text, which raises this handler again
    ''' with the value already in range.
    ''' </summary>
    Private Sub TextBox26_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox26.TextChanged
        If bStartUpFlg Then Exit Sub
        NoOfRepeat = Val(TextBox26.Text)
        If NoOfRepeat > 30 Then NoOfRepeat = 30 : TextBox26.Text = "30"
        If NoOfRepeat < 3 Then NoOfRepeat = 3 : TextBox26.Text = "3"

        Me.Refresh()
        CalcAndDisp()
    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton10.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub RadioButton11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton11.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton11.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub RadioButton12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton12.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton12.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub RadioButton13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton13.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton13.Checked Then
            CalcAndDisp()
        End If
    End Sub

    ''' <summary>
    ''' If no wave file is loaded, the warning is shown and the button stays checked without a
    ''' recalculation.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If bStartUpFlg Then Exit Sub
        If RadioButton6.Checked And ExtFileLoaded = False Then
            MsgBox("Please Load Wave File at first", MsgBoxStyle.OkOnly, "Caution")
            Exit Sub
        End If
        If RadioButton6.Checked Then
            CalcAndDisp()
        End If
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter
    End Sub

    ''' <summary>
    ''' The wheel uses whole-unit steps below 30, tens up to 300 and hundreds above, clamped to 1 to
    ''' 100. The "00" format pads single digits, so 5 shows as "05".
    ''' </summary>
    Private Sub TextBox27_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox27.MouseWheel
        If bStartUpFlg Then Exit Sub
        Dim TP As Double = Val(TextBox27.Text)
        If Math.Abs(TP) <= 30.0# Then
            TP = TP + e.Delta / (120.0#)
            TP = CLng(TP)
        ElseIf Math.Abs(TP) <= 300 Then
            TP = TP + e.Delta / (12.0#)
            TP = (CLng(TP) \ 10) * 10
        Else
            TP = TP + e.Delta / (1.2#)
            TP = (CLng(TP) \ 100) * 100
        End If
        If TP < 1 Then TP = 1.0#
        If TP > 100 Then TP = 100.0#
        TextBox27.Text = Format(TP, "00")
    End Sub

    ''' <summary>
    ''' The value is kept between 1 and 100 before the repaint and recalculation.
    ''' </summary>
    Private Sub TextBox27_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox27.TextChanged
        If bStartUpFlg Then Exit Sub
        If Val(TextBox27.Text) < 1.0# Then TextBox27.Text = "1"
        If Val(TextBox27.Text) > 100.0# Then TextBox27.Text = "100"
        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' bStartUpFlg is set while TextBox28 is enabled or disabled, so any handler raised by that
    ''' change returns early. The flag is then cleared and one recalculation runs.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If bStartUpFlg Then Exit Sub
        bStartUpFlg = True
        If CheckBox6.Checked Then
            TextBox28.Enabled = True
        Else
            TextBox28.Enabled = False
        End If
        bStartUpFlg = False
        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Up and Down step by 0.01, and PageUp and PageDown by 1. The result is kept between 0.01 and
    ''' 99.99.
    ''' </summary>
    Private Sub TextBox28_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox28.Text = Str(0.01 + Val(TextBox28.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox28.Text = Str(1 + Val(TextBox28.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox28.Text = Str(-0.01 + Val(TextBox28.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox28.Text = Str(-1 + Val(TextBox28.Text))
        End If
        If Val(TextBox28.Text) < 0.01 Then TextBox28.Text = "0.01"
        If Val(TextBox28.Text) > 99.99 Then TextBox28.Text = "99.99"
    End Sub

End Class
