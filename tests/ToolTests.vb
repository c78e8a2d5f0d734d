Imports System.IO

''' <summary>
''' The two jobs that hand over to other programs: Calculator and Help › Help, with stubs/ on PATH.
''' </summary>
Public Class ToolTests

    ''' <summary>
    ''' Runs once before any test: it climbs from the base folder until one holds stubs, then puts
    ''' that folder first on PATH with the Unix colon separator, so programs the form starts are
    ''' found there.
    ''' </summary>
    Shared Sub New()
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Environment.SetEnvironmentVariable("PATH", Path.Combine(dir, "stubs") & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    <Fact>
    Public Sub Calculator_StartsCalcAndAppendsItsIdToTheTitle()
        Using f = Shown()
            Dim title = f.Text
            f.Button1.PerformClick()
            Dim calc = f.Process1
            Try
                ' The started process must still be running; Finally kills it whatever the asserts
                ' find.
                Assert.False(calc.HasExited)
                ' The title gains the process id in hex; for example, id 255 adds " Calc ID=FF".
                Assert.Equal(title & " Calc ID=" & Hex(calc.Id), f.Text)
            Finally
                calc.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Help_ShowsTheHelpFileBesideTheProgram()
        Using f = Shown()
            f.HelpToolStripMenuItem.PerformClick()
            Dim shown As String = Nothing
            ' Polls up to 50 times, 100 ms apart, scanning /proc for an xmessage process whose
            ' arguments end with the help file, and kills it once it is seen.
            For tries = 1 To 50
                For Each p In Directory.GetDirectories("/proc").Where(Function(d) Char.IsDigit(Path.GetFileName(d)(0)))
                    Dim args As String() = {}
                    Try
                        ' A process may end between listing and reading, so a failed read just
                        ' leaves no arguments.
                        args = File.ReadAllText(Path.Combine(p, "cmdline")).Split(ChrW(0))
                    Catch ex As IOException
                    End Try
                    Dim help = args.FirstOrDefault(Function(a) a.EndsWith("/TransmitReceiveHelp.mht"))
                    If help IsNot Nothing AndAlso args(0) = "xmessage" Then
                        shown = help
                        Process.GetProcessById(CInt(Path.GetFileName(p))).Kill()
                    End If
                Next
                If shown IsNot Nothing Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal(Path.Combine(My.Application.Info.DirectoryPath, "TransmitReceiveHelp.mht"), shown)
            Assert.Contains("Content-Type: text/html", File.ReadAllText(shown))
        End Using
    End Sub

End Class
