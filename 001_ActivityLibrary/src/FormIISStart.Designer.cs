using ActivityLibraryUserControls;
namespace ActivityLibrary
{
    partial class FormIISStart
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
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.ucHostNameList1);
            this.gbSettings.Controls.Add(this.userControlCredentials1);
            this.gbSettings.Size = new System.Drawing.Size(262, 104);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(276, 105);
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new System.Drawing.Point(6, 42);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "";
            this.userControlCredentials1.Size = new System.Drawing.Size(212, 58);
            this.userControlCredentials1.TabIndex = 0;
            this.userControlCredentials1.UserName = "";
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new System.Drawing.Point(6, 16);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new System.Drawing.Size(208, 24);
            this.ucHostNameList1.TabIndex = 1;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // FormIISStart
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(277, 242);
            this.Name = "FormIISStart";
            this.Text = "FormIISStart";
            this.Load += new System.EventHandler(this.FormIISStart_Load);
            this.gbSettings.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;
    }
}
