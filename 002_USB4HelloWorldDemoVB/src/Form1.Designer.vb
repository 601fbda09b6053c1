<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblEncoder0 = New System.Windows.Forms.Label()
        Me.lblEncoder1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblEncoder2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblEncoder3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtControl0 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPreset0 = New System.Windows.Forms.TextBox()
        Me.btnReset0 = New System.Windows.Forms.Button()
        Me.btnReset1 = New System.Windows.Forms.Button()
        Me.btnReset2 = New System.Windows.Forms.Button()
        Me.btnReset3 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPreset1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtControl1 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPreset2 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtControl2 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPreset3 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtControl3 = New System.Windows.Forms.TextBox()
        Me.chkEnableFIFOBuffer = New System.Windows.Forms.CheckBox()
        Me.btnClearFIFOBuffer = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblSamplesLogged = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkAppendToFile = New System.Windows.Forms.CheckBox()
        Me.chkLogFIFODataToFile = New System.Windows.Forms.CheckBox()
        Me.txtLogFileName = New System.Windows.Forms.TextBox()
        Me.btnSetLogFileName = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblFIFOBufferCount = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 31)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Encoder 0"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEncoder0
        '
        Me.lblEncoder0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEncoder0.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEncoder0.Location = New System.Drawing.Point(12, 40)
        Me.lblEncoder0.Name = "lblEncoder0"
        Me.lblEncoder0.Size = New System.Drawing.Size(137, 35)
        Me.lblEncoder0.TabIndex = 4
        Me.lblEncoder0.Text = "0"
        Me.lblEncoder0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEncoder1
        '
        Me.lblEncoder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEncoder1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEncoder1.Location = New System.Drawing.Point(155, 40)
        Me.lblEncoder1.Name = "lblEncoder1"
        Me.lblEncoder1.Size = New System.Drawing.Size(137, 35)
        Me.lblEncoder1.TabIndex = 6
        Me.lblEncoder1.Text = "0"
        Me.lblEncoder1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(155, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 31)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Encoder 1"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEncoder2
        '
        Me.lblEncoder2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEncoder2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEncoder2.Location = New System.Drawing.Point(298, 40)
        Me.lblEncoder2.Name = "lblEncoder2"
        Me.lblEncoder2.Size = New System.Drawing.Size(137, 35)
        Me.lblEncoder2.TabIndex = 8
        Me.lblEncoder2.Text = "0"
        Me.lblEncoder2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(298, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 31)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Encoder 2"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEncoder3
        '
        Me.lblEncoder3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEncoder3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEncoder3.Location = New System.Drawing.Point(441, 40)
        Me.lblEncoder3.Name = "lblEncoder3"
        Me.lblEncoder3.Size = New System.Drawing.Size(137, 35)
        Me.lblEncoder3.TabIndex = 10
        Me.lblEncoder3.Text = "0"
        Me.lblEncoder3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(441, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 31)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Encoder 3"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Location = New System.Drawing.Point(12, 388)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(566, 26)
        Me.lblStatus.TabIndex = 74
        Me.lblStatus.Text = "Ready"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'txtControl0
        '
        Me.txtControl0.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtControl0.Location = New System.Drawing.Point(12, 139)
        Me.txtControl0.Name = "txtControl0"
        Me.txtControl0.Size = New System.Drawing.Size(80, 23)
        Me.txtControl0.TabIndex = 75
        Me.txtControl0.Tag = "0"
        Me.txtControl0.Text = "0087F000"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 121)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 13)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "Control Register (HEX)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 78
        Me.Label4.Text = "Preset Register"
        '
        'txtPreset0
        '
        Me.txtPreset0.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtPreset0.Location = New System.Drawing.Point(12, 193)
        Me.txtPreset0.Name = "txtPreset0"
        Me.txtPreset0.Size = New System.Drawing.Size(80, 23)
        Me.txtPreset0.TabIndex = 77
        Me.txtPreset0.Tag = "0"
        Me.txtPreset0.Text = "499"
        Me.ToolTip1.SetToolTip(Me.txtPreset0, "Set to (CPR * Multiplier) - 1")
        '
        'btnReset0
        '
        Me.btnReset0.Location = New System.Drawing.Point(12, 78)
        Me.btnReset0.Name = "btnReset0"
        Me.btnReset0.Size = New System.Drawing.Size(137, 23)
        Me.btnReset0.TabIndex = 79
        Me.btnReset0.Tag = "0"
        Me.btnReset0.Text = "Reset"
        Me.btnReset0.UseVisualStyleBackColor = True
        '
        'btnReset1
        '
        Me.btnReset1.Location = New System.Drawing.Point(155, 78)
        Me.btnReset1.Name = "btnReset1"
        Me.btnReset1.Size = New System.Drawing.Size(137, 23)
        Me.btnReset1.TabIndex = 82
        Me.btnReset1.Tag = "1"
        Me.btnReset1.Text = "Reset"
        Me.btnReset1.UseVisualStyleBackColor = True
        '
        'btnReset2
        '
        Me.btnReset2.Location = New System.Drawing.Point(298, 78)
        Me.btnReset2.Name = "btnReset2"
        Me.btnReset2.Size = New System.Drawing.Size(137, 23)
        Me.btnReset2.TabIndex = 83
        Me.btnReset2.Tag = "2"
        Me.btnReset2.Text = "Reset"
        Me.btnReset2.UseVisualStyleBackColor = True
        '
        'btnReset3
        '
        Me.btnReset3.Location = New System.Drawing.Point(441, 78)
        Me.btnReset3.Name = "btnReset3"
        Me.btnReset3.Size = New System.Drawing.Size(137, 23)
        Me.btnReset3.TabIndex = 84
        Me.btnReset3.Tag = "3"
        Me.btnReset3.Text = "Reset"
        Me.btnReset3.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(156, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 88
        Me.Label6.Text = "Preset Register"
        '
        'txtPreset1
        '
        Me.txtPreset1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtPreset1.Location = New System.Drawing.Point(155, 193)
        Me.txtPreset1.Name = "txtPreset1"
        Me.txtPreset1.Size = New System.Drawing.Size(80, 23)
        Me.txtPreset1.TabIndex = 87
        Me.txtPreset1.Tag = "1"
        Me.txtPreset1.Text = "499"
        Me.ToolTip1.SetToolTip(Me.txtPreset1, "Set to (CPR * Multiplier) - 1")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(156, 121)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(113, 13)
        Me.Label8.TabIndex = 86
        Me.Label8.Text = "Control Register (HEX)"
        '
        'txtControl1
        '
        Me.txtControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtControl1.Location = New System.Drawing.Point(155, 139)
        Me.txtControl1.Name = "txtControl1"
        Me.txtControl1.Size = New System.Drawing.Size(80, 23)
        Me.txtControl1.TabIndex = 85
        Me.txtControl1.Tag = "1"
        Me.txtControl1.Text = "0087F000"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(299, 175)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 13)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "Preset Register"
        '
        'txtPreset2
        '
        Me.txtPreset2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtPreset2.Location = New System.Drawing.Point(298, 193)
        Me.txtPreset2.Name = "txtPreset2"
        Me.txtPreset2.Size = New System.Drawing.Size(80, 23)
        Me.txtPreset2.TabIndex = 92
        Me.txtPreset2.Tag = "2"
        Me.txtPreset2.Text = "499"
        Me.ToolTip1.SetToolTip(Me.txtPreset2, "Set to (CPR * Multiplier) - 1")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(299, 121)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(113, 13)
        Me.Label10.TabIndex = 91
        Me.Label10.Text = "Control Register (HEX)"
        '
        'txtControl2
        '
        Me.txtControl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtControl2.Location = New System.Drawing.Point(298, 139)
        Me.txtControl2.Name = "txtControl2"
        Me.txtControl2.Size = New System.Drawing.Size(80, 23)
        Me.txtControl2.TabIndex = 90
        Me.txtControl2.Tag = "2"
        Me.txtControl2.Text = "0087F000"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(442, 175)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 98
        Me.Label11.Text = "Preset Register"
        '
        'txtPreset3
        '
        Me.txtPreset3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtPreset3.Location = New System.Drawing.Point(441, 193)
        Me.txtPreset3.Name = "txtPreset3"
        Me.txtPreset3.Size = New System.Drawing.Size(80, 23)
        Me.txtPreset3.TabIndex = 97
        Me.txtPreset3.Tag = "3"
        Me.txtPreset3.Text = "499"
        Me.ToolTip1.SetToolTip(Me.txtPreset3, "Set to (CPR * Multiplier) - 1")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(442, 121)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(113, 13)
        Me.Label12.TabIndex = 96
        Me.Label12.Text = "Control Register (HEX)"
        '
        'txtControl3
        '
        Me.txtControl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtControl3.Location = New System.Drawing.Point(441, 139)
        Me.txtControl3.Name = "txtControl3"
        Me.txtControl3.Size = New System.Drawing.Size(80, 23)
        Me.txtControl3.TabIndex = 95
        Me.txtControl3.Tag = "3"
        Me.txtControl3.Text = "0087F000"
        '
        'chkEnableFIFOBuffer
        '
        Me.chkEnableFIFOBuffer.AutoSize = True
        Me.chkEnableFIFOBuffer.Location = New System.Drawing.Point(6, 19)
        Me.chkEnableFIFOBuffer.Name = "chkEnableFIFOBuffer"
        Me.chkEnableFIFOBuffer.Size = New System.Drawing.Size(116, 17)
        Me.chkEnableFIFOBuffer.TabIndex = 99
        Me.chkEnableFIFOBuffer.Text = "Enable FIFO Buffer"
        Me.chkEnableFIFOBuffer.UseVisualStyleBackColor = True
        '
        'btnClearFIFOBuffer
        '
        Me.btnClearFIFOBuffer.Location = New System.Drawing.Point(388, 97)
        Me.btnClearFIFOBuffer.Name = "btnClearFIFOBuffer"
        Me.btnClearFIFOBuffer.Size = New System.Drawing.Size(83, 23)
        Me.btnClearFIFOBuffer.TabIndex = 100
        Me.btnClearFIFOBuffer.Text = "Clear FIFO Buffer"
        Me.btnClearFIFOBuffer.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblSamplesLogged)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.chkAppendToFile)
        Me.GroupBox1.Controls.Add(Me.chkLogFIFODataToFile)
        Me.GroupBox1.Controls.Add(Me.txtLogFileName)
        Me.GroupBox1.Controls.Add(Me.btnSetLogFileName)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Controls.Add(Me.lblFIFOBufferCount)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.chkEnableFIFOBuffer)
        Me.GroupBox1.Controls.Add(Me.btnClearFIFOBuffer)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 222)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(566, 161)
        Me.GroupBox1.TabIndex = 101
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "FIFO Buffer Control"
        '
        'lblSamplesLogged
        '
        Me.lblSamplesLogged.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSamplesLogged.Location = New System.Drawing.Point(6, 97)
        Me.lblSamplesLogged.Name = "lblSamplesLogged"
        Me.lblSamplesLogged.Size = New System.Drawing.Size(115, 23)
        Me.lblSamplesLogged.TabIndex = 110
        Me.lblSamplesLogged.Text = "0"
        Me.lblSamplesLogged.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 81)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 13)
        Me.Label15.TabIndex = 109
        Me.Label15.Text = "Samples Logged"
        '
        'chkAppendToFile
        '
        Me.chkAppendToFile.AutoSize = True
        Me.chkAppendToFile.Location = New System.Drawing.Point(143, 19)
        Me.chkAppendToFile.Name = "chkAppendToFile"
        Me.chkAppendToFile.Size = New System.Drawing.Size(98, 17)
        Me.chkAppendToFile.TabIndex = 108
        Me.chkAppendToFile.Text = "Append To File"
        Me.chkAppendToFile.UseVisualStyleBackColor = True
        '
        'chkLogFIFODataToFile
        '
        Me.chkLogFIFODataToFile.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkLogFIFODataToFile.Location = New System.Drawing.Point(6, 42)
        Me.chkLogFIFODataToFile.Name = "chkLogFIFODataToFile"
        Me.chkLogFIFODataToFile.Size = New System.Drawing.Size(131, 23)
        Me.chkLogFIFODataToFile.TabIndex = 106
        Me.chkLogFIFODataToFile.Text = "Start Logging To File"
        Me.chkLogFIFODataToFile.UseVisualStyleBackColor = True
        '
        'txtLogFileName
        '
        Me.txtLogFileName.Location = New System.Drawing.Point(143, 44)
        Me.txtLogFileName.Name = "txtLogFileName"
        Me.txtLogFileName.Size = New System.Drawing.Size(384, 20)
        Me.txtLogFileName.TabIndex = 104
        '
        'btnSetLogFileName
        '
        Me.btnSetLogFileName.Location = New System.Drawing.Point(533, 42)
        Me.btnSetLogFileName.Name = "btnSetLogFileName"
        Me.btnSetLogFileName.Size = New System.Drawing.Size(27, 23)
        Me.btnSetLogFileName.TabIndex = 105
        Me.btnSetLogFileName.Text = "..."
        Me.btnSetLogFileName.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 126)
        Me.ProgressBar1.Maximum = 819202
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(554, 27)
        Me.ProgressBar1.TabIndex = 103
        Me.ToolTip1.SetToolTip(Me.ProgressBar1, "FIFO Buffer")
        '
        'lblFIFOBufferCount
        '
        Me.lblFIFOBufferCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFIFOBufferCount.Location = New System.Drawing.Point(477, 97)
        Me.lblFIFOBufferCount.Name = "lblFIFOBufferCount"
        Me.lblFIFOBufferCount.Size = New System.Drawing.Size(83, 23)
        Me.lblFIFOBufferCount.TabIndex = 102
        Me.lblFIFOBufferCount.Text = "0"
        Me.lblFIFOBufferCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(477, 81)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 13)
        Me.Label13.TabIndex = 101
        Me.Label13.Text = "Buffer Count"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 423)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtPreset3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtControl3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPreset2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtControl2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtPreset1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtControl1)
        Me.Controls.Add(Me.btnReset3)
        Me.Controls.Add(Me.btnReset2)
        Me.Controls.Add(Me.btnReset1)
        Me.Controls.Add(Me.btnReset0)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPreset0)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtControl0)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblEncoder3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblEncoder2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblEncoder1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblEncoder0)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "USB4 Hello World"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEncoder0 As System.Windows.Forms.Label
    Friend WithEvents lblEncoder1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblEncoder2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblEncoder3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtControl0 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPreset0 As System.Windows.Forms.TextBox
    Friend WithEvents btnReset0 As System.Windows.Forms.Button
    Friend WithEvents btnReset1 As System.Windows.Forms.Button
    Friend WithEvents btnReset2 As System.Windows.Forms.Button
    Friend WithEvents btnReset3 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPreset1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtControl1 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPreset2 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtControl2 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPreset3 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtControl3 As System.Windows.Forms.TextBox
    Friend WithEvents chkEnableFIFOBuffer As System.Windows.Forms.CheckBox
    Friend WithEvents btnClearFIFOBuffer As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFIFOBufferCount As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents chkLogFIFODataToFile As System.Windows.Forms.CheckBox
    Private WithEvents txtLogFileName As System.Windows.Forms.TextBox
    Private WithEvents btnSetLogFileName As System.Windows.Forms.Button
    Private WithEvents chkAppendToFile As System.Windows.Forms.CheckBox
    Friend WithEvents lblSamplesLogged As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
