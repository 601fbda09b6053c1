' Declares the fields of a Windows Forms window for a USB4 device. The designer-created controls
' cover eight output bits, eight input-trigger bits, four encoder readouts with reset buttons, a
' record counter and options for saving to a file. Parallel arrays and cached byte values let
' other parts of the partial class handle per-bit controls by index, not by name. WithEvents on
' the device wrapper and the controls lets Handles clauses elsewhere in the class attach to their
' events.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grey and green image names are kept as constants so every place that swaps a picture
    ''' uses the same two names.
    ''' </summary>
    Private Const GREY_IMAGE As String = "greybutton.png"
    Private Const GREEN_IMAGE As String = "greenbutton.png"
    ''' <summary>
    ''' This is an Integer, not a Boolean, so its default is 0 until code sets it.
    ''' </summary>
    Private mUpdating As Integer 'used as a flag

    ''' <summary>
    ''' Because of WithEvents, handlers declared with Handles mUSB4 are attached to whatever object
    ''' is assigned here. Assigning a new instance moves them to it, and the field is Nothing until
    ''' that first assignment.
    ''' </summary>
    Friend WithEvents mUSB4 As USB4Wrapper.USB4

    'used for digital IO
    Private mPrevCounts() As UInteger
    ''' <summary>
    ''' These arrays have no size, so they stay Nothing until allocated; indexing one earlier throws
    ''' a NullReferenceException.
    ''' </summary>
    Private mCountLabels() As Label
    Private mInputImage() As PictureBox
    Private mOutputCheckBox() As CheckBox
    ''' <summary>
    ''' A Byte holds eight bits, one for each of the eight input lines, which matches the eight
    ''' controls in each bit group.
    ''' </summary>
    Private mPreviousInput As Byte
    Private mPreviousOutput As Byte
    Private mInputTriggerStatus() As PictureBox
    Private mInputTriggerCheckBox() As CheckBox
    Private mCaptureEnabledCheckBox() As CheckBox
    Private mRisingEdgeOption() As RadioButton

    ''' <summary>
    ''' UInteger cannot go below zero. Under Visual Basic's default checked arithmetic, subtracting
    ''' past zero raises an OverflowException rather than wrapping.
    ''' </summary>
    Private mRecordCount As UInteger
    Private mPreviousTime As Double
    Private mMaxListCount As UInteger

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkOutputBit0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputBit1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputBit2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputBit3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputBit4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputBit5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputBit6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputBit7 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update these controls
    ''' without calling Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblEncoder3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblEncoder2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblEncoder1 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblEncoder0 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    ''' <summary>
    ''' The order of these declarations does not affect layout or events; Bit7 sitting between Bit2
    ''' and Bit3 changes nothing.
    ''' </summary>
    Friend WithEvents chkTriggerOnInputBit0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkTriggerOnInputBit1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkTriggerOnInputBit2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkTriggerOnInputBit7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkTriggerOnInputBit3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkTriggerOnInputBit6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkTriggerOnInputBit4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkTriggerOnInputBit5 As System.Windows.Forms.CheckBox
    Friend WithEvents optRisingEdge7 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so storing it in the UInteger list limit needs a
    ''' conversion, and a negative value would fail.
    ''' </summary>
    Friend WithEvents nudMaxListCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btnReset0 As System.Windows.Forms.Button
    Friend WithEvents btnReset1 As System.Windows.Forms.Button
    Friend WithEvents btnReset2 As System.Windows.Forms.Button
    Friend WithEvents btnReset3 As System.Windows.Forms.Button
    Friend WithEvents btnSaveToFile As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Radio buttons in the same container are mutually exclusive, so append and overwrite cannot
    ''' both be checked.
    ''' </summary>
    Friend WithEvents optAppendToFile As System.Windows.Forms.RadioButton
    Friend WithEvents optOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents btnOpenSaveAsDialog As System.Windows.Forms.Button
    Friend WithEvents lblRecordsRead As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents btnResetRecordsReadCounter As System.Windows.Forms.Button

End Class
