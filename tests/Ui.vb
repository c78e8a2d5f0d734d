Imports System.Reflection

''' <summary>
''' What the tests do to the window as a user would (wheel, keys, looking at a plot) and what they
''' read back from Form1's private stage arrays.
''' </summary>
Module Ui

    ''' <summary>
    ''' A Form1 as the start makes it, shown, so Load has run and computed the chain.
    ''' </summary>
    Function Shown() As Form1
        ' At the screen's corner, so that the whole window can be looked at.
        Dim f As New Form1() With {.StartPosition = FormStartPosition.Manual, .Location = Point.Empty}
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Function Field(ByVal f As Form1, ByVal name As String) As Object
        Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>
    ''' A copy of the first n samples of one stage array (XX, XCR, ... XAI).
    ''' </summary>
    Function Stage(ByVal f As Form1, ByVal name As String, Optional ByVal n As Integer = 1024) As Double()
        Return CType(Field(f, name), Double()).Take(n).ToArray()
    End Function

    Sub Wheel(ByVal c As Control, ByVal notches As Integer)
        Raise(c, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120 * notches))
    End Sub

    Sub KeyUp(ByVal c As Control, ByVal key As Keys)
        Raise(c, "OnKeyUp", New KeyEventArgs(key))
    End Sub

    Private Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>
    ''' What the screen shows of a control now (the plots are drawn straight onto the screen).
    ''' </summary>
    Function Snap(ByVal c As Control) As Bitmap
        Dim bmp As New Bitmap(c.Width, c.Height)
        Using g = Graphics.FromImage(bmp)
            g.CopyFromScreen(c.PointToScreen(Point.Empty), Point.Empty, bmp.Size)
        End Using
        Return bmp
    End Function

    Function CountPixels(ByVal bmp As Bitmap, ByVal cl As Color) As Integer
        Dim n As Integer
        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).ToArgb() = cl.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>
    ''' Does act (a click that opens dialogs) while a timer answers each modal dialog in turn as a
    ''' user would: the n-th answer gets the n-th dialog, and any further dialog is closed. Returns
    ''' the dialogs' titles.
    ''' </summary>
    Function Answering(ByVal act As Action, ByVal ParamArray answers() As Action(Of Form)) As String()
        Dim seen As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(d) d.Modal AndAlso d.Visible AndAlso Not answered.Contains(d))
                               If dlg Is Nothing Then Return
                               answered.Add(dlg)
                               AddHandler dlg.VisibleChanged, Sub() If Not dlg.Visible Then answered.Remove(dlg)
                               seen.Add(dlg.Text)
                               If seen.Count <= answers.Length Then answers(seen.Count - 1)(dlg) Else dlg.Close()
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Dispose()
        End Try
        Return seen.ToArray()
    End Function

    Function Press(ByVal button As String) As Action(Of Form)
        Return Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
    End Function

    ''' <summary>
    ''' Types into the dialog's text field (an input box's box, a file dialog's file name) and
    ''' presses its accept button; check, if given, sees what the field showed first.
    ''' </summary>
    Function Typing(ByVal text As String, Optional ByVal check As Action(Of String) = Nothing) As Action(Of Form)
        Return Sub(d)
                   Dim field As Control = d.Controls.OfType(Of TextBox)().FirstOrDefault()
                   If field Is Nothing Then field = d.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                   If check IsNot Nothing Then check(field.Text)
                   field.Text = text
                   d.Controls.OfType(Of Button)().First(Function(b) {"OK", "Save", "Open"}.Contains(b.Text)).PerformClick()
               End Sub
    End Function

End Module
