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
        Dim f As New Form1()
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

End Module
