' Handlers for a set of numeric input boxes on the form. Each keeps its box's value on a step grid
' and inside a fixed range, then triggers the form's recalculation. The wheel and key handlers
' only rewrite the box text. Setting Text raises that box's TextChanged handler, which applies its
' own range clamp and calls CalcAndDisp, so recalculation happens in TextChanged. Every wheel and
' text-change handler returns at once while bStartUpFlg is True, so startup code can fill the
' boxes without clamping or calculation; the KeyUp handlers do not check the flag. Values are read
' with Val, so empty or non-numeric text reads as 0 and is pushed up to the box's minimum.
Imports System
Imports VB = Microsoft.VisualBasic

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on the TextBox10 handlers below can attach to its
    ''' KeyUp, MouseWheel and TextChanged events.
    ''' </summary>
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Steps the value by an increment chosen from its current magnitude, so one notch changes
    ''' roughly its second significant digit. e.Delta is normally 120 per notch, giving steps from
    ''' 0.00001 below 0.0007 up to 100 above 700. After the step the value is snapped to that band's
    ''' grid, clamped to 0.00001..200 and written back, which raises TextBox8_TextChanged to
    ''' recalculate.
    ''' </summary>
    Private Sub TextBox8_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox8.MouseWheel
        Dim dDeta As Double

        ' Scrolling is ignored until startup has finished.
        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox8.Text)
        ' Smallest band: each notch adds 120 / 12000000 = 0.00001 and nothing is snapped, so
        ' 0.0005 becomes 0.00051.
        If Math.Abs(dDeta) <= 0.0007 Then
            dDeta += e.Delta / 12000000
        ElseIf Math.Abs(dDeta) <= 0.007 Then
            dDeta += e.Delta / (120 * 10000)
            ' CType to Long rounds to the nearest whole number, so this snaps to the 0.0001 grid.
            ' For example, 0.0012 plus one notch gives 0.0013.
            dDeta = CType(10000 * dDeta, Long) * 0.0001
        ElseIf Math.Abs(dDeta) <= 0.07 Then
            ' The band is picked from the value before stepping, so crossing a boundary moves onto
            ' the coarser grid. 0.0071 plus one notch is 0.0081, and 1000 * 0.0081 rounds to 8,
            ' giving 0.008.
            dDeta += e.Delta / (120 * 1000)
            dDeta = CType(1000 * dDeta, Long) * 0.001
        ElseIf Math.Abs(dDeta) <= 0.7 Then
            dDeta += e.Delta / (120 * 100)
            ' One notch adds 0.01 and the result is rounded to the 0.01 grid, so 0.5 becomes 0.51.
            dDeta = CType(100 * dDeta, Long) * 0.01
        ElseIf Math.Abs(dDeta) <= 7 Then
            dDeta += e.Delta / (120 * 10)
            dDeta = CType(10 * dDeta, Long) * 0.1
        ElseIf Math.Abs(dDeta) <= 70 Then
            ' Whole-number band: one notch adds 1 and CType rounds to the nearest integer, so 12.4
            ' scrolled up becomes 13.
            dDeta += e.Delta / (120 * 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 700 Then
            ' 120 / 10 is 12, so a notch adds 10, and the integer division \ then drops the units
            ' digit. For example, 95 plus one notch gives 105 and then 100.
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            ' A notch adds 100 and the value is cut to a multiple of 100; with the cap below, any
            ' result over 200 ends as 200.
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        ' The 0.00001..200 range matches the clamp in TextBox8_TextChanged, so that handler leaves
        ' the written text unchanged.
        If dDeta < 0.00001 Then
            dDeta = 0.00001
        End If
        If dDeta > 200 Then
            dDeta = 200
        End If

        '--- 表示 -- 
        If dDeta > 0.05 Then
            TextBox8.Text = VB.Format(dDeta, "0.00#")
        Else
            TextBox8.Text = VB.Format(dDeta, "0.0e0")
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever TextBox8's text changes, including when the wheel handler writes it.
    ''' Out-of-range text is replaced by the nearest limit, and that assignment raises this handler
    ''' again. The nested call finds the value in range and recalculates, then this call continues
    ''' and recalculates once more.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If bStartUpFlg = True Then Exit Sub

        ' Val returns 0 for empty or non-numeric text, so clearing the box sets it to 0.00001.
        If Val(TextBox8.Text) < 0.00001 Then
            TextBox8.Text = "0.00001"
        End If
        If Val(TextBox8.Text) > 200 Then
            TextBox8.Text = "200"
        End If

        ' Refresh repaints the form at once, so the new text shows before CalcAndDisp runs.
        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Uses the same stepping bands, snapping, 0.00001..200 range and display format as
    ''' TextBox8_MouseWheel, applied to TextBox11.
    ''' </summary>
    Private Sub TextBox11_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox11.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox11.Text)
        If Math.Abs(dDeta) <= 0.0007 Then
            dDeta += e.Delta / 12000000
        ElseIf Math.Abs(dDeta) <= 0.007 Then
            dDeta += e.Delta / (120 * 10000)
            dDeta = CType(10000 * dDeta, Long) * 0.0001
        ElseIf Math.Abs(dDeta) <= 0.07 Then
            dDeta += e.Delta / (120 * 1000)
            dDeta = CType(1000 * dDeta, Long) * 0.001
        ElseIf Math.Abs(dDeta) <= 0.7 Then
            dDeta += e.Delta / (120 * 100)
            dDeta = CType(100 * dDeta, Long) * 0.01
        ElseIf Math.Abs(dDeta) <= 7 Then
            dDeta += e.Delta / (120 * 10)
            dDeta = CType(10 * dDeta, Long) * 0.1
        ElseIf Math.Abs(dDeta) <= 70 Then
            dDeta += e.Delta / (120 * 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 700 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.00001 Then
            dDeta = 0.00001
        End If
        If dDeta > 200 Then
            dDeta = 200
        End If

        '--- 表示 -- 
        If dDeta > 0.05 Then
            TextBox11.Text = VB.Format(dDeta, "0.00#")
        Else
            TextBox11.Text = VB.Format(dDeta, "0.0e0")
        End If
    End Sub

    ''' <summary>
    ''' Same 0.00001..200 clamp, repaint and recalculation as TextBox8_TextChanged.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox11.Text) < 0.00001 Then
            TextBox11.Text = "0.00001"
        End If
        If Val(TextBox11.Text) > 200 Then
            TextBox11.Text = "200"
        End If

        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Keeps the value within 0.1..100 and then no lower than 1.1 times TextBox25's value. Because
    ''' the TextBox25 check runs last, it wins over the 100 cap. With TextBox25 at 5 the floor is
    ''' about 5.5, and typing 3 turns the text into that value.
    ''' </summary>
    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox15.Text) < (0.1) Then
            TextBox15.Text = "0.1"
        End If
        If Val(TextBox15.Text) > (100) Then
            TextBox15.Text = "100"
        End If
        If Val(TextBox15.Text) < (1.1 * Val(TextBox25.Text)) Then
            ' Str writes positive numbers with a leading space, which Val ignores when the text is
            ' read back.
            TextBox15.Text = Str(Val(TextBox25.Text) * 1.1)
        End If

        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Up and Down step by 0.01, PageUp and PageDown by 1, then the result is kept within
    ''' 0.01..99.99. Each assignment raises TextBox3_TextChanged, whose upper limit is 99.9, so a
    ''' step that lands on 99.99 is rewritten there as 99.90.
    ''' </summary>
    Private Sub TextBox3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox3.Text = Str(0.01 + Val(TextBox3.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox3.Text = Str(1 + Val(TextBox3.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox3.Text = Str(-0.01 + Val(TextBox3.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox3.Text = Str(-1 + Val(TextBox3.Text))
        End If
        ' These limits sit outside the key test, so they run after every released key, not only
        ' the four stepping keys.
        If Val(TextBox3.Text) < (0.01) Then
            TextBox3.Text = "0.01"
        End If
        If Val(TextBox3.Text) > (99.99) Then
            TextBox3.Text = "99.99"
        End If
    End Sub

    ''' <summary>
    ''' Wheel stepping for values in 0.01..99.99: one notch adds 0.01 up to 0.3, 0.1 up to 3, 1 up
    ''' to 30, 10 up to 300 and 100 above. Each band snaps to its own step. Tracing upward from 0.30
    ''' gives 0.31, then 0.41 snapped to 0.4, because the band is chosen before the step.
    ''' </summary>
    Private Sub TextBox3_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox3.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox3.Text)
        If Math.Abs(dDeta) <= 0.3 Then
            dDeta += e.Delta / (120 * 100)
        ElseIf Math.Abs(dDeta) <= 3 Then
            dDeta += e.Delta / (120 * 10)
            ' Rounding to the 0.1 grid: 0.41 times 10 is 4.1, which CType rounds to 4, giving 0.4.
            dDeta = CType(dDeta * 10, Long) / 10
        ElseIf Math.Abs(dDeta) <= 30 Then
            dDeta += e.Delta / (120 / 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 300 Then
            ' A notch moves by 10 and \ truncates toward zero, so 35 scrolled down becomes 25 and
            ' then 20.
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        ' These limits match the KeyUp handler's 0.01..99.99; TextChanged then caps at 99.9, so
        ' scrolling to the top ends at 99.90.
        If dDeta < 0.01 Then
            dDeta = 0.01
        End If
        If dDeta > 99.99 Then
            dDeta = 99.99
        End If

        '--- 表示 -- 
        TextBox3.Text = VB.Format(dDeta, "0.00")
    End Sub

    ''' <summary>
    ''' Clamps TextBox3 to 0.01..99.9, a slightly lower ceiling than the key and wheel handlers use,
    ''' then repaints and recalculates.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox3.Text) < (0.01) Then
            TextBox3.Text = "0.01"
        End If
        If Val(TextBox3.Text) > (99.9) Then
            TextBox3.Text = "99.90"
        End If

        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Same key steps and limits as TextBox3_KeyUp; each write raises TextBox4_TextChanged, which
    ''' applies its 99.9 ceiling.
    ''' </summary>
    Private Sub TextBox4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox4.Text = Str(0.01 + Val(TextBox4.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox4.Text = Str(1 + Val(TextBox4.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox4.Text = Str(-0.01 + Val(TextBox4.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox4.Text = Str(-1 + Val(TextBox4.Text))
        End If
        If Val(TextBox4.Text) < (0.01) Then
            TextBox4.Text = "0.01"
        End If
        If Val(TextBox4.Text) > (99.99) Then
            TextBox4.Text = "99.99"
        End If
    End Sub

    ''' <summary>
    ''' Same banded wheel stepping and 0.01..99.99 range as TextBox3_MouseWheel, shown with two
    ''' decimals.
    ''' </summary>
    Private Sub TextBox4_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox4.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox4.Text)
        If Math.Abs(dDeta) <= 0.3 Then
            dDeta += e.Delta / (120 * 100)
        ElseIf Math.Abs(dDeta) <= 3 Then
            dDeta += e.Delta / (120 * 10)
            dDeta = CType(dDeta * 10, Long) / 10
        ElseIf Math.Abs(dDeta) <= 30 Then
            dDeta += e.Delta / (120 / 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 300 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.01 Then
            dDeta = 0.01
        End If
        If dDeta > 99.99 Then
            dDeta = 99.99
        End If

        '--- 表示 -- 
        TextBox4.Text = VB.Format(dDeta, "0.00")
    End Sub

    ''' <summary>
    ''' Clamps to 0.01..99.9, repaints, then recalculates; empty text reads as 0 and becomes 0.01.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox4.Text) < (0.01) Then
            TextBox4.Text = "0.01"
        End If
        If Val(TextBox4.Text) > (99.9) Then
            TextBox4.Text = "99.90"
        End If

        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Same 0.01 and 1 key steps as TextBox3_KeyUp; a Down step from 0.01 gives 0 and is raised
    ''' back to 0.01.
    ''' </summary>
    Private Sub TextBox7_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox7.Text = Str(0.01 + Val(TextBox7.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox7.Text = Str(1 + Val(TextBox7.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox7.Text = Str(-0.01 + Val(TextBox7.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox7.Text = Str(-1 + Val(TextBox7.Text))
        End If
        If Val(TextBox7.Text) < (0.01) Then
            TextBox7.Text = "0.01"
        End If
        If Val(TextBox7.Text) > (99.99) Then
            TextBox7.Text = "99.99"
        End If
    End Sub

    ''' <summary>
    ''' In the whole-number band a notch adds or subtracts 1 and rounds, so 5 scrolled down gives 4
    ''' and 30 gives 29.
    ''' </summary>
    Private Sub TextBox7_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox7.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox7.Text)
        If Math.Abs(dDeta) <= 0.3 Then
            dDeta += e.Delta / (120 * 100)
        ElseIf Math.Abs(dDeta) <= 3 Then
            dDeta += e.Delta / (120 * 10)
            dDeta = CType(dDeta * 10, Long) / 10
        ElseIf Math.Abs(dDeta) <= 30 Then
            dDeta += e.Delta / (120 / 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 300 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.01 Then
            dDeta = 0.01
        End If
        If dDeta > 99.99 Then
            dDeta = 99.99
        End If

        '--- 表示 -- 
        TextBox7.Text = VB.Format(dDeta, "0.00")
    End Sub

    ''' <summary>
    ''' Same 0.01..99.9 clamp and recalculation as the other two-decimal boxes.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox7.Text) < (0.01) Then
            TextBox7.Text = "0.01"
        End If
        If Val(TextBox7.Text) > (99.9) Then
            TextBox7.Text = "99.90"
        End If

        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Key stepping for TextBox10, with the same steps and limits as the TextBox3 handler.
    ''' </summary>
    Private Sub TextBox10_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox10.Text = Str(0.01 + Val(TextBox10.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox10.Text = Str(1 + Val(TextBox10.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox10.Text = Str(-0.01 + Val(TextBox10.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox10.Text = Str(-1 + Val(TextBox10.Text))
        End If
        If Val(TextBox10.Text) < (0.01) Then
            TextBox10.Text = "0.01"
        End If
        If Val(TextBox10.Text) > (99.99) Then
            TextBox10.Text = "99.99"
        End If
    End Sub

    ''' <summary>
    ''' At the floor, scrolling down from 0.01 gives 0 in the finest band, and the clamp restores
    ''' 0.01.
    ''' </summary>
    Private Sub TextBox10_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox10.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox10.Text)
        If Math.Abs(dDeta) <= 0.3 Then
            dDeta += e.Delta / (120 * 100)
        ElseIf Math.Abs(dDeta) <= 3 Then
            dDeta += e.Delta / (120 * 10)
            dDeta = CType(dDeta * 10, Long) / 10
        ElseIf Math.Abs(dDeta) <= 30 Then
            dDeta += e.Delta / (120 / 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 300 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.01 Then
            dDeta = 0.01
        End If
        If dDeta > 99.99 Then
            dDeta = 99.99
        End If

        '--- 表示 -- 
        TextBox10.Text = VB.Format(dDeta, "0.00")
    End Sub

    ''' <summary>
    ''' Corrects out-of-range text to 0.01 or 99.90; the correction re-raises this handler before
    ''' the recalculation below runs.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox10.Text) < (0.01) Then
            TextBox10.Text = "0.01"
        End If
        If Val(TextBox10.Text) > (99.9) Then
            TextBox10.Text = "99.90"
        End If

        Me.Refresh()
        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' No clamping is applied to this box; CalcAndDisp runs on any change once startup is over.
    ''' </summary>
    Private Sub TextBox18_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged
        If bStartUpFlg = True Then Exit Sub

        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Same stepping, 0.00001..200 range and two display formats as TextBox8_MouseWheel.
    ''' </summary>
    Private Sub TextBox19_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox19.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox19.Text)
        If Math.Abs(dDeta) <= 0.0007 Then
            dDeta += e.Delta / 12000000
        ElseIf Math.Abs(dDeta) <= 0.007 Then
            dDeta += e.Delta / (120 * 10000)
            dDeta = CType(10000 * dDeta, Long) * 0.0001
        ElseIf Math.Abs(dDeta) <= 0.07 Then
            dDeta += e.Delta / (120 * 1000)
            dDeta = CType(1000 * dDeta, Long) * 0.001
        ElseIf Math.Abs(dDeta) <= 0.7 Then
            dDeta += e.Delta / (120 * 100)
            dDeta = CType(100 * dDeta, Long) * 0.01
        ElseIf Math.Abs(dDeta) <= 7 Then
            dDeta += e.Delta / (120 * 10)
            dDeta = CType(10 * dDeta, Long) * 0.1
        ElseIf Math.Abs(dDeta) <= 70 Then
            dDeta += e.Delta / (120 * 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 700 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.00001 Then
            dDeta = 0.00001
        End If
        If dDeta > 200 Then
            dDeta = 200
        End If

        '--- 表示 -- 
        If dDeta > 0.05 Then
            TextBox19.Text = VB.Format(dDeta, "0.00#")
        Else
            TextBox19.Text = VB.Format(dDeta, "0.0e0")
        End If
    End Sub

    ''' <summary>
    ''' Unlike TextBox8, no Refresh comes before CalcAndDisp here, so the repaint happens after the
    ''' calculation returns.
    ''' </summary>
    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox19.Text) < 0.00001 Then
            TextBox19.Text = "0.00001"
        End If
        If Val(TextBox19.Text) > 200 Then
            TextBox19.Text = "200"
        End If

        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Key stepping for TextBox20 with 0.01 and 1 steps inside 0.01..99.99.
    ''' </summary>
    Private Sub TextBox20_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox20.Text = Str(0.01 + Val(TextBox20.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox20.Text = Str(1 + Val(TextBox20.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox20.Text = Str(-0.01 + Val(TextBox20.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox20.Text = Str(-1 + Val(TextBox20.Text))
        End If
        If Val(TextBox20.Text) < (0.01) Then
            TextBox20.Text = "0.01"
        End If
        If Val(TextBox20.Text) > (99.99) Then
            TextBox20.Text = "99.99"
        End If
    End Sub

    ''' <summary>
    ''' Above 30 a notch moves by 10: 40 goes to 50, while 95 goes to 105, is cut to 100 and then
    ''' capped at 99.99.
    ''' </summary>
    Private Sub TextBox20_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox20.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox20.Text)
        If Math.Abs(dDeta) <= 0.3 Then
            dDeta += e.Delta / (120 * 100)
        ElseIf Math.Abs(dDeta) <= 3 Then
            dDeta += e.Delta / (120 * 10)
            dDeta = CType(dDeta * 10, Long) / 10
        ElseIf Math.Abs(dDeta) <= 30 Then
            dDeta += e.Delta / (120 / 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 300 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.01 Then
            dDeta = 0.01
        End If
        If dDeta > 99.99 Then
            dDeta = 99.99
        End If

        '--- 表示 -- 
        TextBox20.Text = VB.Format(dDeta, "0.00")
    End Sub

    ''' <summary>
    ''' Same 0.01..99.9 clamp, repaint and recalculation as TextBox3_TextChanged.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox20.Text) < (0.01) Then
            TextBox20.Text = "0.01"
        End If
        If Val(TextBox20.Text) > (99.9) Then
            TextBox20.Text = "99.90"
        End If

        Me.Refresh()
        CalcAndDisp()
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bStartUpFlg = True Then Exit Sub

        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' The wheel range 0.00001..200 differs from TextBox22_TextChanged's 0.001..100000. A scrolled
    ''' value below 0.001 is raised to 0.001 when the text is written back. A typed value above 200,
    ''' such as 5000, becomes 200 on the next notch in either direction.
    ''' </summary>
    Private Sub TextBox22_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox22.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox22.Text)
        If Math.Abs(dDeta) <= 0.0007 Then
            dDeta += e.Delta / 12000000
        ElseIf Math.Abs(dDeta) <= 0.007 Then
            dDeta += e.Delta / (120 * 10000)
            dDeta = CType(10000 * dDeta, Long) * 0.0001
        ElseIf Math.Abs(dDeta) <= 0.07 Then
            dDeta += e.Delta / (120 * 1000)
            dDeta = CType(1000 * dDeta, Long) * 0.001
        ElseIf Math.Abs(dDeta) <= 0.7 Then
            dDeta += e.Delta / (120 * 100)
            dDeta = CType(100 * dDeta, Long) * 0.01
        ElseIf Math.Abs(dDeta) <= 7 Then
            dDeta += e.Delta / (120 * 10)
            dDeta = CType(10 * dDeta, Long) * 0.1
        ElseIf Math.Abs(dDeta) <= 70 Then
            dDeta += e.Delta / (120 * 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 700 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.00001 Then
            dDeta = 0.00001
        End If
        If dDeta > 200 Then
            dDeta = 200
        End If

        '--- 表示 -- 
        If dDeta > 0.05 Then
            TextBox22.Text = VB.Format(dDeta, "0.00#")
        Else
            TextBox22.Text = VB.Format(dDeta, "0.0e0")
        End If
    End Sub

    ''' <summary>
    ''' The limits are 0.001..100000, so typed values can go far above anything the wheel produces.
    ''' </summary>
    Private Sub TextBox22_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox22.Text) < 0.001 Then
            TextBox22.Text = "0.001"
        End If
        If Val(TextBox22.Text) > 100000 Then
            TextBox22.Text = "100000"
        End If

        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Same banded stepping and 0.00001..200 range as TextBox22_MouseWheel.
    ''' </summary>
    Private Sub TextBox23_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox23.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox23.Text)
        If Math.Abs(dDeta) <= 0.0007 Then
            dDeta += e.Delta / 12000000
        ElseIf Math.Abs(dDeta) <= 0.007 Then
            dDeta += e.Delta / (120 * 10000)
            dDeta = CType(10000 * dDeta, Long) * 0.0001
        ElseIf Math.Abs(dDeta) <= 0.07 Then
            dDeta += e.Delta / (120 * 1000)
            dDeta = CType(1000 * dDeta, Long) * 0.001
        ElseIf Math.Abs(dDeta) <= 0.7 Then
            dDeta += e.Delta / (120 * 100)
            dDeta = CType(100 * dDeta, Long) * 0.01
        ElseIf Math.Abs(dDeta) <= 7 Then
            dDeta += e.Delta / (120 * 10)
            dDeta = CType(10 * dDeta, Long) * 0.1
        ElseIf Math.Abs(dDeta) <= 70 Then
            dDeta += e.Delta / (120 * 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 700 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.00001 Then
            dDeta = 0.00001
        End If
        If dDeta > 200 Then
            dDeta = 200
        End If

        '--- 表示 -- 
        If dDeta > 0.05 Then
            TextBox23.Text = VB.Format(dDeta, "0.00#")
        Else
            TextBox23.Text = VB.Format(dDeta, "0.0e0")
        End If
    End Sub

    ''' <summary>
    ''' Applies the same 0.001..100000 limits as TextBox22 before recalculating.
    ''' </summary>
    Private Sub TextBox23_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox23.Text) < 0.001 Then
            TextBox23.Text = "0.001"
        End If
        If Val(TextBox23.Text) > 100000 Then
            TextBox23.Text = "100000"
        End If

        CalcAndDisp()
    End Sub

    ''' <summary>
    ''' Steps of 1 and 10 instead of 0.01 and 1, within 0.1..100, the same limits as TextBox17's
    ''' TextChanged handler.
    ''' </summary>
    Private Sub TextBox17_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyUp
        If e.KeyCode = Keys.Up Then
            TextBox17.Text = Str(1 + Val(TextBox17.Text))
        ElseIf e.KeyCode = Keys.PageUp Then
            TextBox17.Text = Str(10 + Val(TextBox17.Text))
        ElseIf e.KeyCode = Keys.Down Then
            TextBox17.Text = Str(-1 + Val(TextBox17.Text))
        ElseIf e.KeyCode = Keys.PageDown Then
            TextBox17.Text = Str(-10 + Val(TextBox17.Text))
        End If
        If Val(TextBox17.Text) < (0.1) Then
            TextBox17.Text = "0.1"
        End If
        If Val(TextBox17.Text) > (100) Then
            TextBox17.Text = "100"
        End If
    End Sub

    ''' <summary>
    ''' Clamps to 0.1..100 like the key handler. It recalculates only when one of RadioButton2, 5,
    ''' 10, 11, 12 or 13 is checked; otherwise only the text is corrected and the form is repainted.
    ''' </summary>
    Private Sub TextBox17_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged
        If bStartUpFlg = True Then Exit Sub

        If Val(TextBox17.Text) < (0.1) Then
            TextBox17.Text = "0.1"
        End If
        If Val(TextBox17.Text) > (100) Then
            TextBox17.Text = "100"
        End If

        Me.Refresh()
        If RadioButton2.Checked Or RadioButton5.Checked Or RadioButton10.Checked Or RadioButton11.Checked Or RadioButton12.Checked Or RadioButton13.Checked Then
            CalcAndDisp()
        End If
    End Sub

    ''' <summary>
    ''' Wheel stepping for 0.1..100: 0.1 per notch up to 3 with no snapping, then 1, 10 and 100 per
    ''' notch with the same rounding and truncation as the other boxes, shown with one decimal. From
    ''' 3.0 a notch gives 3.1, and the next gives 4.1, which rounds to 4.
    ''' </summary>
    Private Sub TextBox17_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox17.Text)
        If Math.Abs(dDeta) <= 3 Then
            dDeta += e.Delta / (120 * 10)
        ElseIf Math.Abs(dDeta) <= 30 Then
            dDeta += e.Delta / (120 / 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 300 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.1 Then
            dDeta = 0.1
        End If
        If dDeta > 100 Then
            dDeta = 100
        End If

        '--- 表示 -- 
        TextBox17.Text = VB.Format(dDeta, "0.0")
    End Sub

    ''' <summary>
    ''' Same bands as TextBox17_MouseWheel, but with only a lower limit here. The 100 cap and the
    ''' 1.1 × TextBox25 floor are applied when the new text raises TextBox15_TextChanged.
    ''' </summary>
    Private Sub TextBox15_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseWheel
        Dim dDeta As Double

        If bStartUpFlg = True Then Exit Sub
        'マウスをスクロールしたら実行される

        dDeta = Val(TextBox15.Text)
        If Math.Abs(dDeta) <= 3 Then
            dDeta += e.Delta / (120 * 10)
        ElseIf Math.Abs(dDeta) <= 30 Then
            dDeta += e.Delta / (120 / 1)
            dDeta = CType(dDeta, Long)
        ElseIf Math.Abs(dDeta) <= 300 Then
            dDeta += e.Delta / (120 / 10)
            dDeta = (CType(dDeta, Long) \ 10) * 10
        Else
            dDeta += e.Delta / (120 / 100)
            dDeta = (CType(dDeta, Long) \ 100) * 100
        End If
        If dDeta < 0.1 Then
            dDeta = 0.1
        End If

        ''--- 表示 -- 
        TextBox15.Text = VB.Format(dDeta, "0.0")
    End Sub

End Class
