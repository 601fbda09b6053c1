' A Windows Forms demo that connects to a USB4 board, sends control and preset values from text
' boxes to it, and shows four encoder counts that a timer polls. Form load starts the device,
' sends the saved settings to the board through the TextChanged handlers, and starts Timer1 only
' if Initialize succeeds. On each tick the form reads the FIFO buffer count and takes one of three
' paths: latch counts directly, read current counts, or drain buffered samples into a log file.
' The logging checkbox owns the StreamWriter and also switches the FIFO on or off. Closing the
' form shuts the device down and saves the text boxes to My.Settings.
Imports USB4Wrapper
Imports System.IO
Imports System.Text

Public Class Form1
    Private Const TEXT_FILE_FILTER As String = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
    Private Const TEXT_FILE_EXTENSION As String = ".txt"


    Private mUSB4 As USB4
    ''' <summary>
    ''' Holds the last count shown for each encoder, so a label is only rewritten when its value
    ''' changes. A VB bound of 3 gives four slots, indexed 0 to 3.
    ''' </summary>
    Private mPrevCounts(3) As UInteger
    ''' <summary>
    ''' Filled in Form1_Load only after a connection succeeds, and indexed by encoder number in the
    ''' timer.
    ''' </summary>
    Private mLABELS(3) As Label

    ''' <summary>
    ''' Is Nothing unless logging is active. The timer checks it before writing any FIFO samples.
    ''' </summary>
    Private mEncoderDataStreamWriter As StreamWriter


    ''' <summary>
    ''' Each array declared with bound NumOfSamples has 10001 elements. ReadFIFOBuffer is asked for
    ''' NumOfSamples samples at most.
    ''' </summary>
    Private Const NumOfSamples As Integer = 10000
    Dim uiTimeStampArray(NumOfSamples) As UInteger
    Dim uiCount0Array(NumOfSamples) As UInteger
    Dim uiCount1Array(NumOfSamples) As UInteger
    Dim uiCount2Array(NumOfSamples) As UInteger
    Dim uiCount3Array(NumOfSamples) As UInteger
    Dim yStatus0Array(NumOfSamples) As Byte
    Dim yStatus1Array(NumOfSamples) As Byte
    Dim yStatus2Array(NumOfSamples) As Byte
    Dim yStatus3Array(NumOfSamples) As Byte
    Dim yInputArray(NumOfSamples) As Byte
    Dim yEStopArray(NumOfSamples) As Byte
    Dim uiADC0Array(NumOfSamples) As UInteger
    Dim uiADC1Array(NumOfSamples) As UInteger
    Dim uiADC2Array(NumOfSamples) As UInteger
    Dim uiADC3Array(NumOfSamples) As UInteger
    ''' <summary>
    ''' Is passed unchanged to every ReadFIFOBuffer call.
    ''' </summary>
    Dim uiReadTimeout As UInteger = 0

    ''' <summary>
    ''' Running sample number written as the first column of the log. It is reset to 0 each time
    ''' logging starts, even when appending to an existing file.
    ''' </summary>
    Private mSamplesCollected As UInteger

    ''' <summary>
    ''' Jagged array with slots 0 to 4, of which only 0 to 3 are assigned. It lets the sample loop
    ''' reach the four count arrays by encoder index.
    ''' </summary>
    Dim uiCountArray(4)() As UInteger

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = ApplicationName & " " & Application.ProductVersion
        mUSB4 = New USB4


        ' The settings, labels, FIFO setup and the timer start below all depend on this returning
        ' True. Otherwise the timer never runs.
        If mUSB4.Initialize = True Then
            lblStatus.Text = "Connected"

            'Fill in textboxes with defaults
            txtControl0.Text = My.Settings.Control0
            txtControl1.Text = My.Settings.Control1
            txtControl2.Text = My.Settings.Control2
            txtControl3.Text = My.Settings.Control3

            txtPreset0.Text = My.Settings.Preset0
            txtPreset1.Text = My.Settings.Preset1
            txtPreset2.Text = My.Settings.Preset2
            txtPreset3.Text = My.Settings.Preset3

            'Write the values shown to the board, also where a box kept its designer text
            For Each txtBox As TextBox In {txtControl0, txtControl1, txtControl2, txtControl3}
                ' Each call goes through the handler's own parse, so a box whose text does not
                ' parse is skipped and nothing is sent for it.
                txtControl_TextChanged(txtBox, EventArgs.Empty)
            Next
            For Each txtBox As TextBox In {txtPreset0, txtPreset1, txtPreset2, txtPreset3}
                txtPreset_TextChanged(txtBox, EventArgs.Empty)
            Next

            txtLogFileName.Text = My.Settings.LogFileName
            If txtLogFileName.Text.Length = 0 Then
                ' Used only when no log file name was saved. The default file goes in the user's
                ' documents folder.
                txtLogFileName.Text = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\USB4 LogFile.txt"
            End If

            'Fill in encoder labels
            mLABELS(0) = lblEncoder0
            mLABELS(1) = lblEncoder1
            mLABELS(2) = lblEncoder2
            mLABELS(3) = lblEncoder3


            'For this demo, disable FIFO buffer
            mUSB4.DisableFIFOBuffer()

            'Enable Timer
            Timer1.Enabled = True

        Else
            lblStatus.Text = "Not Connected"
        End If

    End Sub


    ''' <summary>
    ''' Returns the assembly title, or the assembly name when the title is empty or whitespace.
    ''' Form1_Load uses it for the caption.
    ''' </summary>
    Public Shared ReadOnly Property ApplicationName() As String
        Get
            Dim applicationTitle As String = My.Application.Info.Title
            If String.IsNullOrWhiteSpace(My.Application.Info.Title) Then
                Return My.Application.Info.AssemblyName
            Else
                Return applicationTitle
            End If
        End Get
    End Property


    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'Close everything down in case of crash
        If mUSB4 IsNot Nothing Then

            ' The device is shut down before the log is closed and the settings are saved.
            mUSB4.Shutdown()
            ' After this, the handlers that check mUSB4 IsNot Nothing do nothing during teardown.
            mUSB4 = Nothing
        End If

        'Close file too
        If mEncoderDataStreamWriter IsNot Nothing Then
            mEncoderDataStreamWriter.Flush()
            mEncoderDataStreamWriter.Close()
        End If

        'Save defaults 
        My.Settings.Control0 = txtControl0.Text
        My.Settings.Control1 = txtControl1.Text
        My.Settings.Control2 = txtControl2.Text
        My.Settings.Control3 = txtControl3.Text
        My.Settings.Preset0 = txtPreset0.Text
        My.Settings.Preset1 = txtPreset1.Text
        My.Settings.Preset2 = txtPreset2.Text
        My.Settings.Preset3 = txtPreset3.Text
        My.Settings.LogFileName = txtLogFileName.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Reads the FIFO buffer count on every tick, whatever the mode, and shows it in the progress
    ''' bar and label.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim uiCounts(3) As UInteger
        Dim uiTimeStamp As UInteger
        Dim i As Integer
        Dim uiBufferCount As UInteger
        Dim iNumOfSamplesCollected As Integer
        Dim bReturn As Boolean
        Dim strBuf As StringBuilder = New StringBuilder

        'Read FIFO Buffer Counts
        mUSB4.GetFIFOBufferCount(uiBufferCount)
        'Update progress bar
        ProgressBar1.Value = uiBufferCount
        lblFIFOBufferCount.Text = uiBufferCount.ToString

        ' When the FIFO is enabled, the code drains samples only if logging is on, at least one
        ' sample is buffered, and a writer is open. Otherwise it reads the current counts.
        If chkEnableFIFOBuffer.Checked Then
            'FIFO Buffer logic
            If (chkLogFIFODataToFile.Checked = True) And (uiBufferCount > 0) And (mEncoderDataStreamWriter IsNot Nothing) Then
                ' Sets the maximum number of samples to request. After the call, the same variable
                ' is used as the number of samples actually read.
                iNumOfSamplesCollected = NumOfSamples


                bReturn = mUSB4.ReadFIFOBuffer(iNumOfSamplesCollected, uiTimeStampArray, uiCount0Array, uiCount1Array, uiCount2Array, uiCount3Array _
                 , yStatus0Array, yStatus1Array, yStatus2Array, yStatus3Array _
                 , yInputArray, yEStopArray _
                 , uiADC0Array, uiADC1Array, uiADC2Array, uiADC3Array, uiReadTimeout)

                ' Uses And, not AndAlso, so both conditions are evaluated.
                If bReturn = True And iNumOfSamplesCollected > 0 Then
                    ' Array assignment copies references, so the jagged array points at the same
                    ' buffers that ReadFIFOBuffer just filled.
                    uiCountArray(0) = uiCount0Array
                    uiCountArray(1) = uiCount1Array
                    uiCountArray(2) = uiCount2Array
                    uiCountArray(3) = uiCount3Array
                    For iSample As Integer = 0 To iNumOfSamplesCollected - 1
                        mSamplesCollected = mSamplesCollected + 1
                        ' One StringBuilder is cleared and reused for each line. For example,
                        ' sample 1 with counts 10, 20, 30, 40 and timestamp 500 gives "1, 10, 20,
                        ' 30, 40, 500", which matches the header columns.
                        strBuf.Remove(0, strBuf.Length)
                        strBuf.Append(mSamplesCollected)
                        For iCounter = 0 To 3
                            strBuf.Append(", " & uiCountArray(iCounter)(iSample).ToString)
                            If mPrevCounts(iCounter) <> uiCountArray(iCounter)(iSample) Then
                                mPrevCounts(iCounter) = uiCountArray(iCounter)(iSample)
                                mLABELS(iCounter).Text = uiCountArray(iCounter)(iSample).ToString
                                ' Forces an immediate repaint, because the UI thread stays inside
                                ' this loop until every sample has been written.
                                mLABELS(iCounter).Refresh()
                            End If
                        Next iCounter

                        'Print Timestamp
                        strBuf.Append(", " & uiTimeStampArray(iSample).ToString)
                        ' Updated for every sample, so the displayed total matches the last
                        ' SampleNo written.
                        lblSamplesLogged.Text = mSamplesCollected

                        'Write Counts to file
                        mEncoderDataStreamWriter.WriteLine(strBuf)

                    Next iSample
                End If
            Else
                ' Reached when the FIFO is enabled but nothing is being drained to file. The
                ' timestamp is read but not used here.
                If mUSB4.ReadTimeAndCounts(uiCounts, uiTimeStamp) = True Then
                    For i = 0 To 3
                        If mPrevCounts(i) <> uiCounts(i) Then
                            mPrevCounts(i) = uiCounts(i)
                            mLABELS(i).Text = uiCounts(i)
                        End If
                    Next i
                End If
            End If
        Else
            ' The path taken while the FIFO is disabled. It updates the labels the same way the
            ' FIFO branch does.
            If mUSB4.CaptureTimeAndCounts(uiCounts, uiTimeStamp) = True Then
                For i = 0 To 3
                    If mPrevCounts(i) <> uiCounts(i) Then
                        mPrevCounts(i) = uiCounts(i)
                        mLABELS(i).Text = uiCounts(i)
                    End If
                Next i
            End If

        End If

    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset0.Click, btnReset1.Click, btnReset2.Click, btnReset3.Click
        Dim btnSender As Button = sender
        ' Each reset button's Tag holds its encoder index, which CInt converts for ResetCount.
        mUSB4.ResetCount(CInt(btnSender.Tag))
    End Sub

    ''' <summary>
    ''' Shared by all four control boxes. The Tag carries the encoder index, and the text is parsed
    ''' as hex, so "1A" sends 26. Text that does not parse, including a "0x" prefix, sends nothing
    ''' and the board keeps its previous mode.
    ''' </summary>
    Private Sub txtControl_TextChanged(sender As Object, e As EventArgs) Handles txtControl0.TextChanged, txtControl1.TextChanged, txtControl2.TextChanged, txtControl3.TextChanged
        Dim txtSender As TextBox = sender
        Dim uiModeRegister As UInteger


        If mUSB4 IsNot Nothing Then
            If UInteger.TryParse(txtSender.Text, Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.CurrentCulture, uiModeRegister) Then
                mUSB4.SetControlMode(txtSender.Tag, uiModeRegister)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The preset text is parsed as a decimal UInteger, so "1000" sends 1000. Negative values,
    ''' values above UInteger.MaxValue, or non-numeric text send nothing.
    ''' </summary>
    Private Sub txtPreset_TextChanged(sender As Object, e As EventArgs) Handles txtPreset0.TextChanged, txtPreset1.TextChanged, txtPreset2.TextChanged, txtPreset3.TextChanged
        Dim txtSender As TextBox = sender
        Dim uiPresetValue As UInteger


        If mUSB4 IsNot Nothing Then
            If UInteger.TryParse(txtSender.Text, uiPresetValue) Then
                mUSB4.SetPresetValue(txtSender.Tag, uiPresetValue)
            End If
        End If
    End Sub

    Private Sub btnClearFIFOBuffer_Click(sender As Object, e As EventArgs) Handles btnClearFIFOBuffer.Click
        If mUSB4 IsNot Nothing Then
            ' Discards any samples buffered on the board.
            mUSB4.ClearFIFOBuffer()
        End If
    End Sub

    ''' <summary>
    ''' Also runs when the logging handler sets Checked from code, so the board's FIFO state follows
    ''' the checkbox in both cases.
    ''' </summary>
    Private Sub chkEnableFIFOBuffer_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableFIFOBuffer.CheckedChanged

        If mUSB4 IsNot Nothing Then
            If chkEnableFIFOBuffer.Checked Then
                mUSB4.EnableFIFOBuffer()
                lblStatus.Text = "FIFO Buffer Enabled"
            Else
                mUSB4.DisableFIFOBuffer()
                lblStatus.Text = "FIFO Buffer Disabled"
            End If
        End If
    End Sub

    Private Sub btnSetLogFileName_Click(sender As Object, e As EventArgs) Handles btnSetLogFileName.Click
        ' Only updates the file name box. The file itself is opened when logging starts.
        Dim SaveFileDialog1 As New SaveFileDialog

        'Set the properties of the save file dialog
        SaveFileDialog1.Title = "Where do you want to save the log file?"
        SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        SaveFileDialog1.Filter = TEXT_FILE_FILTER
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.FileName = "USB4 Logfile.txt"

        SaveFileDialog1.CheckFileExists = False
        SaveFileDialog1.CreatePrompt = False
        ' Overwrite is not prompted because chkAppendToFile decides, when logging starts, whether
        ' the file is appended to or replaced.
        SaveFileDialog1.OverwritePrompt = False

        'Prompt the user for the datalog file name.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            txtLogFileName.Text = SaveFileDialog1.FileName
        End If
    End Sub

    Private Sub txtLogFileName_TextChanged(sender As Object, e As EventArgs) Handles txtLogFileName.TextChanged
        ' A blank or whitespace name disables the logging checkbox.
        chkLogFIFODataToFile.Enabled = txtLogFileName.Text.Trim().Length > 0
    End Sub

    Private Sub chkLogFIFODataToFile_CheckedChanged(sender As Object, e As EventArgs) Handles chkLogFIFODataToFile.CheckedChanged
        Dim iCounter As Integer

        Try
            If chkLogFIFODataToFile.Checked = True Then
                chkLogFIFODataToFile.Text = "Stop Logging To File"
                ' Enabling the FIFO here raises chkEnableFIFOBuffer_CheckedChanged, which turns
                ' the FIFO on at the board before the timer starts draining it.
                chkEnableFIFOBuffer.Checked = True
                mSamplesCollected = 0
                lblSamplesLogged.Text = mSamplesCollected
                ' Closes any writer still open before a new one replaces it.
                If mEncoderDataStreamWriter IsNot Nothing Then
                    mEncoderDataStreamWriter.Close()
                    mEncoderDataStreamWriter = Nothing

                End If

                ' The second argument True appends to the file, and False replaces it. A header
                ' line is written in both cases, so an appended file gains one header per session.
                mEncoderDataStreamWriter = New StreamWriter(txtLogFileName.Text, chkAppendToFile.Checked)

                Dim strBuf As StringBuilder = New StringBuilder

                'Print Header/Column Names
                strBuf.Append("SampleNo")
                For iCounter = 0 To 3
                    strBuf.Append(", Encoder" & iCounter.ToString)
                Next iCounter
                strBuf.Append(", TimeStamp")

                'Write Counts to file
                mEncoderDataStreamWriter.WriteLine(strBuf)

            Else
                chkLogFIFODataToFile.Text = "Start Logging To File"
                ' Stopping logging also disables the FIFO through its checkbox handler, which
                ' returns the timer to direct captures.
                chkEnableFIFOBuffer.Checked = False
                If mEncoderDataStreamWriter IsNot Nothing Then
                    ' A failure during flush or close is reported as a save error rather than an
                    ' open error.
                    Try
                        mEncoderDataStreamWriter.Flush()
                        mEncoderDataStreamWriter.Close()
                        mEncoderDataStreamWriter = Nothing

                    Catch ex As Exception
                        Dim strMessage As String = "Failed to save data to " & txtLogFileName.Text & vbNewLine & ex.Message

                        'Display the error.
                        MessageBox.Show(strMessage, "Save Log File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        chkLogFIFODataToFile.Checked = False
                    End Try
                End If
            End If

        Catch ex As Exception
            Dim strMessage As String = "Failed to open " & txtLogFileName.Text & vbNewLine & ex.Message
            ' The writer is cleared so the timer's Nothing check skips writing after a failed
            ' open.
            mEncoderDataStreamWriter = Nothing

            'Display the error.
            MessageBox.Show(strMessage, "Opening Log File", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
End Class
