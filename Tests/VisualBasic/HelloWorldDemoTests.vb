Imports USB4HelloWorldDemoVB

''' <summary>002_USB4HelloWorldDemoVB through its own Form1, one job a test.</summary>
Public Class HelloWorldDemoTests
    Implements IDisposable

    ''' <summary>
    ''' mForm is the form under test. mBoard is a separate wrapper the tests use to read and change
    ''' the board directly.
    ''' </summary>
    Private ReadOnly mForm As Form1
    Private ReadOnly mBoard As New USB4Wrapper.USB4

    Public Sub New()
        ' The tests read 10, 20, 30 and 40 back as the counts of encoders 0 to 3.
        Bus.Fresh("0 10 20 30 40")
        ' Settings are reset so values saved by KeepsItsSettingsAcrossRuns don't carry into other
        ' tests.
        Global.USB4HelloWorldDemoVB.My.MySettings.Default.Reset()
        mForm = New Form1
        mForm.Show()
        mBoard.Initialize()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mForm.Close()
    End Sub

    Private Function LogFileName(form As Form1) As TextBox
        ' The log file name box is found by its name through Bus.Control rather than through a
        ' field.
        Return Bus.Control(Of TextBox)(form, "txtLogFileName")
    End Function

    Private Function Shows(label As Label, text As String) As Boolean
        ' Labels are updated from board events, so the check waits for the text instead of reading
        ' it once.
        Return Bus.Until(Function() label.Text = text)
    End Function

    <Fact>
    Public Sub ShowsLiveCountsAndResetsEachEncoder()
        Assert.Equal("Connected", mForm.lblStatus.Text)
        Assert.True(Shows(mForm.lblEncoder3, "40"))
        Bus.Set("0 10 25 30 40")
        Assert.True(Shows(mForm.lblEncoder1, "25"))
        ' Only encoder 1 is reset. Encoder 0 must still read 10 afterward.
        mForm.btnReset1.PerformClick()
        Assert.True(Shows(mForm.lblEncoder1, "0"))
        Assert.Equal("10", mForm.lblEncoder0.Text)
    End Sub

    <Fact>
    Public Sub WritesControlRegisterInHexAndPresetInDecimal()
        Dim mode, preset As UInteger
        ' The control text is taken as hex, so "00080010" becomes &H80010. The preset text is
        ' decimal, so "1234" becomes 1234.
        mForm.txtControl2.Text = "00080010"
        mForm.txtPreset2.Text = "1234"
        mForm.txtPreset3.Text = "not a number"
        ' The board is read right after the text changes, so these writes must already have taken
        ' effect when the Text assignment returns.
        Assert.True(mBoard.GetControlMode(2S, mode) And mBoard.GetPresetValue(2S, preset))
        Assert.Equal(&H80010UI, mode)
        Assert.Equal(1234UI, preset)
        Assert.True(mBoard.GetPresetValue(3S, preset))
        ' Text that isn't a number must leave encoder 3's preset at 499.
        Assert.Equal(499UI, preset)
    End Sub

    <Fact>
    Public Sub TurnsTheFIFOBufferOnAndShowsAndClearsItsCount()
        mForm.chkEnableFIFOBuffer.Checked = True
        Assert.True(mBoard.IsFIFOEnabled())
        Assert.Equal("FIFO Buffer Enabled", mForm.lblStatus.Text)
        ' Each count change adds one buffered record: 10 to 11 gives a count of 1, and 11 to 13
        ' gives 2.
        Bus.Set("0 11 20 30 40")
        Assert.True(Shows(mForm.lblFIFOBufferCount, "1"))
        Bus.Set("0 13 20 30 40")
        Assert.True(Shows(mForm.lblFIFOBufferCount, "2"))
        Assert.True(Shows(mForm.lblEncoder0, "13"))
        mForm.btnClearFIFOBuffer.PerformClick()
        Assert.True(Shows(mForm.lblFIFOBufferCount, "0"))
        mForm.chkEnableFIFOBuffer.Checked = False
        Assert.False(mBoard.IsFIFOEnabled())
    End Sub

    <Fact>
    Public Sub LogsFIFORecordsToTheFile()
        Dim logFile As String = Path.GetTempFileName()
        LogFileName(mForm).Text = logFile
        Dim logging As CheckBox = Bus.Control(Of CheckBox)(mForm, "chkLogFIFODataToFile")
        logging.Checked = True
        Assert.Equal("Stop Logging To File", logging.Text)
        Bus.Set("0 11 20 30 40")
        Assert.True(Shows(mForm.lblSamplesLogged, "1"))
        Bus.Set("0 12 20 30 40")
        Assert.True(Shows(mForm.lblSamplesLogged, "2"))
        logging.Checked = False
        ' Turning logging off must also turn the FIFO buffer off.
        Assert.False(mBoard.IsFIFOEnabled())
        Dim lines As String() = File.ReadAllLines(logFile)
        ' The file holds a header line and then one line per sample: sample number, four counts
        ' and a numeric time stamp.
        Assert.Equal("SampleNo, Encoder0, Encoder1, Encoder2, Encoder3, TimeStamp", lines(0))
        Assert.Matches("^1, 11, 20, 30, 40, [0-9]+$", lines(1))
        Assert.Matches("^2, 12, 20, 30, 40, [0-9]+$", lines(2))

        Bus.Control(Of CheckBox)(mForm, "chkAppendToFile").Checked = True
        ' Logging is switched on and straight off again with append set, and the file must grow
        ' from three lines to exactly four.
        logging.Checked = True
        logging.Checked = False
        Assert.Equal(4, File.ReadAllLines(logFile).Length)
    End Sub

    <Fact>
    Public Sub KeepsItsSettingsAcrossRuns()
        mForm.txtControl1.Text = "00040000"
        mForm.txtPreset0.Text = "777"
        LogFileName(mForm).Text = "/tmp/kept.txt"
        ' Closing must save the settings, and Reload reads those saved values back before the next
        ' form opens.
        mForm.Close()
        Global.USB4HelloWorldDemoVB.My.MySettings.Default.Reload()
        Using nextRun As New Form1
            nextRun.Show()
            Assert.Equal("00040000", nextRun.txtControl1.Text)
            Assert.Equal("777", nextRun.txtPreset0.Text)
            Assert.Equal("/tmp/kept.txt", LogFileName(nextRun).Text)
            nextRun.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ShowsNotConnectedWithNoBoard()
        mForm.Close()
        ' Bus.Set with no counts leaves no board for Initialize to find, so the new form must
        ' report "Not Connected".
        Bus.Set()
        Using noBoard As New Form1
            noBoard.Show()
            Assert.Equal("Not Connected", noBoard.lblStatus.Text)
            noBoard.Close()
        End Using
    End Sub
End Class
