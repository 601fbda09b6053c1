namespace USB4TraceCounts
{
   partial class Form1
   {
      /// <summary>
      /// Required designer variable.
      /// </summary>
      private System.ComponentModel.IContainer components = null;

      /// <summary>
      /// Clean up any resources being used.
      /// </summary>
      /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
      protected override void Dispose(bool disposing)
      {
         if (disposing && (components != null))
         {
            components.Dispose();
         }
         base.Dispose(disposing);
      }

      #region Windows Form Designer generated code

      /// <summary>
      /// Required method for Designer support - do not modify
      /// the contents of this method with the code editor.
      /// </summary>
      private void InitializeComponent()
      {
         this.components = new System.ComponentModel.Container();
         this.picCanvas = new System.Windows.Forms.PictureBox();
         this.lblEncoder3 = new System.Windows.Forms.Label();
         this.lblEncoder2 = new System.Windows.Forms.Label();
         this.lblEncoder1 = new System.Windows.Forms.Label();
         this.lblEncoder0 = new System.Windows.Forms.Label();
         this.label1 = new System.Windows.Forms.Label();
         this.label2 = new System.Windows.Forms.Label();
         this.label3 = new System.Windows.Forms.Label();
         this.label4 = new System.Windows.Forms.Label();
         this.btnResetCounts = new System.Windows.Forms.Button();
         this.btnClearCanvas = new System.Windows.Forms.Button();
         this.chkInvertX = new System.Windows.Forms.CheckBox();
         this.chkInvertY = new System.Windows.Forms.CheckBox();
         this.chkInvertEncoder2 = new System.Windows.Forms.CheckBox();
         this.chkInvertEncoder3 = new System.Windows.Forms.CheckBox();
         this.label23 = new System.Windows.Forms.Label();
         this.txtLogFileName = new System.Windows.Forms.TextBox();
         this.btnStartLogging = new System.Windows.Forms.Button();
         this.btnStopLogging = new System.Windows.Forms.Button();
         this.btnSetLogFileName = new System.Windows.Forms.Button();
         this.lblSamplesBuffered = new System.Windows.Forms.Label();
         this.label35 = new System.Windows.Forms.Label();
         this.lblSamplesCollected = new System.Windows.Forms.Label();
         this.label6 = new System.Windows.Forms.Label();
         this.statusStrip1 = new System.Windows.Forms.StatusStrip();
         this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
         this.chkIncludeAllFields = new System.Windows.Forms.CheckBox();
         this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
         this.btnReadFile = new System.Windows.Forms.Button();
         ((System.ComponentModel.ISupportInitialize)(this.picCanvas)).BeginInit();
         this.statusStrip1.SuspendLayout();
         this.SuspendLayout();
         // 
         // picCanvas
         // 
         this.picCanvas.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                     | System.Windows.Forms.AnchorStyles.Left)
                     | System.Windows.Forms.AnchorStyles.Right)));
         this.picCanvas.Location = new System.Drawing.Point(11, 180);
         this.picCanvas.Name = "picCanvas";
         this.picCanvas.Size = new System.Drawing.Size(526, 569);
         this.picCanvas.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
         this.picCanvas.TabIndex = 1;
         this.picCanvas.TabStop = false;
         this.picCanvas.Paint += new System.Windows.Forms.PaintEventHandler(this.picCanvas_Paint);
         // 
         // lblEncoder3
         // 
         this.lblEncoder3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
         this.lblEncoder3.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
         this.lblEncoder3.Location = new System.Drawing.Point(387, 34);
         this.lblEncoder3.Name = "lblEncoder3";
         this.lblEncoder3.Size = new System.Drawing.Size(119, 28);
         this.lblEncoder3.TabIndex = 86;
         this.lblEncoder3.Text = "0";
         this.lblEncoder3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
         // 
         // lblEncoder2
         // 
         this.lblEncoder2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
         this.lblEncoder2.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
         this.lblEncoder2.Location = new System.Drawing.Point(262, 34);
         this.lblEncoder2.Name = "lblEncoder2";
         this.lblEncoder2.Size = new System.Drawing.Size(119, 28);
         this.lblEncoder2.TabIndex = 85;
         this.lblEncoder2.Text = "0";
         this.lblEncoder2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
         // 
         // lblEncoder1
         // 
         this.lblEncoder1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
         this.lblEncoder1.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
         this.lblEncoder1.Location = new System.Drawing.Point(137, 34);
         this.lblEncoder1.Name = "lblEncoder1";
         this.lblEncoder1.Size = new System.Drawing.Size(119, 28);
         this.lblEncoder1.TabIndex = 84;
         this.lblEncoder1.Text = "0";
         this.lblEncoder1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
         // 
         // lblEncoder0
         // 
         this.lblEncoder0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
         this.lblEncoder0.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
         this.lblEncoder0.Location = new System.Drawing.Point(12, 34);
         this.lblEncoder0.Name = "lblEncoder0";
         this.lblEncoder0.Size = new System.Drawing.Size(119, 28);
         this.lblEncoder0.TabIndex = 83;
         this.lblEncoder0.Text = "0";
         this.lblEncoder0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
         // 
         // label1
         // 
         this.label1.AutoSize = true;
         this.label1.Location = new System.Drawing.Point(9, 11);
         this.label1.Name = "label1";
         this.label1.Size = new System.Drawing.Size(93, 13);
         this.label1.TabIndex = 87;
         this.label1.Text = "Encoder 0 (X axis)";
         // 
         // label2
         // 
         this.label2.AutoSize = true;
         this.label2.Location = new System.Drawing.Point(134, 11);
         this.label2.Name = "label2";
         this.label2.Size = new System.Drawing.Size(93, 13);
         this.label2.TabIndex = 88;
         this.label2.Text = "Encoder 1 (Y axis)";
         // 
         // label3
         // 
         this.label3.AutoSize = true;
         this.label3.Location = new System.Drawing.Point(259, 11);
         this.label3.Name = "label3";
         this.label3.Size = new System.Drawing.Size(56, 13);
         this.label3.TabIndex = 88;
         this.label3.Text = "Encoder 2";
         // 
         // label4
         // 
         this.label4.AutoSize = true;
         this.label4.Location = new System.Drawing.Point(384, 11);
         this.label4.Name = "label4";
         this.label4.Size = new System.Drawing.Size(56, 13);
         this.label4.TabIndex = 88;
         this.label4.Text = "Encoder 3";
         // 
         // btnResetCounts
         // 
         this.btnResetCounts.Enabled = false;
         this.btnResetCounts.Location = new System.Drawing.Point(12, 118);
         this.btnResetCounts.Name = "btnResetCounts";
         this.btnResetCounts.Size = new System.Drawing.Size(90, 23);
         this.btnResetCounts.TabIndex = 89;
         this.btnResetCounts.Text = "Reset Counts";
         this.toolTip1.SetToolTip(this.btnResetCounts, "Click to set all encoder counter values to zero.");
         this.btnResetCounts.UseVisualStyleBackColor = true;
         this.btnResetCounts.Click += new System.EventHandler(this.btnResetCounts_Click);
         // 
         // btnClearCanvas
         // 
         this.btnClearCanvas.Location = new System.Drawing.Point(12, 147);
         this.btnClearCanvas.Name = "btnClearCanvas";
         this.btnClearCanvas.Size = new System.Drawing.Size(90, 23);
         this.btnClearCanvas.TabIndex = 89;
         this.btnClearCanvas.Text = "Clear Canvas";
         this.toolTip1.SetToolTip(this.btnClearCanvas, "Click to clear the captured drawing points.");
         this.btnClearCanvas.UseVisualStyleBackColor = true;
         this.btnClearCanvas.Click += new System.EventHandler(this.btnClearCanvas_Click);
         // 
         // chkInvertX
         // 
         this.chkInvertX.AutoSize = true;
         this.chkInvertX.Enabled = false;
         this.chkInvertX.Location = new System.Drawing.Point(12, 69);
         this.chkInvertX.Name = "chkInvertX";
         this.chkInvertX.Size = new System.Drawing.Size(98, 17);
         this.chkInvertX.TabIndex = 90;
         this.chkInvertX.Text = "Invert Direction";
         this.toolTip1.SetToolTip(this.chkInvertX, "Check to invert the counting direction.");
         this.chkInvertX.UseVisualStyleBackColor = true;
         this.chkInvertX.CheckedChanged += new System.EventHandler(this.chkInvertX_CheckedChanged);
         // 
         // chkInvertY
         // 
         this.chkInvertY.AutoSize = true;
         this.chkInvertY.Enabled = false;
         this.chkInvertY.Location = new System.Drawing.Point(137, 69);
         this.chkInvertY.Name = "chkInvertY";
         this.chkInvertY.Size = new System.Drawing.Size(98, 17);
         this.chkInvertY.TabIndex = 90;
         this.chkInvertY.Text = "Invert Direction";
         this.toolTip1.SetToolTip(this.chkInvertY, "Check to invert the counting direction.");
         this.chkInvertY.UseVisualStyleBackColor = true;
         this.chkInvertY.CheckedChanged += new System.EventHandler(this.chkInvertY_CheckedChanged);
         // 
         // chkInvertEncoder2
         // 
         this.chkInvertEncoder2.AutoSize = true;
         this.chkInvertEncoder2.Enabled = false;
         this.chkInvertEncoder2.Location = new System.Drawing.Point(262, 69);
         this.chkInvertEncoder2.Name = "chkInvertEncoder2";
         this.chkInvertEncoder2.Size = new System.Drawing.Size(98, 17);
         this.chkInvertEncoder2.TabIndex = 90;
         this.chkInvertEncoder2.Text = "Invert Direction";
         this.toolTip1.SetToolTip(this.chkInvertEncoder2, "Check to invert the counting direction.");
         this.chkInvertEncoder2.UseVisualStyleBackColor = true;
         this.chkInvertEncoder2.CheckedChanged += new System.EventHandler(this.chkInvertEncoder2_CheckedChanged);
         // 
         // chkInvertEncoder3
         // 
         this.chkInvertEncoder3.AutoSize = true;
         this.chkInvertEncoder3.Enabled = false;
         this.chkInvertEncoder3.Location = new System.Drawing.Point(387, 69);
         this.chkInvertEncoder3.Name = "chkInvertEncoder3";
         this.chkInvertEncoder3.Size = new System.Drawing.Size(98, 17);
         this.chkInvertEncoder3.TabIndex = 90;
         this.chkInvertEncoder3.Text = "Invert Direction";
         this.toolTip1.SetToolTip(this.chkInvertEncoder3, "Check to invert the counting direction.");
         this.chkInvertEncoder3.UseVisualStyleBackColor = true;
         this.chkInvertEncoder3.CheckedChanged += new System.EventHandler(this.chkInvertEncoder3_CheckedChanged);
         // 
         // label23
         // 
         this.label23.AutoSize = true;
         this.label23.Location = new System.Drawing.Point(12, 95);
         this.label23.Name = "label23";
         this.label23.Size = new System.Drawing.Size(44, 13);
         this.label23.TabIndex = 91;
         this.label23.Text = "Log File";
         // 
         // txtLogFileName
         // 
         this.txtLogFileName.Location = new System.Drawing.Point(62, 92);
         this.txtLogFileName.Name = "txtLogFileName";
         this.txtLogFileName.Size = new System.Drawing.Size(444, 20);
         this.txtLogFileName.TabIndex = 92;
         this.toolTip1.SetToolTip(this.txtLogFileName, "Enter the name of the log file.");
         this.txtLogFileName.TextChanged += new System.EventHandler(this.txtLogFileName_TextChanged);
         // 
         // btnStartLogging
         // 
         this.btnStartLogging.Enabled = false;
         this.btnStartLogging.Location = new System.Drawing.Point(262, 118);
         this.btnStartLogging.Name = "btnStartLogging";
         this.btnStartLogging.Size = new System.Drawing.Size(90, 23);
         this.btnStartLogging.TabIndex = 94;
         this.btnStartLogging.Text = "Start Capture";
         this.toolTip1.SetToolTip(this.btnStartLogging, "Click to begin data capture.");
         this.btnStartLogging.UseVisualStyleBackColor = true;
         this.btnStartLogging.Click += new System.EventHandler(this.btnStartLogging_Click);
         // 
         // btnStopLogging
         // 
         this.btnStopLogging.Enabled = false;
         this.btnStopLogging.Location = new System.Drawing.Point(359, 118);
         this.btnStopLogging.Name = "btnStopLogging";
         this.btnStopLogging.Size = new System.Drawing.Size(90, 23);
         this.btnStopLogging.TabIndex = 95;
         this.btnStopLogging.Text = "Stop && Save";
         this.toolTip1.SetToolTip(this.btnStopLogging, "Click to stop capturing data.");
         this.btnStopLogging.UseVisualStyleBackColor = true;
         this.btnStopLogging.Click += new System.EventHandler(this.btnStopLogging_Click);
         // 
         // btnSetLogFileName
         // 
         this.btnSetLogFileName.Location = new System.Drawing.Point(510, 90);
         this.btnSetLogFileName.Name = "btnSetLogFileName";
         this.btnSetLogFileName.Size = new System.Drawing.Size(27, 23);
         this.btnSetLogFileName.TabIndex = 93;
         this.btnSetLogFileName.Text = "...";
         this.toolTip1.SetToolTip(this.btnSetLogFileName, "Click to select the log file directory.");
         this.btnSetLogFileName.UseVisualStyleBackColor = true;
         this.btnSetLogFileName.Click += new System.EventHandler(this.btnSetLogFileName_Click);
         // 
         // lblSamplesBuffered
         // 
         this.lblSamplesBuffered.AutoSize = true;
         this.lblSamplesBuffered.BackColor = System.Drawing.Color.Transparent;
         this.lblSamplesBuffered.Location = new System.Drawing.Point(208, 123);
         this.lblSamplesBuffered.Name = "lblSamplesBuffered";
         this.lblSamplesBuffered.Size = new System.Drawing.Size(13, 13);
         this.lblSamplesBuffered.TabIndex = 97;
         this.lblSamplesBuffered.Text = "0";
         this.lblSamplesBuffered.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
         // 
         // label35
         // 
         this.label35.AutoSize = true;
         this.label35.Location = new System.Drawing.Point(108, 123);
         this.label35.Name = "label35";
         this.label35.Size = new System.Drawing.Size(90, 13);
         this.label35.TabIndex = 96;
         this.label35.Text = "Buffered Records";
         // 
         // lblSamplesCollected
         // 
         this.lblSamplesCollected.AutoSize = true;
         this.lblSamplesCollected.BackColor = System.Drawing.Color.Transparent;
         this.lblSamplesCollected.Location = new System.Drawing.Point(208, 152);
         this.lblSamplesCollected.Name = "lblSamplesCollected";
         this.lblSamplesCollected.Size = new System.Drawing.Size(13, 13);
         this.lblSamplesCollected.TabIndex = 100;
         this.lblSamplesCollected.Text = "0";
         this.lblSamplesCollected.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
         // 
         // label6
         // 
         this.label6.AutoSize = true;
         this.label6.Location = new System.Drawing.Point(108, 152);
         this.label6.Name = "label6";
         this.label6.Size = new System.Drawing.Size(94, 13);
         this.label6.TabIndex = 99;
         this.label6.Text = "Samples Collected";
         // 
         // statusStrip1
         // 
         this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripStatusLabel1});
         this.statusStrip1.Location = new System.Drawing.Point(0, 752);
         this.statusStrip1.Name = "statusStrip1";
         this.statusStrip1.Size = new System.Drawing.Size(549, 22);
         this.statusStrip1.TabIndex = 101;
         this.statusStrip1.Text = "statusStrip1";
         // 
         // toolStripStatusLabel1
         // 
         this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
         this.toolStripStatusLabel1.Size = new System.Drawing.Size(534, 17);
         this.toolStripStatusLabel1.Spring = true;
         this.toolStripStatusLabel1.Text = "Ready";
         this.toolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
         // 
         // chkIncludeAllFields
         // 
         this.chkIncludeAllFields.AutoSize = true;
         this.chkIncludeAllFields.Location = new System.Drawing.Point(262, 151);
         this.chkIncludeAllFields.Name = "chkIncludeAllFields";
         this.chkIncludeAllFields.Size = new System.Drawing.Size(127, 17);
         this.chkIncludeAllFields.TabIndex = 102;
         this.chkIncludeAllFields.Text = "Include all FIFO fields";
         this.toolTip1.SetToolTip(this.chkIncludeAllFields, "Check to include all FIFO buffer fields otherwise only encoder counts and time st" +
                 "amp is recorded.");
         this.chkIncludeAllFields.UseVisualStyleBackColor = true;
         // 
         // btnReadFile
         // 
         this.btnReadFile.Enabled = false;
         this.btnReadFile.Location = new System.Drawing.Point(455, 118);
         this.btnReadFile.Name = "btnReadFile";
         this.btnReadFile.Size = new System.Drawing.Size(82, 23);
         this.btnReadFile.TabIndex = 103;
         this.btnReadFile.Text = "Read File";
         this.toolTip1.SetToolTip(this.btnReadFile, "Click to set all encoder counter values to zero.");
         this.btnReadFile.UseVisualStyleBackColor = true;
         this.btnReadFile.Click += new System.EventHandler(this.btnReadFile_Click);
         // 
         // Form1
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.ClientSize = new System.Drawing.Size(549, 774);
         this.Controls.Add(this.btnReadFile);
         this.Controls.Add(this.chkIncludeAllFields);
         this.Controls.Add(this.statusStrip1);
         this.Controls.Add(this.lblSamplesCollected);
         this.Controls.Add(this.label6);
         this.Controls.Add(this.lblSamplesBuffered);
         this.Controls.Add(this.label35);
         this.Controls.Add(this.label23);
         this.Controls.Add(this.txtLogFileName);
         this.Controls.Add(this.btnStartLogging);
         this.Controls.Add(this.btnStopLogging);
         this.Controls.Add(this.btnSetLogFileName);
         this.Controls.Add(this.chkInvertEncoder3);
         this.Controls.Add(this.chkInvertY);
         this.Controls.Add(this.chkInvertEncoder2);
         this.Controls.Add(this.chkInvertX);
         this.Controls.Add(this.btnClearCanvas);
         this.Controls.Add(this.btnResetCounts);
         this.Controls.Add(this.label4);
         this.Controls.Add(this.label3);
         this.Controls.Add(this.label2);
         this.Controls.Add(this.label1);
         this.Controls.Add(this.lblEncoder3);
         this.Controls.Add(this.lblEncoder2);
         this.Controls.Add(this.lblEncoder1);
         this.Controls.Add(this.lblEncoder0);
         this.Controls.Add(this.picCanvas);
         this.MinimumSize = new System.Drawing.Size(558, 705);
         this.Name = "Form1";
         this.Text = "USB4 Trace Counts";
         this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form1_FormClosing);
         this.Load += new System.EventHandler(this.Form1_Load);
         ((System.ComponentModel.ISupportInitialize)(this.picCanvas)).EndInit();
         this.statusStrip1.ResumeLayout(false);
         this.statusStrip1.PerformLayout();
         this.ResumeLayout(false);
         this.PerformLayout();

      }

      #endregion

      private System.Windows.Forms.PictureBox picCanvas;
      internal System.Windows.Forms.Label lblEncoder3;
      internal System.Windows.Forms.Label lblEncoder2;
      internal System.Windows.Forms.Label lblEncoder1;
      internal System.Windows.Forms.Label lblEncoder0;
      private System.Windows.Forms.Label label1;
      private System.Windows.Forms.Label label2;
      private System.Windows.Forms.Label label3;
      private System.Windows.Forms.Label label4;
      private System.Windows.Forms.Button btnResetCounts;
      private System.Windows.Forms.Button btnClearCanvas;
      private System.Windows.Forms.CheckBox chkInvertX;
      private System.Windows.Forms.CheckBox chkInvertY;
      private System.Windows.Forms.CheckBox chkInvertEncoder2;
      private System.Windows.Forms.CheckBox chkInvertEncoder3;
      private System.Windows.Forms.Label label23;
      private System.Windows.Forms.TextBox txtLogFileName;
      private System.Windows.Forms.Button btnStartLogging;
      private System.Windows.Forms.Button btnStopLogging;
      private System.Windows.Forms.Button btnSetLogFileName;
      private System.Windows.Forms.Label lblSamplesBuffered;
      private System.Windows.Forms.Label label35;
      private System.Windows.Forms.Label lblSamplesCollected;
      private System.Windows.Forms.Label label6;
      private System.Windows.Forms.StatusStrip statusStrip1;
      private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
      private System.Windows.Forms.ToolTip toolTip1;
      private System.Windows.Forms.CheckBox chkIncludeAllFields;
      private System.Windows.Forms.Button btnReadFile;
   }
}
