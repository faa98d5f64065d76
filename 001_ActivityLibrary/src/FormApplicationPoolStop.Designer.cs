namespace ActivityLibrary
{
    #region

    using System.ComponentModel;
    using System.Windows.Forms;

    #endregion

    /// <summary>
    /// The form application.
    /// </summary>
    public partial class FormApplicationPoolStop
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// The dispose.
        /// </summary>
        /// <param name="disposing">
        /// The disposing.
        /// </param>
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
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.AppNameText = new System.Windows.Forms.TextBox();
            this.ultraLabel1 = new Infragistics.Win.Misc.UltraLabel();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnOk
            // 
            this.btnOk.Location = new System.Drawing.Point(313, 3);
            this.btnOk.TabIndex = 4;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(233, 3);
            this.btnCancel.TabIndex = 3;
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.ActivityDescription = "Stops the named application pool on the designated server.";
            this.userControlGeneral1.Size = new System.Drawing.Size(389, 105);
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.ultraLabel1);
            this.gbSettings.Controls.Add(this.AppNameText);
            this.gbSettings.Controls.Add(this.userControlCredentials1);
            this.gbSettings.Controls.Add(this.ucHostNameList1);
            this.gbSettings.Size = new System.Drawing.Size(375, 151);
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new System.Drawing.Point(10, 51);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new System.Drawing.Size(209, 24);
            this.ucHostNameList1.TabIndex = 1;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new System.Drawing.Point(9, 76);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "";
            this.userControlCredentials1.Size = new System.Drawing.Size(210, 60);
            this.userControlCredentials1.TabIndex = 2;
            this.userControlCredentials1.UserName = "";
            // 
            // AppNameText
            // 
            this.AppNameText.Location = new System.Drawing.Point(99, 23);
            this.AppNameText.Name = "AppNameText";
            this.AppNameText.Size = new System.Drawing.Size(120, 20);
            this.AppNameText.TabIndex = 0;
            // 
            // ultraLabel1
            // 
            this.ultraLabel1.Location = new System.Drawing.Point(12, 23);
            this.ultraLabel1.Name = "ultraLabel1";
            this.ultraLabel1.Size = new System.Drawing.Size(73, 30);
            this.ultraLabel1.TabIndex = 3;
            this.ultraLabel1.Text = "Application Pool Name:";
            // 
            // FormApplicationPoolStop
            // 
            this.ActivityDescription = "Stops the named application pool on the designated server.";
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(390, 289);
            this.Name = "FormApplicationPoolStop";
            this.Text = "FormApplicationPoolStart";
            this.Load += new System.EventHandler(this.FormApplicationPoolStop_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        /// <summary>
        /// The ultra label 1.
        /// </summary>
        private Infragistics.Win.Misc.UltraLabel ultraLabel1;

        /// <summary>
        /// The uc host name list 1.
        /// </summary>
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;

        /// <summary>
        /// The user control credentials 1.
        /// </summary>
        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;

        /// <summary>
        /// The app name text.
        /// </summary>
        private TextBox AppNameText;

        /// <summary>
        /// The selected host.
        /// </summary>
        public string selectedHost;

        /// <summary>
        /// The password.
        /// </summary>
        public string password;

        /// <summary>
        /// The username.
        /// </summary>
        public string username;

        /// <summary>
        /// The pool name.
        /// </summary>
        public string poolName;
    }
}
