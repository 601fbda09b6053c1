Imports USB4IODemo

''' <summary>001_USB4IODemo through its own Form1, one job a test, and ToCSVFile's header rule.</summary>
Public Class IODemoTests
    Implements IDisposable

    Private ReadOnly mForm As Form1
    Private ReadOnly mBoard As New USB4Wrapper.USB4

    Public Sub New()
        ' The tests read these values back as encoder counts 10 to 40, input byte 5, and ADC
        ' values 100 to 400.
        Bus.Fresh("0 10 20 30 40 5 0 100 200 300 400")
        mForm = New Form1
        mForm.Show()
        mBoard.Initialize()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mForm.Close()
    End Sub

    Private Function Shows(control As Control, text As String) As Boolean
        Return Bus.Until(Function() control.Text = text)
    End Function

    ''' <summary>True when the picture box shows the green image, False when the grey one.</summary>
    Private Function Green(name As String) As Boolean
        ' The picture's colour is told apart by sampling one pixel's green channel.
        Return CType(Bus.Control(Of PictureBox)(mForm, name).Image, Bitmap).GetPixel(8, 8).G > 180
    End Function

    Private Function Cells(row As Integer) As String()
        ' The first cell is the record number, followed by the 16 columns ReadFIFOBuffer adds.
        Return mForm.lvRecords.Items(row).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(cell) cell.Text).ToArray()
    End Function

    <Fact>
    Public Sub ShowsLiveCountsAndResetsEachEncoder()
        Assert.Equal("Connected", mForm.lblStatus.Text)
        Assert.True(Shows(mForm.lblEncoder3, "40"))
        Bus.Set("0 10 20 33 40 5 0 100 200 300 400")
        Assert.True(Shows(mForm.lblEncoder2, "33"))
        mForm.btnReset2.PerformClick()
        Assert.True(Shows(mForm.lblEncoder2, "0"))
        Assert.Equal("10", mForm.lblEncoder0.Text)
    End Sub

    <Fact>
    Public Sub ShowsInputsGreenOrGrey()
        ' Input 5 lights bits 0 and 2 and leaves bit 1 grey. Input 130 lights bits 1 and 7 and
        ' turns bit 0 grey.
        Assert.True(Bus.Until(Function() Green("picInputBit0") And Not Green("picInputBit1") And Green("picInputBit2")))
        Bus.Set("0 10 20 30 40 130 0 100 200 300 400")
        Assert.True(Bus.Until(Function() Not Green("picInputBit0") And Green("picInputBit1") And Green("picInputBit7")))
    End Sub

    <Fact>
    Public Sub WritesOutputsAndShowsThemAsTheBoardReports()
        Dim output As Byte
        ' Checking only box 3 must write 8 to the output port.
        mForm.chkOutputBit3.Checked = True
        Assert.True(mBoard.ReadOutputPortRegister(output))
        Assert.Equal(8, output)
        mBoard.WriteOutputPortRegister(&H81)
        ' A write made from outside the form must come back through OnOutputChanged and update the
        ' boxes. The register must still read &H81 afterward, which shows the form did not write
        ' back a partial state.
        Assert.True(Bus.Until(Function() mForm.chkOutputBit0.Checked And mForm.chkOutputBit7.Checked And Not mForm.chkOutputBit3.Checked))
        Assert.True(mBoard.ReadOutputPortRegister(output))
        Assert.Equal(&H81, output)
    End Sub

    <Fact>
    Public Sub TriggersOnTheChosenEdgeShowsAndClearsTheStatus()
        ' Bit 1 triggers on a rising edge. Bit 6 triggers, but its rising option stays unchecked.
        mForm.chkTriggerOnInputBit1.Checked = True
        mForm.optRisingEdge1.Checked = True
        mForm.chkTriggerOnInputBit6.Checked = True
        Dim enable(7), rising(7) As Boolean
        Assert.True(mBoard.GetDigitalInputTriggerConfig(enable, rising))
        Assert.Equal({False, True, False, False, False, False, True, False}, enable)
        Assert.Equal({False, True, False, False, False, False, False, False}, rising)

        ' Input going from 5 to 7 raises bit 1, so only trigger status 1 turns green. Bit 6 does
        ' not change and stays grey.
        Bus.Set("0 10 20 30 40 7 0 100 200 300 400")
        Assert.True(Bus.Until(Function() Green("picInputTriggerStatus1")))
        Assert.False(Green("picInputTriggerStatus6"))
        mForm.btnClearDigitalInputTriggerStatus.PerformClick()
        Assert.True(Bus.Until(Function() Not Green("picInputTriggerStatus1")))
    End Sub

    <Fact>
    Public Sub SwitchesTheFIFOBothWaysCountsAndClearsIt()
        mForm.chkEnableFIFOBuffer.Checked = True
        Assert.True(mBoard.IsFIFOEnabled())
        mForm.chkCaptureEnabled2.Checked = True
        Dim captureEnabled As Boolean
        Assert.True(mBoard.GetCaptureEnabled(2, captureEnabled) And captureEnabled)
        Bus.Set("0 10 20 31 40 5 0 100 200 300 400")
        Assert.True(Shows(mForm.lblFIFOBufferCount, "3"))
        mForm.btnClearFIFOBuffer.PerformClick()
        Assert.True(Shows(mForm.lblFIFOBufferCount, "0"))
        ' When the FIFO is disabled directly on the board, OnFIFOBufferEnableChanged must uncheck
        ' the box.
        mBoard.DisableFIFOBuffer()
        Assert.True(Bus.Until(Function() Not mForm.chkEnableFIFOBuffer.Checked))
    End Sub

    <Fact>
    Public Sub ReadsRecordsIntoTheListKeepingAtMostTheMaximum()
        mForm.chkEnableFIFOBuffer.Checked = True
        mForm.chkCaptureEnabled0.Checked = True
        For count As Integer = 11 To 13
            Bus.Set("0 " & count & " 20 30 40 5 0 100 200 300 400")
            ' Each step waits until the new count is shown, so every change is buffered before the
            ' next one.
            Assert.True(Bus.Until(Function() mBoard.GetCount(0, 0UI) AndAlso mForm.lblEncoder0.Text = count.ToString))
        Next
        mForm.btnReadFIFOBuffer.PerformClick()
        Assert.Equal("3", mForm.lblRecordsRead.Text)
        Assert.Equal(17, Cells(0).Length)
        ' Row 0 holds record 1 with counts 11, 20, 30, 40 and input 5.
        Assert.Equal({"1", "11", "20", "30", "40", "5"}, Cells(0).Take(6).ToArray())
        Assert.Equal({"100", "200", "300", "400", "0"}, Cells(2).Skip(12).ToArray())
        Dim difference As Double = Double.Parse(Cells(2)(7))
        Assert.InRange(difference, 0.000001, 5.0)
        ' The difference is checked against the two time stamps times the delta, rounded to six
        ' places as the list formats it.
        Assert.Equal(Math.Round((CLng(Cells(2)(6)) - CLng(Cells(1)(6))) * USB4Wrapper.USB4.USB4_TIMESTAMP_NS_DELTA, 6), difference)

        ' Lowering the maximum to 2 and then auto-reading record 4 must leave records 3 and 4 in
        ' the list.
        mForm.nudMaxListCount.Value = 2
        mForm.chkAutoReadFIFO.Checked = True
        Bus.Set("0 14 20 30 40 5 0 100 200 300 400")
        Assert.True(Shows(mForm.lblRecordsRead, "4"))
        Assert.Equal(2, mForm.lvRecords.Items.Count)
        Assert.Equal("3", Cells(0)(0))
        mForm.btnClearList.PerformClick()
        ' Clearing the list and resetting the counter are separate actions, and both are needed
        ' for an empty list and a count of 0.
        mForm.btnResetRecordsReadCounter.PerformClick()
        Assert.Empty(mForm.lvRecords.Items)
        Assert.Equal("0", mForm.lblRecordsRead.Text)
    End Sub

    <Fact>
    Public Sub SavesTheListToTheFileAppendingOrOverwriting()
        Dim csv As String = Path.GetTempFileName()
        File.Delete(csv)
        mForm.lvRecords.Items.Add(New ListViewItem(New String() {"1", "11"}))
        mForm.txtFileName.Text = csv
        mForm.btnSaveToFile.PerformClick()
        mForm.optAppendToFile.Checked = True
        ' The append save must not repeat the header, so the file ends with one header and two
        ' rows.
        mForm.btnSaveToFile.PerformClick()
        Dim lines As String() = File.ReadAllLines(csv)
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("Record,Encoder 0,Encoder 1,Encoder 2,Encoder 3,Input,Time Stamp,", lines(0))
        Assert.Equal({"1,11", "1,11"}, lines.Skip(1).ToArray())
        mForm.optOverwrite.Checked = True
        ' Overwriting rewrites the header and one row, which is two lines.
        mForm.btnSaveToFile.PerformClick()
        Assert.Equal(2, File.ReadAllLines(csv).Length)
        File.Delete(csv)
    End Sub

    <Fact>
    Public Sub ToCSVFileWritesTheHeaderOnlyToAFreshFile()
        Dim csv As String = Path.GetTempFileName()
        File.Delete(csv)
        Using list As New ListViewNF
            list.Columns.Add("A")
            list.Columns.Add("B")
            list.Items.Add(New ListViewItem(New String() {"1", "2"}))
            ' Passing True twice still writes one header, because the second call appends to a
            ' file that already exists. The False call adds only its row.
            Assert.True(list.ToCSVFile(csv, True, True))
            Assert.True(list.ToCSVFile(csv, True, True))
            Assert.True(list.ToCSVFile(csv, False, True))
            Assert.Equal({"A,B", "1,2", "1,2", "1,2"}, File.ReadAllLines(csv))
        End Using
        File.Delete(csv)
    End Sub

    <Fact>
    Public Sub ShowsNotConnectedWithNoBoard()
        ' The first form is closed before the board is removed, and a new form is opened to check
        ' the status it shows.
        mForm.Close()
        Bus.Set()
        Using noBoard As New Form1
            noBoard.Show()
            Assert.Equal("Not Connected", noBoard.lblStatus.Text)
            noBoard.Close()
        End Using
    End Sub
End Class
