Partial Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These delegate signatures match the USB4Wrapper event argument types, one delegate for each
    ''' kind of change shown on the form.
    ''' </summary>
    Public Delegate Sub SetCountsCallback(ByVal args As USB4Wrapper.CountAndTimeChangeEventArgs)
    ''' <summary>
    ''' The delegate types exist so each board-event handler can hand itself to BeginInvoke, because
    ''' a method group needs a concrete delegate type before it can be posted to the UI thread.
    ''' </summary>
    Public Delegate Sub SetFIFOBufferCountCallback(ByVal args As USB4Wrapper.CountChangeEventArgs)
    Public Delegate Sub SetFIFOBufferEnableCallback(ByVal args As USB4Wrapper.BooleanChangeEventArgs)
    ''' <summary>
    ''' SetInputCallback and SetOutputCallback take the same argument type but are separate
    ''' delegates, so input and output updates stay apart.
    ''' </summary>
    Public Delegate Sub SetInputCallback(ByVal args As USB4Wrapper.ByteChangeEventArgs)
    Public Delegate Sub SetOutputCallback(ByVal args As USB4Wrapper.ByteChangeEventArgs)

    ''' <summary>
    ''' The control arrays are indexed by encoder or bit number, so entry i of each array belongs to
    ''' encoder i or bit i. The handlers below rely on that order. Both mInputImage and
    ''' mInputTriggerStatus start grey until the board reports otherwise.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mCountLabels = New Label() {lblEncoder0, lblEncoder1, lblEncoder2, lblEncoder3}
        mInputImage = New PictureBox() {picInputBit0, picInputBit1, picInputBit2, picInputBit3, picInputBit4, picInputBit5, picInputBit6, picInputBit7}
        mOutputCheckBox = New CheckBox() {chkOutputBit0, chkOutputBit1, chkOutputBit2, chkOutputBit3, chkOutputBit4, chkOutputBit5, chkOutputBit6, chkOutputBit7}
        mInputTriggerStatus = New PictureBox() {picInputTriggerStatus0, picInputTriggerStatus1, picInputTriggerStatus2, picInputTriggerStatus3, picInputTriggerStatus4, picInputTriggerStatus5, picInputTriggerStatus6, picInputTriggerStatus7}
        mInputTriggerCheckBox = New CheckBox() {chkTriggerOnInputBit0, chkTriggerOnInputBit1, chkTriggerOnInputBit2, chkTriggerOnInputBit3, chkTriggerOnInputBit4, chkTriggerOnInputBit5, chkTriggerOnInputBit6, chkTriggerOnInputBit7}
        mCaptureEnabledCheckBox = New CheckBox() {chkCaptureEnabled0, chkCaptureEnabled1, chkCaptureEnabled2, chkCaptureEnabled3}
        mRisingEdgeOption = New RadioButton() {optRisingEdge0, optRisingEdge1, optRisingEdge2, optRisingEdge3, optRisingEdge4, optRisingEdge5, optRisingEdge6, optRisingEdge7}
        ' UInteger(3) holds four slots, one per encoder, so counts 0 to 3 can be compared with the
        ' last values shown.
        mPrevCounts = New UInteger(3) {}
        mMaxListCount = nudMaxListCount.Value

        For i As Integer = 0 To 7
            mInputImage(i).Image = imageList1.Images(GREY_IMAGE)
            mInputTriggerStatus(i).Image = imageList1.Images(GREY_IMAGE)
        Next

        mUSB4 = New USB4Wrapper.USB4
        ' When Initialize fails, mUSB4 is set to Nothing. Writing then stays False and every
        ' button that checks mUSB4 does nothing.
        If mUSB4.Initialize() Then
            ' The board's settings are shown as they are, without writing them back.
            Dim enable(7), rising(7), captureEnabled As Boolean
            ' Setting Checked here raises the CheckedChanged handlers. Raising mUpdating makes
            ' Writing False, so those handlers don't write the same values straight back to the
            ' board.
            mUpdating += 1
            If mUSB4.GetDigitalInputTriggerConfig(enable, rising) Then
                For i As Integer = 0 To 7
                    mInputTriggerCheckBox(i).Checked = enable(i)
                    mRisingEdgeOption(i).Checked = rising(i)
                Next
            End If
            For i As Short = 0 To 3
                If mUSB4.GetCaptureEnabled(i, captureEnabled) Then mCaptureEnabledCheckBox(i).Checked = captureEnabled
            Next
            mUpdating -= 1

            mUSB4.Start()
            mUSB4.ForceUpdate()
            lblStatus.Text = "Connected"
            ' The timer is enabled only after a successful Initialize, so Timer1_Tick can use
            ' mUSB4 without a null check.
            Timer1.Enabled = True
        Else
            lblStatus.Text = "Not Connected"
            mUSB4 = Nothing
        End If
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The timer stops before mUSB4 is shut down and cleared, so no later tick reaches a board
        ' that is gone.
        Timer1.Enabled = False
        If mUSB4 IsNot Nothing Then
            mUSB4.Shutdown()
            mUSB4 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The board's events arrive on the wrapper's polling thread; each handler re-queues itself on
    ''' the UI thread through its delegate.
    ''' </summary>
    Private Sub mUSB4_OnCountChanged(ByVal args As USB4Wrapper.CountAndTimeChangeEventArgs) Handles mUSB4.OnCountChanged
        ' BeginInvoke posts the call and returns at once, so the polling thread is not held up
        ' while the form repaints.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetCountsCallback(AddressOf mUSB4_OnCountChanged), args)
        Else
            For i As Integer = 0 To 3
                ' A label's text changes only when its count differs from the value last shown.
                ' For example, counts 10 20 33 40 after 10 20 30 40 update only encoder 2's label.
                If mPrevCounts(i) <> args.Counts(i) Then
                    mPrevCounts(i) = args.Counts(i)
                    mCountLabels(i).Text = args.Counts(i).ToString
                End If
            Next
        End If
    End Sub

    Private Sub mUSB4_OnInputChanged(ByVal args As USB4Wrapper.ByteChangeEventArgs) Handles mUSB4.OnInputChanged
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetInputCallback(AddressOf mUSB4_OnInputChanged), args)
        Else
            ' For example, a value of 5 lights bits 0 and 2, and 130 lights bits 1 and 7.
            mPreviousInput = args.Value
            ShowBits(mInputImage, mPreviousInput)
        End If
    End Sub

    Private Sub mUSB4_OnOutputChanged(ByVal args As USB4Wrapper.ByteChangeEventArgs) Handles mUSB4.OnOutputChanged
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetOutputCallback(AddressOf mUSB4_OnOutputChanged), args)
        Else
            mPreviousOutput = args.Value
            ' Without this guard, each Checked assignment would run chkOutputBit_CheckedChanged
            ' and write a half-updated register. For example, &H81 would pass through a state with
            ' only bit 0 set.
            mUpdating += 1
            For i As Integer = 0 To 7
                ' Box i is checked when bit i of the reported byte is set. For example, &H81
                ' checks boxes 0 and 7 and clears the rest.
                mOutputCheckBox(i).Checked = (mPreviousOutput And (1 << i)) <> 0
            Next
            mUpdating -= 1
        End If
    End Sub

    Private Sub mUSB4_OnFIFOBufferCountChanged(ByVal args As USB4Wrapper.CountChangeEventArgs) Handles mUSB4.OnFIFOBufferCountChanged
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetFIFOBufferCountCallback(AddressOf mUSB4_OnFIFOBufferCountChanged), args)
        Else
            lblFIFOBufferCount.Text = args.Count.ToString
        End If
    End Sub

    Private Sub mUSB4_OnFIFOBufferEnableChanged(ByVal args As USB4Wrapper.BooleanChangeEventArgs) Handles mUSB4.OnFIFOBufferEnableChanged
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetFIFOBufferEnableCallback(AddressOf mUSB4_OnFIFOBufferEnableChanged), args)
        Else
            ' This keeps chkEnableFIFOBuffer_CheckedChanged from sending the board's own state
            ' back to it as a new command.
            mUpdating += 1
            chkEnableFIFOBuffer.Checked = args.Value
            mUpdating -= 1
        End If
    End Sub

    ''' <summary>
    ''' Shows each bit of value as a green (set) or grey (clear) image.
    ''' </summary>
    Private Sub ShowBits(ByVal images() As PictureBox, ByVal value As Integer)
        For i As Integer = 0 To 7
            ' The images array must hold at least eight entries, because all eight bits are shown.
            images(i).Image = imageList1.Images(If((value And (1 << i)) <> 0, GREEN_IMAGE, GREY_IMAGE))
        Next
    End Sub

    ''' <summary>
    ''' The encoder or bit number is the last character of the control's name.
    ''' </summary>
    Private Function BitOf(ByVal sender As Object) As Short
        ' The control name must end in a single digit. For example, "btnReset2" gives 2. A name
        ' ending in a letter makes CShort throw.
        Return CShort(Strings.Right(CType(sender, Control).Name, 1))
    End Function

    ''' <summary>
    ''' Nothing goes to the board while the form itself updates its controls, nor without a board.
    ''' </summary>
    Private ReadOnly Property Writing() As Boolean
        Get
            ' mUpdating is a counter rather than a flag, so guarded blocks could nest and writing
            ' resumes only when the count returns to zero.
            Return mUpdating = 0 AndAlso mUSB4 IsNot Nothing
        End Get
    End Property

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset0.Click, btnReset1.Click, btnReset2.Click, btnReset3.Click
        ' BitOf gives 0 to 3 for the four reset buttons.
        If mUSB4 IsNot Nothing Then mUSB4.ResetCount(BitOf(sender))
    End Sub

    Private Sub chkOutputBit_CheckedChanged(sender As Object, e As EventArgs) Handles chkOutputBit0.CheckedChanged, chkOutputBit1.CheckedChanged, chkOutputBit2.CheckedChanged, chkOutputBit3.CheckedChanged, chkOutputBit4.CheckedChanged, chkOutputBit5.CheckedChanged, chkOutputBit6.CheckedChanged, chkOutputBit7.CheckedChanged
        If Writing Then
            ' The whole port is rebuilt from all eight boxes, not only the one that changed. For
            ' example, boxes 0 and 7 give 1 Or 128 = &H81.
            Dim output As Integer = 0
            For i As Integer = 0 To 7
                If mOutputCheckBox(i).Checked Then output = output Or (1 << i)
            Next
            mUSB4.WriteOutputPortRegister(CByte(output))
        End If
    End Sub

    ''' <summary>
    ''' Changing a bit's trigger, or its edge, writes that bit of the board's trigger configuration.
    ''' Each edge pair is exclusive, so the rising option's change covers both.
    ''' </summary>
    Private Sub InputTrigger_CheckedChanged(sender As Object, e As EventArgs) Handles chkTriggerOnInputBit0.CheckedChanged, chkTriggerOnInputBit1.CheckedChanged, chkTriggerOnInputBit2.CheckedChanged, chkTriggerOnInputBit3.CheckedChanged, chkTriggerOnInputBit4.CheckedChanged, chkTriggerOnInputBit5.CheckedChanged, chkTriggerOnInputBit6.CheckedChanged, chkTriggerOnInputBit7.CheckedChanged,
            optRisingEdge0.CheckedChanged, optRisingEdge1.CheckedChanged, optRisingEdge2.CheckedChanged, optRisingEdge3.CheckedChanged, optRisingEdge4.CheckedChanged, optRisingEdge5.CheckedChanged, optRisingEdge6.CheckedChanged, optRisingEdge7.CheckedChanged
        Dim enable(7), rising(7) As Boolean
        ' The current configuration is read first so the other seven bits are written back exactly
        ' as the board has them. If the read fails, nothing is written.
        If Writing AndAlso mUSB4.GetDigitalInputTriggerConfig(enable, rising) Then
            Dim bit As Short = BitOf(sender)
            enable(bit) = mInputTriggerCheckBox(bit).Checked
            rising(bit) = mRisingEdgeOption(bit).Checked
            mUSB4.SetDigitalInputTriggerConfig(enable, rising)
        End If
    End Sub

    Private Sub btnClearDigitalInputTriggerStatus_Click(sender As Object, e As EventArgs) Handles btnClearDigitalInputTriggerStatus.Click
        If mUSB4 IsNot Nothing Then mUSB4.ClearDigitalInputTriggerStatus()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim status(7) As Boolean
        ' If the status read fails, the images keep their previous state until a later tick
        ' succeeds.
        If mUSB4.GetDigitalInputTriggerStatus(status) Then
            For i As Integer = 0 To 7
                mInputTriggerStatus(i).Image = imageList1.Images(If(status(i), GREEN_IMAGE, GREY_IMAGE))
            Next
        End If
        ' Auto-read runs on every tick, so records reach the list at the timer's pace.
        If chkAutoReadFIFO.Checked Then ReadFIFOBuffer()
    End Sub

    Private Sub chkEnableFIFOBuffer_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableFIFOBuffer.CheckedChanged
        If Writing Then
            If chkEnableFIFOBuffer.Checked Then
                mUSB4.EnableFIFOBuffer()
            Else
                mUSB4.DisableFIFOBuffer()
            End If
        End If
    End Sub

    Private Sub btnClearFIFOBuffer_Click(sender As Object, e As EventArgs) Handles btnClearFIFOBuffer.Click
        If mUSB4 IsNot Nothing Then mUSB4.ClearFIFOBuffer()
    End Sub

    Private Sub chkCaptureEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkCaptureEnabled0.CheckedChanged, chkCaptureEnabled1.CheckedChanged, chkCaptureEnabled2.CheckedChanged, chkCaptureEnabled3.CheckedChanged
        ' The encoder number comes from the checkbox's name, and the new state from its Checked
        ' value.
        If Writing Then mUSB4.SetCaptureEnabled(BitOf(sender), CType(sender, CheckBox).Checked)
    End Sub

    Private Sub btnReadFIFOBuffer_Click(sender As Object, e As EventArgs) Handles btnReadFIFOBuffer.Click
        If mUSB4 IsNot Nothing Then ReadFIFOBuffer()
    End Sub

    ''' <summary>
    ''' Adds every buffered record to the list, then drops the oldest rows past the maximum count.
    ''' </summary>
    Private Sub ReadFIFOBuffer()
        Dim size As UInteger
        ' Nothing is read when the count can't be fetched or the buffer is empty, so the list and
        ' counters stay as they are.
        If Not mUSB4.GetFIFOBufferCount(size) OrElse size = 0 Then Exit Sub
        Dim records() As USB4Wrapper.USB4.FIFOBufferRecord = USB4Wrapper.USB4.FIFOBufferRecord.CreateArray(size)
        ' The records array is sized from the count just read. If the read fails, no rows are
        ' added.
        If Not mUSB4.ReadFIFOBufferStruct(size, records, 0) Then Exit Sub

        ' BeginUpdate and EndUpdate hold off repainting while many rows are added and trimmed.
        lvRecords.BeginUpdate()
        For i As Integer = 0 To size - 1
            Dim record As USB4Wrapper.USB4.FIFOBufferRecord = records(i)
            ' The stamps' difference modulo 2^32 stays right when the 32-bit stamp wraps.
            Dim difference As Double = ((CLng(record.Time) - CLng(mPreviousTime)) And &HFFFFFFFFL) * USB4Wrapper.USB4.USB4_TIMESTAMP_NS_DELTA
            ' mRecordCount numbers rows across all reads. Clearing the list does not reset it;
            ' only btnResetRecordsReadCounter does.
            mRecordCount += 1UI
            Dim item As New ListViewItem(mRecordCount.ToString)
            ' Together with the record number, this gives 17 columns: four counts, input, time
            ' stamp, difference, four status values, four ADC values and EStop.
            item.SubItems.AddRange(New String() {
                record.Count(0).ToString, record.Count(1).ToString, record.Count(2).ToString, record.Count(3).ToString,
                record.Input.ToString, record.Time.ToString, difference.ToString("0.000000"),
                record.Status(0).ToString, record.Status(1).ToString, record.Status(2).ToString, record.Status(3).ToString,
                record.ADC(0).ToString, record.ADC(1).ToString, record.ADC(2).ToString, record.ADC(3).ToString,
                record.EStop.ToString})
            mPreviousTime = record.Time
            lvRecords.Items.Add(item)
        Next
        ' Trimming happens after the new rows are added. For example, with a maximum of 2, three
        ' existing rows plus one new row leave records 3 and 4.
        While lvRecords.Items.Count > mMaxListCount
            lvRecords.Items.RemoveAt(0)
        End While
        lvRecords.EndUpdate()
        lblRecordsRead.Text = mRecordCount.ToString
    End Sub

    Private Sub nudMaxListCount_ValueChanged(sender As Object, e As EventArgs) Handles nudMaxListCount.ValueChanged
        ' A smaller maximum takes effect at the next ReadFIFOBuffer, not at once.
        mMaxListCount = nudMaxListCount.Value
    End Sub

    Private Sub btnClearList_Click(sender As Object, e As EventArgs) Handles btnClearList.Click
        lvRecords.Items.Clear()
    End Sub

    Private Sub btnResetRecordsReadCounter_Click(sender As Object, e As EventArgs) Handles btnResetRecordsReadCounter.Click
        mRecordCount = 0
        lblRecordsRead.Text = mRecordCount.ToString
    End Sub

    Private Sub btnOpenSaveAsDialog_Click(sender As Object, e As EventArgs) Handles btnOpenSaveAsDialog.Click
        Dim saveFileDialog As New SaveFileDialog
        saveFileDialog.Title = "Where do you want to save the records?"
        saveFileDialog.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
        ' No overwrite prompt is shown, because the append and overwrite options decide what
        ' happens to an existing file when saving.
        saveFileDialog.OverwritePrompt = False
        saveFileDialog.FileName = txtFileName.Text
        If saveFileDialog.ShowDialog() = DialogResult.OK Then
            txtFileName.Text = saveFileDialog.FileName
        End If
    End Sub

    Private Sub btnSaveToFile_Click(sender As Object, e As EventArgs) Handles btnSaveToFile.Click
        ' A header goes only into a file that is new or being overwritten. Appending to an
        ' existing file adds rows without a second header, as the tests show.
        lvRecords.ToCSVFile(txtFileName.Text, True, optAppendToFile.Checked)
    End Sub

End Class
