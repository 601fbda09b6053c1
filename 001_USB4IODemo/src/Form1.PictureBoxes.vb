' Declares the form's controls as WithEvents fields: eight input-bit picture boxes and eight
' trigger-status picture boxes, each set numbered 0 to 7, plus one image list.
Option Strict Off
Option Explicit On
Imports USB4Wrapper
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
	#Region " Windows Form Designer generated code "

	''' <summary>
	''' Because these are WithEvents fields, assigning a new control to one detaches any
	''' Handles-clause handlers from the old control and attaches them to the new one. Until
	''' assigned, each field is Nothing.
	''' </summary>
	Private WithEvents picInputBit0 As System.Windows.Forms.PictureBox
	Private WithEvents imageList1 As System.Windows.Forms.ImageList
	Private WithEvents picInputBit1 As System.Windows.Forms.PictureBox
	Private WithEvents picInputBit2 As System.Windows.Forms.PictureBox
	Private WithEvents picInputBit3 As System.Windows.Forms.PictureBox
	Private WithEvents picInputBit4 As System.Windows.Forms.PictureBox
	Private WithEvents picInputBit5 As System.Windows.Forms.PictureBox
	Private WithEvents picInputBit6 As System.Windows.Forms.PictureBox
	Private WithEvents picInputBit7 As System.Windows.Forms.PictureBox
	''' <summary>
	''' The trigger-status boxes use the same 0 to 7 suffixes as the input-bit boxes.
	''' </summary>
	Private WithEvents picInputTriggerStatus0 As System.Windows.Forms.PictureBox
	Private WithEvents picInputTriggerStatus1 As System.Windows.Forms.PictureBox
	Private WithEvents picInputTriggerStatus2 As System.Windows.Forms.PictureBox
	Private WithEvents picInputTriggerStatus3 As System.Windows.Forms.PictureBox
	Private WithEvents picInputTriggerStatus4 As System.Windows.Forms.PictureBox
	Private WithEvents picInputTriggerStatus5 As System.Windows.Forms.PictureBox
	Private WithEvents picInputTriggerStatus6 As System.Windows.Forms.PictureBox
	Private WithEvents picInputTriggerStatus7 As System.Windows.Forms.PictureBox
	#End Region

End Class
