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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblEncoder0 = New System.Windows.Forms.Label()
        Me.btnReset0 = New System.Windows.Forms.Button()
        Me.chkCaptureEnabled0 = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblEncoder1 = New System.Windows.Forms.Label()
        Me.btnReset1 = New System.Windows.Forms.Button()
        Me.chkCaptureEnabled1 = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblEncoder2 = New System.Windows.Forms.Label()
        Me.btnReset2 = New System.Windows.Forms.Button()
        Me.chkCaptureEnabled2 = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblEncoder3 = New System.Windows.Forms.Label()
        Me.btnReset3 = New System.Windows.Forms.Button()
        Me.chkCaptureEnabled3 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.picInputBit0 = New System.Windows.Forms.PictureBox()
        Me.chkOutputBit0 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.picInputBit1 = New System.Windows.Forms.PictureBox()
        Me.chkOutputBit1 = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.picInputBit2 = New System.Windows.Forms.PictureBox()
        Me.chkOutputBit2 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.picInputBit3 = New System.Windows.Forms.PictureBox()
        Me.chkOutputBit3 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.picInputBit4 = New System.Windows.Forms.PictureBox()
        Me.chkOutputBit4 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.picInputBit5 = New System.Windows.Forms.PictureBox()
        Me.chkOutputBit5 = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.picInputBit6 = New System.Windows.Forms.PictureBox()
        Me.chkOutputBit6 = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.picInputBit7 = New System.Windows.Forms.PictureBox()
        Me.chkOutputBit7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkTriggerOnInputBit0 = New System.Windows.Forms.CheckBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.optRisingEdge0 = New System.Windows.Forms.RadioButton()
        Me.optFallingEdge0 = New System.Windows.Forms.RadioButton()
        Me.picInputTriggerStatus0 = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkTriggerOnInputBit1 = New System.Windows.Forms.CheckBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.optRisingEdge1 = New System.Windows.Forms.RadioButton()
        Me.optFallingEdge1 = New System.Windows.Forms.RadioButton()
        Me.picInputTriggerStatus1 = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkTriggerOnInputBit2 = New System.Windows.Forms.CheckBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.optRisingEdge2 = New System.Windows.Forms.RadioButton()
        Me.optFallingEdge2 = New System.Windows.Forms.RadioButton()
        Me.picInputTriggerStatus2 = New System.Windows.Forms.PictureBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.chkTriggerOnInputBit3 = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.optRisingEdge3 = New System.Windows.Forms.RadioButton()
        Me.optFallingEdge3 = New System.Windows.Forms.RadioButton()
        Me.picInputTriggerStatus3 = New System.Windows.Forms.PictureBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkTriggerOnInputBit4 = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.optRisingEdge4 = New System.Windows.Forms.RadioButton()
        Me.optFallingEdge4 = New System.Windows.Forms.RadioButton()
        Me.picInputTriggerStatus4 = New System.Windows.Forms.PictureBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkTriggerOnInputBit5 = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.optRisingEdge5 = New System.Windows.Forms.RadioButton()
        Me.optFallingEdge5 = New System.Windows.Forms.RadioButton()
        Me.picInputTriggerStatus5 = New System.Windows.Forms.PictureBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkTriggerOnInputBit6 = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.optRisingEdge6 = New System.Windows.Forms.RadioButton()
        Me.optFallingEdge6 = New System.Windows.Forms.RadioButton()
        Me.picInputTriggerStatus6 = New System.Windows.Forms.PictureBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.chkTriggerOnInputBit7 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optRisingEdge7 = New System.Windows.Forms.RadioButton()
        Me.optFallingEdge7 = New System.Windows.Forms.RadioButton()
        Me.picInputTriggerStatus7 = New System.Windows.Forms.PictureBox()
        Me.btnClearDigitalInputTriggerStatus = New System.Windows.Forms.Button()
        Me.chkEnableFIFOBuffer = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblFIFOBufferCount = New System.Windows.Forms.Label()
        Me.btnClearFIFOBuffer = New System.Windows.Forms.Button()
        Me.btnReadFIFOBuffer = New System.Windows.Forms.Button()
        Me.chkAutoReadFIFO = New System.Windows.Forms.CheckBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblRecordsRead = New System.Windows.Forms.Label()
        Me.btnResetRecordsReadCounter = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.nudMaxListCount = New System.Windows.Forms.NumericUpDown()
        Me.btnClearList = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.btnOpenSaveAsDialog = New System.Windows.Forms.Button()
        Me.optOverwrite = New System.Windows.Forms.RadioButton()
        Me.optAppendToFile = New System.Windows.Forms.RadioButton()
        Me.btnSaveToFile = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lvRecords = New USB4IODemo.ListViewNF()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Record = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Encoder0 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Encoder1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Encoder2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Encoder3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Input = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Timestamp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimeDifference = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Status0 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Status1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Status2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Status3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ADC0 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ADC1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ADC2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ADC3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.EStop = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picInputBit0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputBit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputBit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputBit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputBit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputBit5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputBit6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputBit7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputTriggerStatus0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputTriggerStatus1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputTriggerStatus2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputTriggerStatus3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputTriggerStatus4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputTriggerStatus5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputTriggerStatus6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInputTriggerStatus7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMaxListCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.lblEncoder0)
        Me.GroupBox1.Controls.Add(Me.btnReset0)
        Me.GroupBox1.Controls.Add(Me.chkCaptureEnabled0)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.lblEncoder1)
        Me.GroupBox1.Controls.Add(Me.btnReset1)
        Me.GroupBox1.Controls.Add(Me.chkCaptureEnabled1)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.lblEncoder2)
        Me.GroupBox1.Controls.Add(Me.btnReset2)
        Me.GroupBox1.Controls.Add(Me.chkCaptureEnabled2)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.lblEncoder3)
        Me.GroupBox1.Controls.Add(Me.btnReset3)
        Me.GroupBox1.Controls.Add(Me.chkCaptureEnabled3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(560, 122)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Encoders"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(125, 15)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Encoder 0"
        '
        'lblEncoder0
        '
        Me.lblEncoder0.Location = New System.Drawing.Point(10, 38)
        Me.lblEncoder0.Name = "lblEncoder0"
        Me.lblEncoder0.Size = New System.Drawing.Size(125, 24)
        Me.lblEncoder0.TabIndex = 2
        Me.lblEncoder0.Text = "0"
        Me.lblEncoder0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEncoder0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnReset0
        '
        Me.btnReset0.Location = New System.Drawing.Point(10, 66)
        Me.btnReset0.Name = "btnReset0"
        Me.btnReset0.Size = New System.Drawing.Size(60, 23)
        Me.btnReset0.TabIndex = 3
        Me.btnReset0.Text = "Reset"
        '
        'chkCaptureEnabled0
        '
        Me.chkCaptureEnabled0.Location = New System.Drawing.Point(10, 94)
        Me.chkCaptureEnabled0.Name = "chkCaptureEnabled0"
        Me.chkCaptureEnabled0.Size = New System.Drawing.Size(125, 20)
        Me.chkCaptureEnabled0.TabIndex = 4
        Me.chkCaptureEnabled0.Text = "Capture Enabled"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(147, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(125, 15)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Encoder 1"
        '
        'lblEncoder1
        '
        Me.lblEncoder1.Location = New System.Drawing.Point(147, 38)
        Me.lblEncoder1.Name = "lblEncoder1"
        Me.lblEncoder1.Size = New System.Drawing.Size(125, 24)
        Me.lblEncoder1.TabIndex = 6
        Me.lblEncoder1.Text = "0"
        Me.lblEncoder1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEncoder1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnReset1
        '
        Me.btnReset1.Location = New System.Drawing.Point(147, 66)
        Me.btnReset1.Name = "btnReset1"
        Me.btnReset1.Size = New System.Drawing.Size(60, 23)
        Me.btnReset1.TabIndex = 7
        Me.btnReset1.Text = "Reset"
        '
        'chkCaptureEnabled1
        '
        Me.chkCaptureEnabled1.Location = New System.Drawing.Point(147, 94)
        Me.chkCaptureEnabled1.Name = "chkCaptureEnabled1"
        Me.chkCaptureEnabled1.Size = New System.Drawing.Size(125, 20)
        Me.chkCaptureEnabled1.TabIndex = 8
        Me.chkCaptureEnabled1.Text = "Capture Enabled"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(284, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(125, 15)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Encoder 2"
        '
        'lblEncoder2
        '
        Me.lblEncoder2.Location = New System.Drawing.Point(284, 38)
        Me.lblEncoder2.Name = "lblEncoder2"
        Me.lblEncoder2.Size = New System.Drawing.Size(125, 24)
        Me.lblEncoder2.TabIndex = 10
        Me.lblEncoder2.Text = "0"
        Me.lblEncoder2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEncoder2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnReset2
        '
        Me.btnReset2.Location = New System.Drawing.Point(284, 66)
        Me.btnReset2.Name = "btnReset2"
        Me.btnReset2.Size = New System.Drawing.Size(60, 23)
        Me.btnReset2.TabIndex = 11
        Me.btnReset2.Text = "Reset"
        '
        'chkCaptureEnabled2
        '
        Me.chkCaptureEnabled2.Location = New System.Drawing.Point(284, 94)
        Me.chkCaptureEnabled2.Name = "chkCaptureEnabled2"
        Me.chkCaptureEnabled2.Size = New System.Drawing.Size(125, 20)
        Me.chkCaptureEnabled2.TabIndex = 12
        Me.chkCaptureEnabled2.Text = "Capture Enabled"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(421, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(125, 15)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Encoder 3"
        '
        'lblEncoder3
        '
        Me.lblEncoder3.Location = New System.Drawing.Point(421, 38)
        Me.lblEncoder3.Name = "lblEncoder3"
        Me.lblEncoder3.Size = New System.Drawing.Size(125, 24)
        Me.lblEncoder3.TabIndex = 14
        Me.lblEncoder3.Text = "0"
        Me.lblEncoder3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEncoder3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnReset3
        '
        Me.btnReset3.Location = New System.Drawing.Point(421, 66)
        Me.btnReset3.Name = "btnReset3"
        Me.btnReset3.Size = New System.Drawing.Size(60, 23)
        Me.btnReset3.TabIndex = 15
        Me.btnReset3.Text = "Reset"
        '
        'chkCaptureEnabled3
        '
        Me.chkCaptureEnabled3.Location = New System.Drawing.Point(421, 94)
        Me.chkCaptureEnabled3.Name = "chkCaptureEnabled3"
        Me.chkCaptureEnabled3.Size = New System.Drawing.Size(125, 20)
        Me.chkCaptureEnabled3.TabIndex = 16
        Me.chkCaptureEnabled3.Text = "Capture Enabled"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.picInputBit0)
        Me.GroupBox2.Controls.Add(Me.chkOutputBit0)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.picInputBit1)
        Me.GroupBox2.Controls.Add(Me.chkOutputBit1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.picInputBit2)
        Me.GroupBox2.Controls.Add(Me.chkOutputBit2)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.picInputBit3)
        Me.GroupBox2.Controls.Add(Me.chkOutputBit3)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.picInputBit4)
        Me.GroupBox2.Controls.Add(Me.chkOutputBit4)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.picInputBit5)
        Me.GroupBox2.Controls.Add(Me.chkOutputBit5)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.picInputBit6)
        Me.GroupBox2.Controls.Add(Me.chkOutputBit6)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.picInputBit7)
        Me.GroupBox2.Controls.Add(Me.chkOutputBit7)
        Me.GroupBox2.Location = New System.Drawing.Point(580, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(308, 122)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.Text = "Digital I/O"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(6, 42)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(60, 15)
        Me.Label23.TabIndex = 18
        Me.Label23.Text = "Inputs"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(6, 72)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(60, 15)
        Me.Label24.TabIndex = 19
        Me.Label24.Text = "Outputs"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(70, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 15)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "0"
        '
        'picInputBit0
        '
        Me.picInputBit0.Location = New System.Drawing.Point(72, 40)
        Me.picInputBit0.Name = "picInputBit0"
        Me.picInputBit0.Size = New System.Drawing.Size(16, 16)
        Me.picInputBit0.TabIndex = 21
        Me.picInputBit0.TabStop = False
        '
        'chkOutputBit0
        '
        Me.chkOutputBit0.Location = New System.Drawing.Point(72, 70)
        Me.chkOutputBit0.Name = "chkOutputBit0"
        Me.chkOutputBit0.Size = New System.Drawing.Size(20, 20)
        Me.chkOutputBit0.TabIndex = 22
        Me.chkOutputBit0.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(98, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 15)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "1"
        '
        'picInputBit1
        '
        Me.picInputBit1.Location = New System.Drawing.Point(100, 40)
        Me.picInputBit1.Name = "picInputBit1"
        Me.picInputBit1.Size = New System.Drawing.Size(16, 16)
        Me.picInputBit1.TabIndex = 24
        Me.picInputBit1.TabStop = False
        '
        'chkOutputBit1
        '
        Me.chkOutputBit1.Location = New System.Drawing.Point(100, 70)
        Me.chkOutputBit1.Name = "chkOutputBit1"
        Me.chkOutputBit1.Size = New System.Drawing.Size(20, 20)
        Me.chkOutputBit1.TabIndex = 25
        Me.chkOutputBit1.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(126, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 15)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "2"
        '
        'picInputBit2
        '
        Me.picInputBit2.Location = New System.Drawing.Point(128, 40)
        Me.picInputBit2.Name = "picInputBit2"
        Me.picInputBit2.Size = New System.Drawing.Size(16, 16)
        Me.picInputBit2.TabIndex = 27
        Me.picInputBit2.TabStop = False
        '
        'chkOutputBit2
        '
        Me.chkOutputBit2.Location = New System.Drawing.Point(128, 70)
        Me.chkOutputBit2.Name = "chkOutputBit2"
        Me.chkOutputBit2.Size = New System.Drawing.Size(20, 20)
        Me.chkOutputBit2.TabIndex = 28
        Me.chkOutputBit2.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(154, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 15)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "3"
        '
        'picInputBit3
        '
        Me.picInputBit3.Location = New System.Drawing.Point(156, 40)
        Me.picInputBit3.Name = "picInputBit3"
        Me.picInputBit3.Size = New System.Drawing.Size(16, 16)
        Me.picInputBit3.TabIndex = 30
        Me.picInputBit3.TabStop = False
        '
        'chkOutputBit3
        '
        Me.chkOutputBit3.Location = New System.Drawing.Point(156, 70)
        Me.chkOutputBit3.Name = "chkOutputBit3"
        Me.chkOutputBit3.Size = New System.Drawing.Size(20, 20)
        Me.chkOutputBit3.TabIndex = 31
        Me.chkOutputBit3.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(182, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 15)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "4"
        '
        'picInputBit4
        '
        Me.picInputBit4.Location = New System.Drawing.Point(184, 40)
        Me.picInputBit4.Name = "picInputBit4"
        Me.picInputBit4.Size = New System.Drawing.Size(16, 16)
        Me.picInputBit4.TabIndex = 33
        Me.picInputBit4.TabStop = False
        '
        'chkOutputBit4
        '
        Me.chkOutputBit4.Location = New System.Drawing.Point(184, 70)
        Me.chkOutputBit4.Name = "chkOutputBit4"
        Me.chkOutputBit4.Size = New System.Drawing.Size(20, 20)
        Me.chkOutputBit4.TabIndex = 34
        Me.chkOutputBit4.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(210, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 15)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "5"
        '
        'picInputBit5
        '
        Me.picInputBit5.Location = New System.Drawing.Point(212, 40)
        Me.picInputBit5.Name = "picInputBit5"
        Me.picInputBit5.Size = New System.Drawing.Size(16, 16)
        Me.picInputBit5.TabIndex = 36
        Me.picInputBit5.TabStop = False
        '
        'chkOutputBit5
        '
        Me.chkOutputBit5.Location = New System.Drawing.Point(212, 70)
        Me.chkOutputBit5.Name = "chkOutputBit5"
        Me.chkOutputBit5.Size = New System.Drawing.Size(20, 20)
        Me.chkOutputBit5.TabIndex = 37
        Me.chkOutputBit5.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(238, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 15)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "6"
        '
        'picInputBit6
        '
        Me.picInputBit6.Location = New System.Drawing.Point(240, 40)
        Me.picInputBit6.Name = "picInputBit6"
        Me.picInputBit6.Size = New System.Drawing.Size(16, 16)
        Me.picInputBit6.TabIndex = 39
        Me.picInputBit6.TabStop = False
        '
        'chkOutputBit6
        '
        Me.chkOutputBit6.Location = New System.Drawing.Point(240, 70)
        Me.chkOutputBit6.Name = "chkOutputBit6"
        Me.chkOutputBit6.Size = New System.Drawing.Size(20, 20)
        Me.chkOutputBit6.TabIndex = 40
        Me.chkOutputBit6.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(266, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 15)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "7"
        '
        'picInputBit7
        '
        Me.picInputBit7.Location = New System.Drawing.Point(268, 40)
        Me.picInputBit7.Name = "picInputBit7"
        Me.picInputBit7.Size = New System.Drawing.Size(16, 16)
        Me.picInputBit7.TabIndex = 42
        Me.picInputBit7.TabStop = False
        '
        'chkOutputBit7
        '
        Me.chkOutputBit7.Location = New System.Drawing.Point(268, 70)
        Me.chkOutputBit7.Name = "chkOutputBit7"
        Me.chkOutputBit7.Size = New System.Drawing.Size(20, 20)
        Me.chkOutputBit7.TabIndex = 43
        Me.chkOutputBit7.Text = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label37)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.Label38)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.chkTriggerOnInputBit0)
        Me.GroupBox3.Controls.Add(Me.Panel8)
        Me.GroupBox3.Controls.Add(Me.picInputTriggerStatus0)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.chkTriggerOnInputBit1)
        Me.GroupBox3.Controls.Add(Me.Panel7)
        Me.GroupBox3.Controls.Add(Me.picInputTriggerStatus1)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.chkTriggerOnInputBit2)
        Me.GroupBox3.Controls.Add(Me.Panel6)
        Me.GroupBox3.Controls.Add(Me.picInputTriggerStatus2)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.chkTriggerOnInputBit3)
        Me.GroupBox3.Controls.Add(Me.Panel5)
        Me.GroupBox3.Controls.Add(Me.picInputTriggerStatus3)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.chkTriggerOnInputBit4)
        Me.GroupBox3.Controls.Add(Me.Panel4)
        Me.GroupBox3.Controls.Add(Me.picInputTriggerStatus4)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.chkTriggerOnInputBit5)
        Me.GroupBox3.Controls.Add(Me.Panel3)
        Me.GroupBox3.Controls.Add(Me.picInputTriggerStatus5)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.chkTriggerOnInputBit6)
        Me.GroupBox3.Controls.Add(Me.Panel2)
        Me.GroupBox3.Controls.Add(Me.picInputTriggerStatus6)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.chkTriggerOnInputBit7)
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Controls.Add(Me.picInputTriggerStatus7)
        Me.GroupBox3.Controls.Add(Me.btnClearDigitalInputTriggerStatus)
        Me.GroupBox3.Location = New System.Drawing.Point(580, 140)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(308, 162)
        Me.GroupBox3.TabIndex = 44
        Me.GroupBox3.Text = "Input Triggers"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(6, 40)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(60, 15)
        Me.Label37.TabIndex = 45
        Me.Label37.Text = "Enable"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(6, 62)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 15)
        Me.Label21.TabIndex = 46
        Me.Label21.Text = "Rising"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(6, 84)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(60, 15)
        Me.Label26.TabIndex = 47
        Me.Label26.Text = "Falling"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(6, 110)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(60, 15)
        Me.Label38.TabIndex = 48
        Me.Label38.Text = "Status"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(70, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 15)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "0"
        '
        'chkTriggerOnInputBit0
        '
        Me.chkTriggerOnInputBit0.Location = New System.Drawing.Point(72, 38)
        Me.chkTriggerOnInputBit0.Name = "chkTriggerOnInputBit0"
        Me.chkTriggerOnInputBit0.Size = New System.Drawing.Size(20, 20)
        Me.chkTriggerOnInputBit0.TabIndex = 50
        Me.chkTriggerOnInputBit0.Text = ""
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.optRisingEdge0)
        Me.Panel8.Controls.Add(Me.optFallingEdge0)
        Me.Panel8.Location = New System.Drawing.Point(70, 60)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(24, 44)
        Me.Panel8.TabIndex = 51
        '
        'optRisingEdge0
        '
        Me.optRisingEdge0.Location = New System.Drawing.Point(2, 0)
        Me.optRisingEdge0.Name = "optRisingEdge0"
        Me.optRisingEdge0.Size = New System.Drawing.Size(20, 20)
        Me.optRisingEdge0.TabIndex = 52
        Me.optRisingEdge0.Text = ""
        '
        'optFallingEdge0
        '
        Me.optFallingEdge0.Location = New System.Drawing.Point(2, 22)
        Me.optFallingEdge0.Name = "optFallingEdge0"
        Me.optFallingEdge0.Size = New System.Drawing.Size(20, 20)
        Me.optFallingEdge0.TabIndex = 53
        Me.optFallingEdge0.Text = ""
        Me.optFallingEdge0.Checked = True
        '
        'picInputTriggerStatus0
        '
        Me.picInputTriggerStatus0.Location = New System.Drawing.Point(72, 110)
        Me.picInputTriggerStatus0.Name = "picInputTriggerStatus0"
        Me.picInputTriggerStatus0.Size = New System.Drawing.Size(16, 16)
        Me.picInputTriggerStatus0.TabIndex = 54
        Me.picInputTriggerStatus0.TabStop = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(98, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 15)
        Me.Label14.TabIndex = 55
        Me.Label14.Text = "1"
        '
        'chkTriggerOnInputBit1
        '
        Me.chkTriggerOnInputBit1.Location = New System.Drawing.Point(100, 38)
        Me.chkTriggerOnInputBit1.Name = "chkTriggerOnInputBit1"
        Me.chkTriggerOnInputBit1.Size = New System.Drawing.Size(20, 20)
        Me.chkTriggerOnInputBit1.TabIndex = 56
        Me.chkTriggerOnInputBit1.Text = ""
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.optRisingEdge1)
        Me.Panel7.Controls.Add(Me.optFallingEdge1)
        Me.Panel7.Location = New System.Drawing.Point(98, 60)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(24, 44)
        Me.Panel7.TabIndex = 57
        '
        'optRisingEdge1
        '
        Me.optRisingEdge1.Location = New System.Drawing.Point(2, 0)
        Me.optRisingEdge1.Name = "optRisingEdge1"
        Me.optRisingEdge1.Size = New System.Drawing.Size(20, 20)
        Me.optRisingEdge1.TabIndex = 58
        Me.optRisingEdge1.Text = ""
        '
        'optFallingEdge1
        '
        Me.optFallingEdge1.Location = New System.Drawing.Point(2, 22)
        Me.optFallingEdge1.Name = "optFallingEdge1"
        Me.optFallingEdge1.Size = New System.Drawing.Size(20, 20)
        Me.optFallingEdge1.TabIndex = 59
        Me.optFallingEdge1.Text = ""
        Me.optFallingEdge1.Checked = True
        '
        'picInputTriggerStatus1
        '
        Me.picInputTriggerStatus1.Location = New System.Drawing.Point(100, 110)
        Me.picInputTriggerStatus1.Name = "picInputTriggerStatus1"
        Me.picInputTriggerStatus1.Size = New System.Drawing.Size(16, 16)
        Me.picInputTriggerStatus1.TabIndex = 60
        Me.picInputTriggerStatus1.TabStop = False
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(126, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(24, 15)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "2"
        '
        'chkTriggerOnInputBit2
        '
        Me.chkTriggerOnInputBit2.Location = New System.Drawing.Point(128, 38)
        Me.chkTriggerOnInputBit2.Name = "chkTriggerOnInputBit2"
        Me.chkTriggerOnInputBit2.Size = New System.Drawing.Size(20, 20)
        Me.chkTriggerOnInputBit2.TabIndex = 62
        Me.chkTriggerOnInputBit2.Text = ""
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.optRisingEdge2)
        Me.Panel6.Controls.Add(Me.optFallingEdge2)
        Me.Panel6.Location = New System.Drawing.Point(126, 60)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(24, 44)
        Me.Panel6.TabIndex = 63
        '
        'optRisingEdge2
        '
        Me.optRisingEdge2.Location = New System.Drawing.Point(2, 0)
        Me.optRisingEdge2.Name = "optRisingEdge2"
        Me.optRisingEdge2.Size = New System.Drawing.Size(20, 20)
        Me.optRisingEdge2.TabIndex = 64
        Me.optRisingEdge2.Text = ""
        '
        'optFallingEdge2
        '
        Me.optFallingEdge2.Location = New System.Drawing.Point(2, 22)
        Me.optFallingEdge2.Name = "optFallingEdge2"
        Me.optFallingEdge2.Size = New System.Drawing.Size(20, 20)
        Me.optFallingEdge2.TabIndex = 65
        Me.optFallingEdge2.Text = ""
        Me.optFallingEdge2.Checked = True
        '
        'picInputTriggerStatus2
        '
        Me.picInputTriggerStatus2.Location = New System.Drawing.Point(128, 110)
        Me.picInputTriggerStatus2.Name = "picInputTriggerStatus2"
        Me.picInputTriggerStatus2.Size = New System.Drawing.Size(16, 16)
        Me.picInputTriggerStatus2.TabIndex = 66
        Me.picInputTriggerStatus2.TabStop = False
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(154, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(24, 15)
        Me.Label16.TabIndex = 67
        Me.Label16.Text = "3"
        '
        'chkTriggerOnInputBit3
        '
        Me.chkTriggerOnInputBit3.Location = New System.Drawing.Point(156, 38)
        Me.chkTriggerOnInputBit3.Name = "chkTriggerOnInputBit3"
        Me.chkTriggerOnInputBit3.Size = New System.Drawing.Size(20, 20)
        Me.chkTriggerOnInputBit3.TabIndex = 68
        Me.chkTriggerOnInputBit3.Text = ""
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.optRisingEdge3)
        Me.Panel5.Controls.Add(Me.optFallingEdge3)
        Me.Panel5.Location = New System.Drawing.Point(154, 60)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(24, 44)
        Me.Panel5.TabIndex = 69
        '
        'optRisingEdge3
        '
        Me.optRisingEdge3.Location = New System.Drawing.Point(2, 0)
        Me.optRisingEdge3.Name = "optRisingEdge3"
        Me.optRisingEdge3.Size = New System.Drawing.Size(20, 20)
        Me.optRisingEdge3.TabIndex = 70
        Me.optRisingEdge3.Text = ""
        '
        'optFallingEdge3
        '
        Me.optFallingEdge3.Location = New System.Drawing.Point(2, 22)
        Me.optFallingEdge3.Name = "optFallingEdge3"
        Me.optFallingEdge3.Size = New System.Drawing.Size(20, 20)
        Me.optFallingEdge3.TabIndex = 71
        Me.optFallingEdge3.Text = ""
        Me.optFallingEdge3.Checked = True
        '
        'picInputTriggerStatus3
        '
        Me.picInputTriggerStatus3.Location = New System.Drawing.Point(156, 110)
        Me.picInputTriggerStatus3.Name = "picInputTriggerStatus3"
        Me.picInputTriggerStatus3.Size = New System.Drawing.Size(16, 16)
        Me.picInputTriggerStatus3.TabIndex = 72
        Me.picInputTriggerStatus3.TabStop = False
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(182, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(24, 15)
        Me.Label17.TabIndex = 73
        Me.Label17.Text = "4"
        '
        'chkTriggerOnInputBit4
        '
        Me.chkTriggerOnInputBit4.Location = New System.Drawing.Point(184, 38)
        Me.chkTriggerOnInputBit4.Name = "chkTriggerOnInputBit4"
        Me.chkTriggerOnInputBit4.Size = New System.Drawing.Size(20, 20)
        Me.chkTriggerOnInputBit4.TabIndex = 74
        Me.chkTriggerOnInputBit4.Text = ""
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.optRisingEdge4)
        Me.Panel4.Controls.Add(Me.optFallingEdge4)
        Me.Panel4.Location = New System.Drawing.Point(182, 60)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(24, 44)
        Me.Panel4.TabIndex = 75
        '
        'optRisingEdge4
        '
        Me.optRisingEdge4.Location = New System.Drawing.Point(2, 0)
        Me.optRisingEdge4.Name = "optRisingEdge4"
        Me.optRisingEdge4.Size = New System.Drawing.Size(20, 20)
        Me.optRisingEdge4.TabIndex = 76
        Me.optRisingEdge4.Text = ""
        '
        'optFallingEdge4
        '
        Me.optFallingEdge4.Location = New System.Drawing.Point(2, 22)
        Me.optFallingEdge4.Name = "optFallingEdge4"
        Me.optFallingEdge4.Size = New System.Drawing.Size(20, 20)
        Me.optFallingEdge4.TabIndex = 77
        Me.optFallingEdge4.Text = ""
        Me.optFallingEdge4.Checked = True
        '
        'picInputTriggerStatus4
        '
        Me.picInputTriggerStatus4.Location = New System.Drawing.Point(184, 110)
        Me.picInputTriggerStatus4.Name = "picInputTriggerStatus4"
        Me.picInputTriggerStatus4.Size = New System.Drawing.Size(16, 16)
        Me.picInputTriggerStatus4.TabIndex = 78
        Me.picInputTriggerStatus4.TabStop = False
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(210, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(24, 15)
        Me.Label18.TabIndex = 79
        Me.Label18.Text = "5"
        '
        'chkTriggerOnInputBit5
        '
        Me.chkTriggerOnInputBit5.Location = New System.Drawing.Point(212, 38)
        Me.chkTriggerOnInputBit5.Name = "chkTriggerOnInputBit5"
        Me.chkTriggerOnInputBit5.Size = New System.Drawing.Size(20, 20)
        Me.chkTriggerOnInputBit5.TabIndex = 80
        Me.chkTriggerOnInputBit5.Text = ""
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.optRisingEdge5)
        Me.Panel3.Controls.Add(Me.optFallingEdge5)
        Me.Panel3.Location = New System.Drawing.Point(210, 60)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(24, 44)
        Me.Panel3.TabIndex = 81
        '
        'optRisingEdge5
        '
        Me.optRisingEdge5.Location = New System.Drawing.Point(2, 0)
        Me.optRisingEdge5.Name = "optRisingEdge5"
        Me.optRisingEdge5.Size = New System.Drawing.Size(20, 20)
        Me.optRisingEdge5.TabIndex = 82
        Me.optRisingEdge5.Text = ""
        '
        'optFallingEdge5
        '
        Me.optFallingEdge5.Location = New System.Drawing.Point(2, 22)
        Me.optFallingEdge5.Name = "optFallingEdge5"
        Me.optFallingEdge5.Size = New System.Drawing.Size(20, 20)
        Me.optFallingEdge5.TabIndex = 83
        Me.optFallingEdge5.Text = ""
        Me.optFallingEdge5.Checked = True
        '
        'picInputTriggerStatus5
        '
        Me.picInputTriggerStatus5.Location = New System.Drawing.Point(212, 110)
        Me.picInputTriggerStatus5.Name = "picInputTriggerStatus5"
        Me.picInputTriggerStatus5.Size = New System.Drawing.Size(16, 16)
        Me.picInputTriggerStatus5.TabIndex = 84
        Me.picInputTriggerStatus5.TabStop = False
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(238, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(24, 15)
        Me.Label19.TabIndex = 85
        Me.Label19.Text = "6"
        '
        'chkTriggerOnInputBit6
        '
        Me.chkTriggerOnInputBit6.Location = New System.Drawing.Point(240, 38)
        Me.chkTriggerOnInputBit6.Name = "chkTriggerOnInputBit6"
        Me.chkTriggerOnInputBit6.Size = New System.Drawing.Size(20, 20)
        Me.chkTriggerOnInputBit6.TabIndex = 86
        Me.chkTriggerOnInputBit6.Text = ""
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.optRisingEdge6)
        Me.Panel2.Controls.Add(Me.optFallingEdge6)
        Me.Panel2.Location = New System.Drawing.Point(238, 60)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(24, 44)
        Me.Panel2.TabIndex = 87
        '
        'optRisingEdge6
        '
        Me.optRisingEdge6.Location = New System.Drawing.Point(2, 0)
        Me.optRisingEdge6.Name = "optRisingEdge6"
        Me.optRisingEdge6.Size = New System.Drawing.Size(20, 20)
        Me.optRisingEdge6.TabIndex = 88
        Me.optRisingEdge6.Text = ""
        '
        'optFallingEdge6
        '
        Me.optFallingEdge6.Location = New System.Drawing.Point(2, 22)
        Me.optFallingEdge6.Name = "optFallingEdge6"
        Me.optFallingEdge6.Size = New System.Drawing.Size(20, 20)
        Me.optFallingEdge6.TabIndex = 89
        Me.optFallingEdge6.Text = ""
        Me.optFallingEdge6.Checked = True
        '
        'picInputTriggerStatus6
        '
        Me.picInputTriggerStatus6.Location = New System.Drawing.Point(240, 110)
        Me.picInputTriggerStatus6.Name = "picInputTriggerStatus6"
        Me.picInputTriggerStatus6.Size = New System.Drawing.Size(16, 16)
        Me.picInputTriggerStatus6.TabIndex = 90
        Me.picInputTriggerStatus6.TabStop = False
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(266, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(24, 15)
        Me.Label20.TabIndex = 91
        Me.Label20.Text = "7"
        '
        'chkTriggerOnInputBit7
        '
        Me.chkTriggerOnInputBit7.Location = New System.Drawing.Point(268, 38)
        Me.chkTriggerOnInputBit7.Name = "chkTriggerOnInputBit7"
        Me.chkTriggerOnInputBit7.Size = New System.Drawing.Size(20, 20)
        Me.chkTriggerOnInputBit7.TabIndex = 92
        Me.chkTriggerOnInputBit7.Text = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optRisingEdge7)
        Me.Panel1.Controls.Add(Me.optFallingEdge7)
        Me.Panel1.Location = New System.Drawing.Point(266, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(24, 44)
        Me.Panel1.TabIndex = 93
        '
        'optRisingEdge7
        '
        Me.optRisingEdge7.Location = New System.Drawing.Point(2, 0)
        Me.optRisingEdge7.Name = "optRisingEdge7"
        Me.optRisingEdge7.Size = New System.Drawing.Size(20, 20)
        Me.optRisingEdge7.TabIndex = 94
        Me.optRisingEdge7.Text = ""
        '
        'optFallingEdge7
        '
        Me.optFallingEdge7.Location = New System.Drawing.Point(2, 22)
        Me.optFallingEdge7.Name = "optFallingEdge7"
        Me.optFallingEdge7.Size = New System.Drawing.Size(20, 20)
        Me.optFallingEdge7.TabIndex = 95
        Me.optFallingEdge7.Text = ""
        Me.optFallingEdge7.Checked = True
        '
        'picInputTriggerStatus7
        '
        Me.picInputTriggerStatus7.Location = New System.Drawing.Point(268, 110)
        Me.picInputTriggerStatus7.Name = "picInputTriggerStatus7"
        Me.picInputTriggerStatus7.Size = New System.Drawing.Size(16, 16)
        Me.picInputTriggerStatus7.TabIndex = 96
        Me.picInputTriggerStatus7.TabStop = False
        '
        'btnClearDigitalInputTriggerStatus
        '
        Me.btnClearDigitalInputTriggerStatus.Location = New System.Drawing.Point(196, 132)
        Me.btnClearDigitalInputTriggerStatus.Name = "btnClearDigitalInputTriggerStatus"
        Me.btnClearDigitalInputTriggerStatus.Size = New System.Drawing.Size(100, 23)
        Me.btnClearDigitalInputTriggerStatus.TabIndex = 97
        Me.btnClearDigitalInputTriggerStatus.Text = "Clear Status"
        '
        'chkEnableFIFOBuffer
        '
        Me.chkEnableFIFOBuffer.Location = New System.Drawing.Point(12, 145)
        Me.chkEnableFIFOBuffer.Name = "chkEnableFIFOBuffer"
        Me.chkEnableFIFOBuffer.Size = New System.Drawing.Size(130, 20)
        Me.chkEnableFIFOBuffer.TabIndex = 98
        Me.chkEnableFIFOBuffer.Text = "Enable FIFO Buffer"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(150, 148)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(75, 15)
        Me.Label22.TabIndex = 99
        Me.Label22.Text = "Buffer Count"
        '
        'lblFIFOBufferCount
        '
        Me.lblFIFOBufferCount.Location = New System.Drawing.Point(230, 145)
        Me.lblFIFOBufferCount.Name = "lblFIFOBufferCount"
        Me.lblFIFOBufferCount.Size = New System.Drawing.Size(80, 20)
        Me.lblFIFOBufferCount.TabIndex = 100
        Me.lblFIFOBufferCount.Text = "0"
        Me.lblFIFOBufferCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'btnClearFIFOBuffer
        '
        Me.btnClearFIFOBuffer.Location = New System.Drawing.Point(320, 143)
        Me.btnClearFIFOBuffer.Name = "btnClearFIFOBuffer"
        Me.btnClearFIFOBuffer.Size = New System.Drawing.Size(100, 23)
        Me.btnClearFIFOBuffer.TabIndex = 101
        Me.btnClearFIFOBuffer.Text = "Clear FIFO"
        '
        'btnReadFIFOBuffer
        '
        Me.btnReadFIFOBuffer.Location = New System.Drawing.Point(12, 175)
        Me.btnReadFIFOBuffer.Name = "btnReadFIFOBuffer"
        Me.btnReadFIFOBuffer.Size = New System.Drawing.Size(100, 23)
        Me.btnReadFIFOBuffer.TabIndex = 102
        Me.btnReadFIFOBuffer.Text = "Read FIFO"
        '
        'chkAutoReadFIFO
        '
        Me.chkAutoReadFIFO.Location = New System.Drawing.Point(120, 177)
        Me.chkAutoReadFIFO.Name = "chkAutoReadFIFO"
        Me.chkAutoReadFIFO.Size = New System.Drawing.Size(90, 20)
        Me.chkAutoReadFIFO.TabIndex = 103
        Me.chkAutoReadFIFO.Text = "Auto Read"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(215, 180)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(80, 15)
        Me.Label31.TabIndex = 104
        Me.Label31.Text = "Records Read"
        '
        'lblRecordsRead
        '
        Me.lblRecordsRead.Location = New System.Drawing.Point(300, 177)
        Me.lblRecordsRead.Name = "lblRecordsRead"
        Me.lblRecordsRead.Size = New System.Drawing.Size(80, 20)
        Me.lblRecordsRead.TabIndex = 105
        Me.lblRecordsRead.Text = "0"
        Me.lblRecordsRead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'btnResetRecordsReadCounter
        '
        Me.btnResetRecordsReadCounter.Location = New System.Drawing.Point(390, 175)
        Me.btnResetRecordsReadCounter.Name = "btnResetRecordsReadCounter"
        Me.btnResetRecordsReadCounter.Size = New System.Drawing.Size(70, 23)
        Me.btnResetRecordsReadCounter.TabIndex = 106
        Me.btnResetRecordsReadCounter.Text = "Reset"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(12, 210)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(90, 15)
        Me.Label28.TabIndex = 107
        Me.Label28.Text = "Max List Count"
        '
        'nudMaxListCount
        '
        Me.nudMaxListCount.Location = New System.Drawing.Point(105, 207)
        Me.nudMaxListCount.Name = "nudMaxListCount"
        Me.nudMaxListCount.Size = New System.Drawing.Size(80, 20)
        Me.nudMaxListCount.TabIndex = 108
        Me.nudMaxListCount.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudMaxListCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMaxListCount.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'btnClearList
        '
        Me.btnClearList.Location = New System.Drawing.Point(195, 205)
        Me.btnClearList.Name = "btnClearList"
        Me.btnClearList.Size = New System.Drawing.Size(80, 23)
        Me.btnClearList.TabIndex = 109
        Me.btnClearList.Text = "Clear List"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(12, 240)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(30, 15)
        Me.Label29.TabIndex = 110
        Me.Label29.Text = "File"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(45, 237)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(380, 20)
        Me.txtFileName.TabIndex = 111
        '
        'btnOpenSaveAsDialog
        '
        Me.btnOpenSaveAsDialog.Location = New System.Drawing.Point(430, 235)
        Me.btnOpenSaveAsDialog.Name = "btnOpenSaveAsDialog"
        Me.btnOpenSaveAsDialog.Size = New System.Drawing.Size(30, 23)
        Me.btnOpenSaveAsDialog.TabIndex = 112
        Me.btnOpenSaveAsDialog.Text = "..."
        '
        'optOverwrite
        '
        Me.optOverwrite.Location = New System.Drawing.Point(12, 262)
        Me.optOverwrite.Name = "optOverwrite"
        Me.optOverwrite.Size = New System.Drawing.Size(85, 20)
        Me.optOverwrite.TabIndex = 113
        Me.optOverwrite.Text = "Overwrite"
        Me.optOverwrite.Checked = True
        '
        'optAppendToFile
        '
        Me.optAppendToFile.Location = New System.Drawing.Point(100, 262)
        Me.optAppendToFile.Name = "optAppendToFile"
        Me.optAppendToFile.Size = New System.Drawing.Size(85, 20)
        Me.optAppendToFile.TabIndex = 114
        Me.optAppendToFile.Text = "Append"
        '
        'btnSaveToFile
        '
        Me.btnSaveToFile.Location = New System.Drawing.Point(190, 260)
        Me.btnSaveToFile.Name = "btnSaveToFile"
        Me.btnSaveToFile.Size = New System.Drawing.Size(90, 23)
        Me.btnSaveToFile.TabIndex = 115
        Me.btnSaveToFile.Text = "Save to File"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(12, 292)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(100, 15)
        Me.Label27.TabIndex = 116
        Me.Label27.Text = "Records"
        '
        'lvRecords
        '
        Me.lvRecords.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Record, Me.Encoder0, Me.Encoder1, Me.Encoder2, Me.Encoder3, Me.Input, Me.Timestamp, Me.TimeDifference, Me.Status0, Me.Status1, Me.Status2, Me.Status3, Me.ADC0, Me.ADC1, Me.ADC2, Me.ADC3, Me.EStop})
        Me.lvRecords.Location = New System.Drawing.Point(12, 310)
        Me.lvRecords.Name = "lvRecords"
        Me.lvRecords.Size = New System.Drawing.Size(876, 280)
        Me.lvRecords.TabIndex = 117
        Me.lvRecords.FullRowSelect = True
        Me.lvRecords.GridLines = True
        Me.lvRecords.UseCompatibleStateImageBehavior = False
        Me.lvRecords.View = System.Windows.Forms.View.Details
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(12, 600)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(45, 15)
        Me.Label25.TabIndex = 118
        Me.Label25.Text = "Status"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(60, 597)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(400, 20)
        Me.lblStatus.TabIndex = 119
        Me.lblStatus.Text = "Ready"
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'Record
        '
        Me.Record.Text = "Record"
        Me.Record.Width = 70
        '
        'Encoder0
        '
        Me.Encoder0.Text = "Encoder 0"
        Me.Encoder0.Width = 70
        '
        'Encoder1
        '
        Me.Encoder1.Text = "Encoder 1"
        Me.Encoder1.Width = 70
        '
        'Encoder2
        '
        Me.Encoder2.Text = "Encoder 2"
        Me.Encoder2.Width = 70
        '
        'Encoder3
        '
        Me.Encoder3.Text = "Encoder 3"
        Me.Encoder3.Width = 70
        '
        'Input
        '
        Me.Input.Text = "Input"
        Me.Input.Width = 70
        '
        'Timestamp
        '
        Me.Timestamp.Text = "Time Stamp"
        Me.Timestamp.Width = 90
        '
        'TimeDifference
        '
        Me.TimeDifference.Text = "Time Diff (s)"
        Me.TimeDifference.Width = 90
        '
        'Status0
        '
        Me.Status0.Text = "Status 0"
        Me.Status0.Width = 70
        '
        'Status1
        '
        Me.Status1.Text = "Status 1"
        Me.Status1.Width = 70
        '
        'Status2
        '
        Me.Status2.Text = "Status 2"
        Me.Status2.Width = 70
        '
        'Status3
        '
        Me.Status3.Text = "Status 3"
        Me.Status3.Width = 70
        '
        'ADC0
        '
        Me.ADC0.Text = "ADC 0"
        Me.ADC0.Width = 70
        '
        'ADC1
        '
        Me.ADC1.Text = "ADC 1"
        Me.ADC1.Width = 70
        '
        'ADC2
        '
        Me.ADC2.Text = "ADC 2"
        Me.ADC2.Width = 70
        '
        'ADC3
        '
        Me.ADC3.Text = "ADC 3"
        Me.ADC3.Width = 70
        '
        'EStop
        '
        Me.EStop.Text = "E-Stop"
        Me.EStop.Width = 70
        '
        'Timer1
        '
        Me.Timer1.Interval = 100
        '
        'imageList1
        '
        Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList1.Images.Add(GREY_IMAGE, System.Drawing.Image.FromStream(GetType(Form1).Assembly.GetManifestResourceStream(GREY_IMAGE)))
        Me.imageList1.Images.Add(GREEN_IMAGE, System.Drawing.Image.FromStream(GetType(Form1).Assembly.GetManifestResourceStream(GREEN_IMAGE)))
        Me.ToolTip1.SetToolTip(Me.btnOpenSaveAsDialog, "Choose the file to save the list to")
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 630)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.chkEnableFIFOBuffer)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.lblFIFOBufferCount)
        Me.Controls.Add(Me.btnClearFIFOBuffer)
        Me.Controls.Add(Me.btnReadFIFOBuffer)
        Me.Controls.Add(Me.chkAutoReadFIFO)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.lblRecordsRead)
        Me.Controls.Add(Me.btnResetRecordsReadCounter)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.nudMaxListCount)
        Me.Controls.Add(Me.btnClearList)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.btnOpenSaveAsDialog)
        Me.Controls.Add(Me.optOverwrite)
        Me.Controls.Add(Me.optAppendToFile)
        Me.Controls.Add(Me.btnSaveToFile)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.lvRecords)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.lblStatus)
        Me.Name = "Form1"
        Me.Text = "USB4 IO Demo"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picInputBit0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputBit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputBit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputBit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputBit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputBit5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputBit6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputBit7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputTriggerStatus0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputTriggerStatus1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputTriggerStatus2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputTriggerStatus3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputTriggerStatus4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputTriggerStatus5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputTriggerStatus6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInputTriggerStatus7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaxListCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents optFallingEdge7 As System.Windows.Forms.RadioButton
    Friend WithEvents btnClearDigitalInputTriggerStatus As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents optRisingEdge0 As System.Windows.Forms.RadioButton
    Friend WithEvents optFallingEdge0 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents optRisingEdge1 As System.Windows.Forms.RadioButton
    Friend WithEvents optFallingEdge1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents optRisingEdge2 As System.Windows.Forms.RadioButton
    Friend WithEvents optFallingEdge2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents optRisingEdge3 As System.Windows.Forms.RadioButton
    Friend WithEvents optFallingEdge3 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents optRisingEdge4 As System.Windows.Forms.RadioButton
    Friend WithEvents optFallingEdge4 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents optRisingEdge5 As System.Windows.Forms.RadioButton
    Friend WithEvents optFallingEdge5 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents optRisingEdge6 As System.Windows.Forms.RadioButton
    Friend WithEvents optFallingEdge6 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents chkEnableFIFOBuffer As System.Windows.Forms.CheckBox
    Friend WithEvents lvRecords As USB4IODemo.ListViewNF
    Friend WithEvents Record As System.Windows.Forms.ColumnHeader
    Friend WithEvents Encoder0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Encoder1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Encoder2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Encoder3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Input As System.Windows.Forms.ColumnHeader
    Friend WithEvents Timestamp As System.Windows.Forms.ColumnHeader
    Friend WithEvents TimeDifference As System.Windows.Forms.ColumnHeader
    Friend WithEvents Status0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Status1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Status2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Status3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ADC0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ADC1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ADC2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ADC3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents EStop As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblFIFOBufferCount As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnReadFIFOBuffer As System.Windows.Forms.Button
    Friend WithEvents btnClearFIFOBuffer As System.Windows.Forms.Button
    Friend WithEvents btnClearList As System.Windows.Forms.Button
    Friend WithEvents chkCaptureEnabled0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCaptureEnabled1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCaptureEnabled2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCaptureEnabled3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents chkAutoReadFIFO As System.Windows.Forms.CheckBox

End Class
