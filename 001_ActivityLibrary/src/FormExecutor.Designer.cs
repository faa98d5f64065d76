namespace ActivityLibrary
{
    partial class FormExecutor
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
            this.lblCommand = new System.Windows.Forms.Label();
            this.cbCommand = new System.Windows.Forms.ComboBox();
            this.lblArguments = new System.Windows.Forms.Label();
            this.tbArguments = new System.Windows.Forms.TextBox();
            this.cbContinue = new System.Windows.Forms.CheckBox();
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.userControlCredentials1);
            this.gbSettings.Controls.Add(this.ucHostNameList1);
            this.gbSettings.Controls.Add(this.lblCommand);
            this.gbSettings.Controls.Add(this.cbCommand);
            this.gbSettings.Controls.Add(this.tbArguments);
            this.gbSettings.Controls.Add(this.lblArguments);
            this.gbSettings.Location = new System.Drawing.Point(6, 129);
            this.gbSettings.Size = new System.Drawing.Size(300, 161);
            this.gbSettings.TabIndex = 38;
            // 
            // btnOk
            // 
            this.btnOk.TabIndex = 4;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // lblCommand
            // 
            this.lblCommand.AutoSize = true;
            this.lblCommand.Location = new System.Drawing.Point(6, 20);
            this.lblCommand.Name = "lblCommand";
            this.lblCommand.Size = new System.Drawing.Size(57, 13);
            this.lblCommand.TabIndex = 1;
            this.lblCommand.Text = "Command:";
            // 
            // cbCommand
            // 
            this.cbCommand.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbCommand.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbCommand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbCommand.FormattingEnabled = true;
            this.cbCommand.Location = new System.Drawing.Point(91, 17);
            this.cbCommand.Name = "cbCommand";
            this.cbCommand.Size = new System.Drawing.Size(163, 21);
            this.cbCommand.TabIndex = 0;
            // 
            // lblArguments
            // 
            this.lblArguments.AutoSize = true;
            this.lblArguments.Location = new System.Drawing.Point(6, 47);
            this.lblArguments.Name = "lblArguments";
            this.lblArguments.Size = new System.Drawing.Size(60, 13);
            this.lblArguments.TabIndex = 9;
            this.lblArguments.Text = "Arguments:";
            // 
            // tbArguments
            // 
            this.tbArguments.Location = new System.Drawing.Point(91, 44);
            this.tbArguments.Name = "tbArguments";
            this.tbArguments.Size = new System.Drawing.Size(163, 20);
            this.tbArguments.TabIndex = 1;
            // 
            // cbContinue
            // 
            this.cbContinue.AutoSize = true;
            this.cbContinue.Location = new System.Drawing.Point(190, 44);
            this.cbContinue.Name = "cbContinue";
            this.cbContinue.Size = new System.Drawing.Size(68, 17);
            this.cbContinue.TabIndex = 36;
            this.cbContinue.Text = "Continue";
            this.cbContinue.UseVisualStyleBackColor = true;
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new System.Drawing.Point(3, 70);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new System.Drawing.Size(210, 24);
            this.ucHostNameList1.TabIndex = 2;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new System.Drawing.Point(3, 94);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "";
            this.userControlCredentials1.Size = new System.Drawing.Size(210, 60);
            this.userControlCredentials1.TabIndex = 3;
            this.userControlCredentials1.UserName = "";
            // 
            // FormExecutor
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(315, 325);
            this.Name = "FormExecutor";
            this.Text = "Executor";
            this.Load += new System.EventHandler(this.FormExecutor_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion
        private System.Windows.Forms.Label lblCommand;
        public System.Windows.Forms.ComboBox cbCommand;
        private System.Windows.Forms.Label lblArguments;
        public System.Windows.Forms.TextBox tbArguments;
        public System.Windows.Forms.CheckBox cbContinue;
        public string selectedCommand;
        public string selectedHost;
        public string selectedUser;
        public string selectedPassword;
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;
        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;
    }
}
