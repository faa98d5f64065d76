namespace ActivityLibrary
{
    partial class FormRegistryAction
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.lblegistryKey = new System.Windows.Forms.Label();
            this.cbRegistryKey = new System.Windows.Forms.ComboBox();
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.txtPath = new System.Windows.Forms.TextBox();
            this.lblPath = new System.Windows.Forms.Label();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.txtPath);
            this.gbSettings.Controls.Add(this.lblPath);
            this.gbSettings.Controls.Add(this.userControlCredentials1);
            this.gbSettings.Controls.Add(this.ucHostNameList1);
            this.gbSettings.Controls.Add(this.cbRegistryKey);
            this.gbSettings.Controls.Add(this.lblegistryKey);
            this.gbSettings.Size = new System.Drawing.Size(375, 176);
            // 
            // btnOk
            // 
            this.btnOk.Location = new System.Drawing.Point(313, 3);
            this.btnOk.TabIndex = 6;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(233, 3);
            this.btnCancel.TabIndex = 5;
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(389, 105);
            // 
            // lblegistryKey
            // 
            this.lblegistryKey.AutoSize = true;
            this.lblegistryKey.Location = new System.Drawing.Point(8, 57);
            this.lblegistryKey.Name = "lblegistryKey";
            this.lblegistryKey.Size = new System.Drawing.Size(68, 13);
            this.lblegistryKey.TabIndex = 0;
            this.lblegistryKey.Text = "Registry key:";
            // 
            // cbRegistryKey
            // 
            this.cbRegistryKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbRegistryKey.FormattingEnabled = true;
            this.cbRegistryKey.Items.AddRange(new object[] {
            "HKEY_CLASSES_ROOT",
            "HKEY_CURRENT_USER",
            "HKEY_LOCAL_MACHINE",
            "HKEY_USERS",
            "HKEY_CURRENT_CONFIG"});
            this.cbRegistryKey.Location = new System.Drawing.Point(95, 54);
            this.cbRegistryKey.Name = "cbRegistryKey";
            this.cbRegistryKey.Size = new System.Drawing.Size(182, 21);
            this.cbRegistryKey.TabIndex = 2;
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new System.Drawing.Point(6, 81);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new System.Drawing.Size(210, 24);
            this.ucHostNameList1.TabIndex = 3;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new System.Drawing.Point(6, 109);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "ENCRYPTED_PASSWORD_PLACEHOLDER";
            this.userControlCredentials1.Size = new System.Drawing.Size(210, 60);
            this.userControlCredentials1.TabIndex = 5;
            this.userControlCredentials1.UserName = "";
            // 
            // txtPath
            // 
            this.txtPath.Location = new System.Drawing.Point(95, 28);
            this.txtPath.Name = "txtPath";
            this.txtPath.Size = new System.Drawing.Size(274, 20);
            this.txtPath.TabIndex = 1;
            this.txtPath.TabStop = false;
            // 
            // lblPath
            // 
            this.lblPath.AutoSize = true;
            this.lblPath.Location = new System.Drawing.Point(8, 31);
            this.lblPath.Name = "lblPath";
            this.lblPath.Size = new System.Drawing.Size(32, 13);
            this.lblPath.TabIndex = 5;
            this.lblPath.Text = "Path:";
            // 
            // FormRegistryAction
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(390, 314);
            this.Name = "FormRegistryAction";
            this.Text = "FormRegistryAction";
            this.Load += new System.EventHandler(this.FormRegistry_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Label lblegistryKey;
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;
        private System.Windows.Forms.ComboBox cbRegistryKey;
        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;
        private System.Windows.Forms.Label lblPath;
        private System.Windows.Forms.TextBox txtPath;
    }
}
