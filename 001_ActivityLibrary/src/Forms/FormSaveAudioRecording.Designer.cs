namespace ActivityLibrary.Forms
{
    partial class FormSaveAudioRecording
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
            this.lblValue = new System.Windows.Forms.Label();
            this.txtValue = new System.Windows.Forms.TextBox();
            this.cbSaveToLog = new System.Windows.Forms.CheckBox();
            this.cbSaveToFile = new System.Windows.Forms.CheckBox();
            this.pnlSaveToFileOptions = new System.Windows.Forms.Panel();
            this.gbDestinationAndCredentials = new System.Windows.Forms.GroupBox();
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.txtPath = new System.Windows.Forms.TextBox();
            this.lblPath = new System.Windows.Forms.Label();
            this.gbSettings.SuspendLayout();
            this.pnlSaveToFileOptions.SuspendLayout();
            this.gbDestinationAndCredentials.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.pnlSaveToFileOptions);
            this.gbSettings.Controls.Add(this.cbSaveToFile);
            this.gbSettings.Controls.Add(this.cbSaveToLog);
            this.gbSettings.Controls.Add(this.txtValue);
            this.gbSettings.Controls.Add(this.lblValue);
            this.gbSettings.Size = new System.Drawing.Size(424, 271);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(438, 105);
            // 
            // lblValue
            // 
            this.lblValue.AutoEllipsis = true;
            this.lblValue.AutoSize = true;
            this.lblValue.Location = new System.Drawing.Point(8, 22);
            this.lblValue.Name = "lblValue";
            this.lblValue.Size = new System.Drawing.Size(100, 13);
            this.lblValue.TabIndex = 0;
            this.lblValue.Text = "Recording Variable:";
            // 
            // txtValue
            // 
            this.txtValue.Location = new System.Drawing.Point(113, 20);
            this.txtValue.Name = "txtValue";
            this.txtValue.Size = new System.Drawing.Size(294, 20);
            this.txtValue.TabIndex = 1;
            // 
            // cbSaveToLog
            // 
            this.cbSaveToLog.AutoSize = true;
            this.cbSaveToLog.Location = new System.Drawing.Point(11, 48);
            this.cbSaveToLog.Name = "cbSaveToLog";
            this.cbSaveToLog.Size = new System.Drawing.Size(168, 17);
            this.cbSaveToLog.TabIndex = 7;
            this.cbSaveToLog.Text = "Save recording in Active Logs";
            this.cbSaveToLog.UseVisualStyleBackColor = true;
            // 
            // cbSaveToFile
            // 
            this.cbSaveToFile.AutoSize = true;
            this.cbSaveToFile.Location = new System.Drawing.Point(11, 72);
            this.cbSaveToFile.Name = "cbSaveToFile";
            this.cbSaveToFile.Size = new System.Drawing.Size(135, 17);
            this.cbSaveToFile.TabIndex = 8;
            this.cbSaveToFile.Text = "Save recording to a file";
            this.cbSaveToFile.UseVisualStyleBackColor = true;
            this.cbSaveToFile.CheckedChanged += new System.EventHandler(this.cbSaveToFile_CheckedChanged);
            // 
            // pnlSaveToFileOptions
            // 
            this.pnlSaveToFileOptions.Controls.Add(this.gbDestinationAndCredentials);
            this.pnlSaveToFileOptions.Controls.Add(this.txtPath);
            this.pnlSaveToFileOptions.Controls.Add(this.lblPath);
            this.pnlSaveToFileOptions.Location = new System.Drawing.Point(5, 96);
            this.pnlSaveToFileOptions.Name = "pnlSaveToFileOptions";
            this.pnlSaveToFileOptions.Size = new System.Drawing.Size(413, 174);
            this.pnlSaveToFileOptions.TabIndex = 9;
            // 
            // gbDestinationAndCredentials
            // 
            this.gbDestinationAndCredentials.Controls.Add(this.userControlCredentials1);
            this.gbDestinationAndCredentials.Controls.Add(this.ucHostNameList1);
            this.gbDestinationAndCredentials.Location = new System.Drawing.Point(31, 30);
            this.gbDestinationAndCredentials.Name = "gbDestinationAndCredentials";
            this.gbDestinationAndCredentials.Size = new System.Drawing.Size(288, 123);
            this.gbDestinationAndCredentials.TabIndex = 9;
            this.gbDestinationAndCredentials.TabStop = false;
            this.gbDestinationAndCredentials.Text = "Destination and Credentials";
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new System.Drawing.Point(6, 55);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "";
            this.userControlCredentials1.Size = new System.Drawing.Size(210, 60);
            this.userControlCredentials1.TabIndex = 6;
            this.userControlCredentials1.UserName = "";
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new System.Drawing.Point(6, 31);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new System.Drawing.Size(210, 24);
            this.ucHostNameList1.TabIndex = 5;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // txtPath
            // 
            this.txtPath.Location = new System.Drawing.Point(117, 2);
            this.txtPath.Name = "txtPath";
            this.txtPath.Size = new System.Drawing.Size(294, 20);
            this.txtPath.TabIndex = 8;
            // 
            // lblPath
            // 
            this.lblPath.AutoSize = true;
            this.lblPath.Location = new System.Drawing.Point(14, 2);
            this.lblPath.Name = "lblPath";
            this.lblPath.Size = new System.Drawing.Size(32, 13);
            this.lblPath.TabIndex = 7;
            this.lblPath.Text = "Path:";
            // 
            // FormSaveAudioRecording
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(439, 406);
            this.Name = "FormSaveAudioRecording";
            this.Text = "FormSaveAudioRecording";
            this.Load += new System.EventHandler(this.FormSaveAudioRecording_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.pnlSaveToFileOptions.ResumeLayout(false);
            this.pnlSaveToFileOptions.PerformLayout();
            this.gbDestinationAndCredentials.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        protected System.Windows.Forms.Label lblValue;
        protected System.Windows.Forms.TextBox txtValue;
        private System.Windows.Forms.CheckBox cbSaveToFile;
        private System.Windows.Forms.CheckBox cbSaveToLog;
        private System.Windows.Forms.Panel pnlSaveToFileOptions;
        private System.Windows.Forms.GroupBox gbDestinationAndCredentials;
        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;
        protected System.Windows.Forms.TextBox txtPath;
        protected System.Windows.Forms.Label lblPath;
    }
}
