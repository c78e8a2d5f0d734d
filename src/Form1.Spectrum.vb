' Keeps three numeric text boxes within 0.01 to 99.99 and two within 1 to 10, and sets up the
' checkboxes that enable those boxes or control the spectrum view. Arrow keys, page keys and the
' mouse wheel only rewrite a box's Text. The TextChanged handler that this fires clamps the value
' and recalculates: CalcAndDisp runs for the first group, and CalcFFTs runs for the FFT settings,
' but only while CheckBox4 is checked. Most handlers return at once while bStartUpFlg is True. The
' checkbox handlers raise that flag themselves while they change other controls, so those changes
' do not start a second recalculation.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "受信振動子の厚さ"
    ''' <summary>
    ''' The wheel step grows with the value's size, so small values get fine steps. At the usual 120
    ''' per notch, the step is 0.01 up to 0.3, 0.1 up to 3, 1 up to 30, 10 up to 300 and 100 beyond
    ''' that. Example: 2.00 plus one notch gives 2.10, and 5.40 plus one notch gives 6.40, which is
    ''' rounded to 6.
    ''' </summary>
    Private Sub TextBox28_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox28.MouseWheel
        If bStartUpFlg = True Then Exit Sub

        Dim dMem As Double
        dMem = Val(TextBox28.Text)

        If Math.Abs(dMem) <= 0.3 Then
            dMem = dMem + (e.Delta / 12000)
        ElseIf Math.Abs(dMem) <= 3 Then
            dMem = dMem + (e.Delta / 1200)
        ElseIf Math.Abs(dMem) <= 30 Then
            dMem = dMem + (e.Delta / 120)
            ' CLng rounds to the nearest whole number, with ties going to even, so in this band
            ' the box ends on a whole value such as 6.00.
            dMem = CLng(dMem)
        ElseIf Math.Abs(dMem) <= 300 Then
            dMem = dMem + (e.Delta / 12)
            ' The \ operator first rounds dMem to a whole number and then divides without a
            ' remainder. So 55 becomes 50, and the value lands on a multiple of 10, or of 100 in
            ' the next branch.
            dMem = (dMem \ 10) * 10
        Else
            dMem = dMem + (e.Delta / 1.2)
            dMem = (dMem \ 100) * 100
        End If

        If dMem < 0.01 Then dMem = 0.01
        If dMem > 99.99 Then dMem = 99.99
        ' Assigning Text fires TextChanged, which clamps again and runs CalcAndDisp, so the wheel
        ' handler needs no recalculation call of its own. If the text does not change, for example
        ' when it is already at 99.99, nothing is recalculated.
        TextBox28.Text = Format$(dMem, "0.00")

    End Sub

    ''' <summary>
    ''' Also catches typed input. Val reads only a leading number and gives 0 otherwise, so "abc"
    ''' becomes "0.01". The clamping assignment fires this handler once more with the corrected
    ''' text.
    ''' </summary>
    Private Sub TextBox28_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox28.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox28.Text) < 0.01 Then TextBox28.Text = "0.01"
        If Val(TextBox28.Text) > 99.99 Then TextBox28.Text = "99.99"

        ' Refresh repaints the form and its child controls at once, so anything drawn on them
        ' earlier with CreateGraphics, as Graph does, is cleared before CalcAndDisp runs.
        Me.Refresh()
        Call CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Up and Down step the value by 0.01, and PageUp and PageDown by 1. Str$ writes a leading
    ''' space before a non-negative number, which Val skips on the next read. This handler runs
    ''' whatever bStartUpFlg holds.
    ''' </summary>
    Private Sub TextBox29_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox29.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox29.Text = Str$(0.01 + Val(TextBox29.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox29.Text = Str$(1.0 + Val(TextBox29.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox29.Text = Str$(-0.01 + Val(TextBox29.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox29.Text = Str$(-1.0 + Val(TextBox29.Text))
        End If
        ' Each Text assignment above has already fired TextChanged, which clamps and recalculates;
        ' these lines apply the same range again. Example: 0.01 with Down gives "0", which ends as
        ' "0.01".
        If Val(TextBox29.Text) < 0.01 Then TextBox29.Text = "0.01"
        If Val(TextBox29.Text) > 99.99 Then TextBox29.Text = "99.99"

    End Sub

    ''' <summary>
    ''' Uses the same banded stepping, rounding and 0.01 to 99.99 clamp as the TextBox28 wheel
    ''' handler.
    ''' </summary>
    Private Sub TextBox29_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox29.MouseWheel
        If bStartUpFlg = True Then Exit Sub

        Dim dMem As Double
        dMem = Val(TextBox29.Text)

        If Math.Abs(dMem) <= 0.3 Then
            dMem = dMem + (e.Delta / 12000)
        ElseIf Math.Abs(dMem) <= 3 Then
            dMem = dMem + (e.Delta / 1200)
        ElseIf Math.Abs(dMem) <= 30 Then
            dMem = dMem + (e.Delta / 120)
            dMem = CLng(dMem)
        ElseIf Math.Abs(dMem) <= 300 Then
            dMem = dMem + (e.Delta / 12)
            dMem = (dMem \ 10) * 10
        Else
            dMem = dMem + (e.Delta / 1.2)
            dMem = (dMem \ 100) * 100
        End If

        If dMem < 0.01 Then dMem = 0.01
        If dMem > 99.99 Then dMem = 99.99
        TextBox29.Text = Format$(dMem, "0.00")

    End Sub
    Private Sub TextBox29_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox29.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox29.Text) < 0.01 Then TextBox29.Text = "0.01"
        If Val(TextBox29.Text) > 99.99 Then TextBox29.Text = "99.99"

        Me.Refresh()
        Call CalcAndDisp()
    End Sub

    Private Sub TextBox30_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox30.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox30.Text = Str$(0.01 + Val(TextBox30.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox30.Text = Str$(1.0 + Val(TextBox30.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox30.Text = Str$(-0.01 + Val(TextBox30.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox30.Text = Str$(-1.0 + Val(TextBox30.Text))
        End If
        If Val(TextBox30.Text) < 0.01 Then TextBox30.Text = "0.01"
        If Val(TextBox30.Text) > 99.99 Then TextBox30.Text = "99.99"
    End Sub

    Private Sub TextBox30_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox30.MouseWheel
        If bStartUpFlg = True Then Exit Sub

        Dim dMem As Double
        dMem = Val(TextBox30.Text)

        If Math.Abs(dMem) <= 0.3 Then
            dMem = dMem + (e.Delta / 12000)
        ElseIf Math.Abs(dMem) <= 3 Then
            dMem = dMem + (e.Delta / 1200)
        ElseIf Math.Abs(dMem) <= 30 Then
            dMem = dMem + (e.Delta / 120)
            dMem = CLng(dMem)
        ElseIf Math.Abs(dMem) <= 300 Then
            dMem = dMem + (e.Delta / 12)
            dMem = (dMem \ 10) * 10
        Else
            dMem = dMem + (e.Delta / 1.2)
            dMem = (dMem \ 100) * 100
        End If

        If dMem < 0.01 Then dMem = 0.01
        If dMem > 99.99 Then dMem = 99.99
        TextBox30.Text = Format$(dMem, "0.00")

    End Sub
    Private Sub TextBox30_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox30.TextChanged
        If bStartUpFlg = True Then Exit Sub
        If Val(TextBox30.Text) < 0.01 Then TextBox30.Text = "0.01"
        If Val(TextBox30.Text) > 99.99 Then TextBox30.Text = "99.99"
        Me.Refresh()
        Call CalcAndDisp()
    End Sub
#End Region

#Region "受信振動子の厚さの切替"
    ''' <summary>
    ''' The checkbox controls whether TextBox29 can be edited. The flag is raised around the Enabled
    ''' change so that flag-checking handlers ignore it, and CalcAndDisp then runs once for the new
    ''' state.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If bStartUpFlg = True Then Exit Sub
        bStartUpFlg = True
        If CheckBox7.Checked = True Then
            TextBox29.Enabled = True
        Else
            TextBox29.Enabled = False
        End If
        bStartUpFlg = False
        Me.Refresh()
        Call CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Works like CheckBox7, but controls TextBox30.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If bStartUpFlg = True Then Exit Sub
        bStartUpFlg = True
        If CheckBox8.Checked = True Then
            TextBox30.Enabled = True
        Else
            TextBox30.Enabled = False
        End If
        bStartUpFlg = False
        Me.Refresh()
        Call CalcAndDisp()
    End Sub

#End Region

#Region "FFT画面"
    ''' <summary>
    ''' Checking the box sets TextBox25 to a quarter of TextBox15, so 40 gives " 10", and does so
    ''' with the flag raised so handlers that check it stay idle. It then runs CalcFFTs. Unchecking
    ''' it does nothing here.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If bStartUpFlg = True Then Exit Sub

        If CheckBox4.Checked = True Then
            bStartUpFlg = True
            TextBox25.Text = Str$(Val(TextBox15.Text) * 0.25)
            bStartUpFlg = False
        End If

        If CheckBox4.Checked = True Then
            Call CalcFFTs()
        End If
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If bStartUpFlg = True Then Exit Sub
        ' Unlike CheckBox4 and CheckBox9, this box triggers the full CalcAndDisp.
        Me.Refresh()
        Call CalcAndDisp()
    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If bStartUpFlg = True Then Exit Sub
        ' While CheckBox4 is clear, toggling this box recomputes nothing.
        If CheckBox4.Checked = True Then
            Call CalcFFTs()
        End If
    End Sub

    ''' <summary>
    ''' Steps are whole numbers: 1 for the arrow keys and 10 for the page keys, clamped to 1 to 10.
    ''' So 3 with PageUp gives 13, which is stored as 10.
    ''' </summary>
    Private Sub TextBox31_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox31.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox31.Text = Str$(1 + Val(TextBox31.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox31.Text = Str$(10 + Val(TextBox31.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox31.Text = Str$(-1 + Val(TextBox31.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox31.Text = Str$(-10 + Val(TextBox31.Text))
        End If
        If Val(TextBox31.Text) < 1 Then TextBox31.Text = "1"
        If Val(TextBox31.Text) > 10 Then TextBox31.Text = "10"
    End Sub

    Private Sub TextBox31_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox31.MouseWheel
        If bStartUpFlg = True Then Exit Sub

        Dim dMem As Double
        dMem = Val(TextBox31.Text)

        ' Values here stay between 1 and 10, so only the first band applies. One notch changes the
        ' value by 1, and CLng rounds the result, so 4 plus one notch up gives 5.
        If Math.Abs(dMem) <= 30 Then
            dMem = dMem + (e.Delta / 120)
            dMem = CLng(dMem)
        ElseIf Math.Abs(dMem) <= 300 Then
            dMem = dMem + (e.Delta / 12)
            dMem = (dMem \ 10) * 10
        Else
            dMem = dMem + (e.Delta / 1.2)
            dMem = (dMem \ 100) * 100
        End If

        If dMem < 1 Then dMem = 1
        If dMem > 10 Then dMem = 10
        ' Format "0" writes a whole number, and the TextChanged this fires runs CalcFFTs when
        ' CheckBox4 is checked.
        TextBox31.Text = Format$(dMem, "0")

    End Sub

    ''' <summary>
    ''' This redraws only the spectrum, not CalcAndDisp, and only while CheckBox4 is checked.
    ''' </summary>
    Private Sub TextBox31_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox31.TextChanged
        If bStartUpFlg = True Then Exit Sub

        ' Also limits typed values, so "25" becomes "10".
        If Val(TextBox31.Text) < 1 Then TextBox31.Text = "1"
        If Val(TextBox31.Text) > 10 Then TextBox31.Text = "10"

        If CheckBox4.Checked = True Then
            Call CalcFFTs()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys, steps and 1 to 10 clamp as TextBox31.
    ''' </summary>
    Private Sub TextBox32_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox32.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox32.Text = Str$(1 + Val(TextBox32.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox32.Text = Str$(10 + Val(TextBox32.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox32.Text = Str$(-1 + Val(TextBox32.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox32.Text = Str$(-10 + Val(TextBox32.Text))
        End If
        If Val(TextBox32.Text) < 1 Then TextBox32.Text = "1"
        If Val(TextBox32.Text) > 10 Then TextBox32.Text = "10"
    End Sub

    Private Sub TextBox32_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox32.MouseWheel
        If bStartUpFlg = True Then Exit Sub

        Dim dMem As Double
        dMem = Val(TextBox32.Text)

        If Math.Abs(dMem) <= 30 Then
            dMem = dMem + (e.Delta / 120)
            dMem = CLng(dMem)
        ElseIf Math.Abs(dMem) <= 300 Then
            dMem = dMem + (e.Delta / 12)
            dMem = (dMem \ 10) * 10
        Else
            dMem = dMem + (e.Delta / 1.2)
            dMem = (dMem \ 100) * 100
        End If

        If dMem < 1 Then dMem = 1
        ' The wheel accepts up to 100, but assigning Text fires TextChanged, which lowers anything
        ' above 10 to 10. So 10 plus one notch is written as 11 and then stored as 10.
        If dMem > 100 Then dMem = 100
        TextBox32.Text = Format$(dMem, "0")

    End Sub

    Private Sub TextBox32_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox32.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox32.Text) < 1 Then TextBox32.Text = "1"
        If Val(TextBox32.Text) > 10 Then TextBox32.Text = "10"

        If CheckBox4.Checked = True Then
            Call CalcFFTs()
        End If

    End Sub

#End Region

End Class
