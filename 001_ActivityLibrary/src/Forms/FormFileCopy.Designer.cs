namespace ActivityLibrary.Forms
{
    partial class FormFileCopy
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
        /// Required method for Designer support.
        /// </summary>
        private void InitializeComponent()
        {
            this.gbSource = new System.Windows.Forms.GroupBox();
            this.txtPathSource = new System.Windows.Forms.TextBox();
            this.lblPathSource = new System.Windows.Forms.Label();
            this.ucCredentialsSource = new ActivityLibraryUserControls.UserControlCredentials();
            this.ucHostSource = new ActivityLibraryUserControls.UCHostNameList();
            this.gbDestination = new System.Windows.Forms.GroupBox();
            this.txtPathDest = new System.Windows.Forms.TextBox();
            this.ucCredentialsDest = new ActivityLibraryUserControls.UserControlCredentials();
            this.lblPathDest = new System.Windows.Forms.Label();
            this.ucHostDest = new ActivityLibraryUserControls.UCHostNameList();
            this.gbSettings.SuspendLayout();
            this.gbSource.SuspendLayout();
            this.gbDestination.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.gbDestination);
            this.gbSettings.Controls.Add(this.gbSource);
            this.gbSettings.Size = new System.Drawing.Size(678, 172);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // gbSource
            // 
            this.gbSource.Controls.Add(this.txtPathSource);
            this.gbSource.Controls.Add(this.lblPathSource);
            this.gbSource.Controls.Add(this.ucCredentialsSource);
            this.gbSource.Controls.Add(this.ucHostSource);
            this.gbSource.Location = new System.Drawing.Point(7, 20);
            this.gbSource.Name = "gbSource";
            this.gbSource.Size = new System.Drawing.Size(330, 141);
            this.gbSource.TabIndex = 0;
            this.gbSource.TabStop = false;
            this.gbSource.Text = "Source";
            // 
            // txtPathSource
            // 
            this.txtPathSource.Location = new System.Drawing.Point(92, 19);
            this.txtPathSource.Name = "txtPathSource";
            this.txtPathSource.Size = new System.Drawing.Size(232, 20);
            this.txtPathSource.TabIndex = 3;
            // 
            // lblPathSource
            // 
            this.lblPathSource.AutoSize = true;
            this.lblPathSource.Location = new System.Drawing.Point(9, 23);
            this.lblPathSource.Name = "lblPathSource";
            this.lblPathSource.Size = new System.Drawing.Size(32, 13);
            this.lblPathSource.TabIndex = 2;
            this.lblPathSource.Text = "Path:";
            // 
            // ucCredentialsSource
            // 
            this.ucCredentialsSource.Location = new System.Drawing.Point(4, 68);
            this.ucCredentialsSource.Name = "ucCredentialsSource";
            this.ucCredentialsSource.Password = "";
            this.ucCredentialsSource.Size = new System.Drawing.Size(210, 54);
            this.ucCredentialsSource.TabIndex = 1;
            this.ucCredentialsSource.UserName = "";
            // 
            // ucHostSource
            // 
            this.ucHostSource.HostName = "%Hostname%";
            this.ucHostSource.Location = new System.Drawing.Point(4, 43);
            this.ucHostSource.Name = "ucHostSource";
            this.ucHostSource.Size = new System.Drawing.Size(210, 24);
            this.ucHostSource.TabIndex = 0;
            this.ucHostSource.Title = "Host name:";
            // 
            // gbDestination
            // 
            this.gbDestination.Controls.Add(this.txtPathDest);
            this.gbDestination.Controls.Add(this.ucCredentialsDest);
            this.gbDestination.Controls.Add(this.lblPathDest);
            this.gbDestination.Controls.Add(this.ucHostDest);
            this.gbDestination.Location = new System.Drawing.Point(343, 20);
            this.gbDestination.Name = "gbDestination";
            this.gbDestination.Size = new System.Drawing.Size(330, 141);
            this.gbDestination.TabIndex = 1;
            this.gbDestination.TabStop = false;
            this.gbDestination.Text = "Destination";
            // 
            // txtPathDest
            // 
            this.txtPathDest.Location = new System.Drawing.Point(90, 22);
            this.txtPathDest.Name = "txtPathDest";
            this.txtPathDest.Size = new System.Drawing.Size(232, 20);
            this.txtPathDest.TabIndex = 3;
            // 
            // ucCredentialsDest
            // 
            this.ucCredentialsDest.Location = new System.Drawing.Point(2, 70);
            this.ucCredentialsDest.Name = "ucCredentialsDest";
            this.ucCredentialsDest.Password = "";
            this.ucCredentialsDest.Size = new System.Drawing.Size(210, 56);
            this.ucCredentialsDest.TabIndex = 1;
            this.ucCredentialsDest.UserName = "";
            // 
            // lblPathDest
            // 
            this.lblPathDest.AutoSize = true;
            this.lblPathDest.Location = new System.Drawing.Point(6, 26);
            this.lblPathDest.Name = "lblPathDest";
            this.lblPathDest.Size = new System.Drawing.Size(32, 13);
            this.lblPathDest.TabIndex = 2;
            this.lblPathDest.Text = "Path:";
            // 
            // ucHostDest
            // 
            this.ucHostDest.HostName = "%Hostname%";
            this.ucHostDest.Location = new System.Drawing.Point(2, 45);
            this.ucHostDest.Name = "ucHostDest";
            this.ucHostDest.Size = new System.Drawing.Size(210, 24);
            this.ucHostDest.TabIndex = 0;
            this.ucHostDest.Title = "Host name:";
            // 
            // FormFileCopy
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(693, 336);
            this.Name = "FormFileCopy";
            this.Text = "FormFileCopy";
            this.Load += new System.EventHandler(this.FormFileCopy_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSource.ResumeLayout(false);
            this.gbSource.PerformLayout();
            this.gbDestination.ResumeLayout(false);
            this.gbDestination.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.GroupBox gbDestination;
        private System.Windows.Forms.GroupBox gbSource;
        private ActivityLibraryUserControls.UCHostNameList ucHostSource;
        private ActivityLibraryUserControls.UserControlCredentials ucCredentialsSource;
        private System.Windows.Forms.Label lblPathSource;
        private System.Windows.Forms.TextBox txtPathDest;
        private ActivityLibraryUserControls.UserControlCredentials ucCredentialsDest;
        private System.Windows.Forms.Label lblPathDest;
        private ActivityLibraryUserControls.UCHostNameList ucHostDest;
        private System.Windows.Forms.TextBox txtPathSource;
    }
}
