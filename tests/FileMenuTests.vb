Imports System.IO

''' <summary>
''' The File menu's save and load (enabled in debug mode), Resolution and Help › Version, answered
''' through the program's own dialogs.
''' </summary>
Public Class FileMenuTests
    Implements IDisposable

    ''' <summary>
    ''' Each test object gets a folder of its own under a new GUID, so files saved by one test never
    ''' meet another's; Dispose removes it with everything in it.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "part-tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly f As Form1

    Public Sub New()
        Directory.CreateDirectory(dir)
        ' As the start makes it with /debug.
        f = New Form1() With {.isDebug = True}
        ' Showing the form and pumping messages lets Load run before any test reads a field.
        f.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Dispose()
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Rows are split on a bare carriage return and the tests compare whole elements, so they hold
    ''' only if the file ends each row but the last with a carriage return alone.
    ''' </summary>
    Private Function Rows(ByVal file As String) As String()
        Return System.IO.File.ReadAllText(file).Split(ChrW(13))
    End Function

    <Fact>
    Public Sub SavePulserWave_ThenLoadPulserWave_MakesTheSavedWaveTheExtSource()
        f.TextBox24.Text = "0"
        Dim saved = Stage(f, "XX")
        Dim file = Path.Combine(dir, "pulser.csv")
        Assert.Equal({"Save Data As..."}, Answering(Sub() f.SaveAsToolStripMenuItem.PerformClick(), Typing(file)))
        Dim lines = Rows(file)
        Assert.Equal("PULSER data=," & file, lines(0))
        ' Rows 2 to 5 carry the shape, 64 samples per wave and 16 waves.
        Assert.Equal({"Type:,SQUARE", "Data Number/Cycle =, 64", "Number Cycle=,16", " 5: , "}, lines.Skip(2).Take(4))
        ' 32 header rows, one row for each of 1024 samples (16 waves of 64), and one closing row.
        Assert.Equal(32 + 1024 + 1, lines.Length)
        ' Sample n sits in row 32 + n: the square wave is still 0 at sample 128, the end of the
        ' 2-wave delay, and -1 at 129.
        Assert.Equal({" 128 ,  0", " 129 , -1"}, lines.Skip(32 + 128).Take(2))
        Assert.Equal("LastData,Sample Works Co.Ltd.2009/12/25", lines.Last())

        ' Cancel on the next save leaves the file as it was.
        f.RadioButton4.Checked = True
        ' STEP is chosen first, so a file written by the cancelled save would differ from this
        ' text.
        Dim text = System.IO.File.ReadAllText(file)
        Assert.Equal({"Save Data As..."}, Answering(Sub() f.SaveAsToolStripMenuItem.PerformClick(), Press("Cancel")))
        Assert.Equal(text, System.IO.File.ReadAllText(file))
        Dim steps = Stage(f, "XX"), stepFile = Path.Combine(dir, "step.csv")
        Answering(Sub() f.SaveAsToolStripMenuItem.PerformClick(), Typing(stepFile))

        ' Twelve waves instead of 16 change XX, so the later equality shows that the load put the
        ' saved wave back.
        f.TextBox15.Text = "12"
        Assert.NotEqual(saved, Stage(f, "XX"))
        Assert.Equal({"Function Data Open"}, Answering(Sub() f.LoadWaveToolStripMenuItem.PerformClick(), Typing(file)))
        Assert.True(f.RadioButton6.Checked)
        ' Loading takes the wave count 16 from the file and switches the source to Ext.
        Assert.Equal("16", f.TextBox15.Text)
        Assert.Equal(saved, Stage(f, "XX"))
        ' A wave loaded while Ext is already chosen is taken at once (its first 5 waves, as N says).
        Answering(Sub() f.LoadWaveToolStripMenuItem.PerformClick(), Typing(stepFile))
        Assert.Equal(steps.Take(320), Stage(f, "XX", 320))
    End Sub

    <Fact>
    Public Sub SaveAll_WritesTheElevenStagesOfEverySample_WhichLoadIgnores()
        Dim file = Path.Combine(dir, "all.csv")
        Assert.Equal({"Save Data As..."}, Answering(Sub() f.ToolStripMenuItem3.PerformClick(), Typing(file)))
        Dim lines = Rows(file)
        Assert.StartsWith("No.  , Pulser Intl. , After CR ,", lines(0))
        Assert.Equal(1 + 1024 + 1, lines.Length)
        Dim stages = {"XX", "XCR", "XIP", "XOP", "XDO", "XCO", "XCI", "XDI", "XXI", "XII", "XAI"}.Select(Function(s) Stage(f, s)).ToArray()
        For Each n In {0, 140, 700, 1023}
            Dim fields = lines(1 + n).Split(","c)
            Assert.Equal(12, fields.Length)
            Assert.Equal(n, CInt(Val(fields(0))))
            For k = 0 To 10
                ' A relative tolerance of one millionth allows for rounding in the written
                ' numbers, and the 1e-300 term gives a tiny absolute margin where a stage value is
                ' 0.
                Assert.InRange(Val(fields(k + 1)) - stages(k)(n), -0.000001 * Math.Abs(stages(k)(n)) - 1.0E-300, 0.000001 * Math.Abs(stages(k)(n)) + 1.0E-300)
            Next
        Next

        ' Its first field is not PULSER, so Load Pulser Wave reads nothing from it.
        Assert.Equal({"Function Data Open"}, Answering(Sub() f.LoadWaveToolStripMenuItem.PerformClick(), Typing(file)))
        Assert.False(f.RadioButton6.Checked)
        Assert.False(CBool(Field(f, "ExtFileLoaded")))
    End Sub

    <Fact>
    Public Sub WrongExtensionAndExtWithoutAWave_ShowACaution()
        Assert.Equal({"Save Data As...", "Caution"}, Answering(Sub() f.SaveAsToolStripMenuItem.PerformClick(), Typing(Path.Combine(dir, "wave.txt")), Press("OK")))
        ' The caution stops the save, so nothing is written to the folder.
        Assert.Empty(Directory.GetFiles(dir))

        Dim xx = Stage(f, "XX")
        ' Choosing Ext with no wave loaded gives a caution and leaves XX as it was.
        Assert.Equal({"Caution"}, Answering(Sub() f.RadioButton6.Checked = True, Press("OK")))
        Assert.Equal(xx, Stage(f, "XX"))
    End Sub

    <Fact>
    Public Sub Resolution_TakesNFrom3To15AsSamplesPerWave()
        Dim shown As String = Nothing
        ' The input box shows 6 first, and the answer 7 sets 2^7 = 128 samples per wave.
        Assert.Equal({"Resolution"}, Answering(Sub() f.ToolStripMenuItem1.PerformClick(), Typing("7", Sub(t) shown = t)))
        Assert.Equal("6", shown)
        Assert.Equal(128.0, Field(f, "NoOfDataOfOneWave"))
        ' Cancel, 16 and 2 each leave 128, so only 3 to 15 are taken.
        For Each answer In {Press("Cancel"), Typing("16"), Typing("2")}
            Answering(Sub() f.ToolStripMenuItem1.PerformClick(), answer)
            Assert.Equal(128.0, Field(f, "NoOfDataOfOneWave"))
        Next
        ' The next calculation has 128 samples per wave: the delay of 2 waves is 256 samples.
        f.Button2.PerformClick()
        Dim xx = Stage(f, "XX", 2048)
        ' With 128 samples per wave, the first nonzero sample moves to 257, the 256-sample delay
        ' plus one.
        Assert.Equal({0.0, 0.0, -10.0}, {xx(129), xx(256), xx(257)})
    End Sub

    <Fact>
    Public Sub Version_ShowsTheVersionBox()
        Assert.Equal({"Version"}, Answering(Sub() f.VersionToolStripMenuItem.PerformClick(), Press("OK")))
    End Sub

End Class
