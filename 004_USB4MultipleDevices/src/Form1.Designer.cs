namespace USB4MultipleDevices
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form1));
            this.lvDevices = new System.Windows.Forms.ListView();
            this.colDeviceNo = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.colModuleAddress = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.colEncoder0 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.colEncoder1 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.colEncoder2 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.colEncoder3 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.colInput = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.SuspendLayout();
            // 
            // lvDevices
            // 
            this.lvDevices.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.colDeviceNo,
            this.colModuleAddress,
            this.colEncoder0,
            this.colEncoder1,
            this.colEncoder2,
            this.colEncoder3,
            this.colInput});
            this.lvDevices.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lvDevices.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lvDevices.FullRowSelect = true;
            this.lvDevices.GridLines = true;
            this.lvDevices.Location = new System.Drawing.Point(0, 0);
            this.lvDevices.Name = "lvDevices";
            this.lvDevices.Size = new System.Drawing.Size(564, 288);
            this.lvDevices.TabIndex = 0;
            this.lvDevices.UseCompatibleStateImageBehavior = false;
            this.lvDevices.View = System.Windows.Forms.View.Details;
            // 
            // colDeviceNo
            // 
            this.colDeviceNo.Text = "Device No.";
            this.colDeviceNo.Width = 79;
            // 
            // colModuleAddress
            // 
            this.colModuleAddress.Text = "Model Address";
            this.colModuleAddress.Width = 104;
            // 
            // colEncoder0
            // 
            this.colEncoder0.Text = "Encoder 0";
            this.colEncoder0.Width = 73;
            // 
            // colEncoder1
            // 
            this.colEncoder1.Text = "Encoder 1";
            this.colEncoder1.Width = 73;
            // 
            // colEncoder2
            // 
            this.colEncoder2.Text = "Encoder 2";
            this.colEncoder2.Width = 73;
            // 
            // colEncoder3
            // 
            this.colEncoder3.Text = "Encoder 3";
            this.colEncoder3.Width = 73;
            // 
            // colInput
            // 
            this.colInput.Text = "Input (hex)";
            this.colInput.Width = 85;
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(564, 288);
            this.Controls.Add(this.lvDevices);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Form1";
            this.Text = "USB4 Devices";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form1_FormClosing);
            this.Load += new System.EventHandler(this.Form1_Load);
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.ListView lvDevices;
        private System.Windows.Forms.ColumnHeader colModuleAddress;
        private System.Windows.Forms.ColumnHeader colDeviceNo;
        private System.Windows.Forms.ColumnHeader colEncoder0;
        private System.Windows.Forms.ColumnHeader colEncoder1;
        private System.Windows.Forms.ColumnHeader colEncoder2;
        private System.Windows.Forms.ColumnHeader colEncoder3;
        private System.Windows.Forms.ColumnHeader colInput;
    }
}
