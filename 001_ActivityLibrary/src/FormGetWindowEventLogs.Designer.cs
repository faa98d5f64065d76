namespace ActivityLibrary
{
    partial class FormGetWindowEventLogs
    {
        /// <summary>
        /// Designer variable used to keep track of non-visual components.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Disposes resources used by the control.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
                components.Dispose();

            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblEventType = new System.Windows.Forms.Label();
            this.cbEventType = new System.Windows.Forms.ComboBox();
            this.gbFilters = new System.Windows.Forms.GroupBox();
            this.fiDescription = new ActivityLibraryUserControls.UserControlFilterItem();
            this.fiComputer = new ActivityLibraryUserControls.UserControlFilterItem();
            this.fiUser = new ActivityLibraryUserControls.UserControlFilterItem();
            this.fiEventCode = new ActivityLibraryUserControls.UserControlFilterItem();
            this.fiCategory = new ActivityLibraryUserControls.UserControlFilterItem();
            this.fiSource = new ActivityLibraryUserControls.UserControlFilterItem();
            this.fiType = new ActivityLibraryUserControls.UserControlFilterItem();
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.lblTimeInPast = new System.Windows.Forms.Label();
            this.userControlTimeout1 = new ActivityLibraryUserControls.UserControlTimeout();
            this.gbSettings.SuspendLayout();
            this.gbFilters.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.userControlTimeout1);
            this.gbSettings.Controls.Add(this.lblTimeInPast);
            this.gbSettings.Controls.Add(this.gbFilters);
            this.gbSettings.Controls.Add(this.cbEventType);
            this.gbSettings.Controls.Add(this.lblEventType);
            this.gbSettings.Controls.Add(this.ucHostNameList1);
            this.gbSettings.Controls.Add(this.userControlCredentials1);
            this.gbSettings.Size = new System.Drawing.Size(444, 388);
            // 
            // btnOk
            // 
            this.btnOk.TabIndex = 5;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // lblEventType
            // 
            this.lblEventType.AutoSize = true;
            this.lblEventType.Location = new System.Drawing.Point(6, 106);
            this.lblEventType.Name = "lblEventType";
            this.lblEventType.Size = new System.Drawing.Size(90, 13);
            this.lblEventType.TabIndex = 2;
            this.lblEventType.Text = "Event Log Name:";
            // 
            // cbEventType
            // 
            this.cbEventType.FormattingEnabled = true;
            this.cbEventType.Items.AddRange(new object[] {
            "Application",
            "Security",
            "System"});
            this.cbEventType.Location = new System.Drawing.Point(143, 103);
            this.cbEventType.Name = "cbEventType";
            this.cbEventType.Size = new System.Drawing.Size(201, 21);
            this.cbEventType.TabIndex = 1;
            // 
            // gbFilters
            // 
            this.gbFilters.Controls.Add(this.fiDescription);
            this.gbFilters.Controls.Add(this.fiComputer);
            this.gbFilters.Controls.Add(this.fiUser);
            this.gbFilters.Controls.Add(this.fiEventCode);
            this.gbFilters.Controls.Add(this.fiCategory);
            this.gbFilters.Controls.Add(this.fiSource);
            this.gbFilters.Controls.Add(this.fiType);
            this.gbFilters.Location = new System.Drawing.Point(9, 161);
            this.gbFilters.Name = "gbFilters";
            this.gbFilters.Size = new System.Drawing.Size(426, 214);
            this.gbFilters.TabIndex = 5;
            this.gbFilters.TabStop = false;
            this.gbFilters.Text = "Filters: (optional)";
            // 
            // fiDescription
            // 
            this.fiDescription.DisplayValue = "Description:";
            this.fiDescription.IsEnabled = false;
            this.fiDescription.Location = new System.Drawing.Point(6, 182);
            this.fiDescription.Name = "fiDescription";
            this.fiDescription.Size = new System.Drawing.Size(404, 21);
            this.fiDescription.TabIndex = 6;
            this.fiDescription.Value = "";
            // 
            // fiComputer
            // 
            this.fiComputer.DisplayValue = "Computer:";
            this.fiComputer.IsEnabled = false;
            this.fiComputer.Location = new System.Drawing.Point(6, 155);
            this.fiComputer.Name = "fiComputer";
            this.fiComputer.Size = new System.Drawing.Size(404, 21);
            this.fiComputer.TabIndex = 5;
            this.fiComputer.Value = "";
            // 
            // fiUser
            // 
            this.fiUser.DisplayValue = "User:";
            this.fiUser.IsEnabled = false;
            this.fiUser.Location = new System.Drawing.Point(6, 128);
            this.fiUser.Name = "fiUser";
            this.fiUser.Size = new System.Drawing.Size(404, 21);
            this.fiUser.TabIndex = 0;
            this.fiUser.Value = "";
            // 
            // fiEventCode
            // 
            this.fiEventCode.DisplayValue = "Event Code:";
            this.fiEventCode.IsEnabled = false;
            this.fiEventCode.Location = new System.Drawing.Point(6, 101);
            this.fiEventCode.Name = "fiEventCode";
            this.fiEventCode.Size = new System.Drawing.Size(404, 21);
            this.fiEventCode.TabIndex = 0;
            this.fiEventCode.Value = "";
            // 
            // fiCategory
            // 
            this.fiCategory.DisplayValue = "Category:";
            this.fiCategory.IsEnabled = false;
            this.fiCategory.Location = new System.Drawing.Point(6, 74);
            this.fiCategory.Name = "fiCategory";
            this.fiCategory.Size = new System.Drawing.Size(404, 21);
            this.fiCategory.TabIndex = 0;
            this.fiCategory.Value = "";
            // 
            // fiSource
            // 
            this.fiSource.DisplayValue = "Source:";
            this.fiSource.IsEnabled = false;
            this.fiSource.Location = new System.Drawing.Point(6, 47);
            this.fiSource.Name = "fiSource";
            this.fiSource.Size = new System.Drawing.Size(404, 21);
            this.fiSource.TabIndex = 0;
            this.fiSource.Value = "";
            // 
            // fiType
            // 
            this.fiType.DisplayValue = "Type:";
            this.fiType.IsEnabled = false;
            this.fiType.Location = new System.Drawing.Point(7, 20);
            this.fiType.Name = "fiType";
            this.fiType.Size = new System.Drawing.Size(403, 21);
            this.fiType.TabIndex = 0;
            this.fiType.Value = "";
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new System.Drawing.Point(4, 16);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new System.Drawing.Size(210, 24);
            this.ucHostNameList1.TabIndex = 3;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new System.Drawing.Point(4, 42);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "";
            this.userControlCredentials1.Size = new System.Drawing.Size(210, 60);
            this.userControlCredentials1.TabIndex = 4;
            this.userControlCredentials1.UserName = "";
            // 
            // lblTimeInPast
            // 
            this.lblTimeInPast.AutoSize = true;
            this.lblTimeInPast.Location = new System.Drawing.Point(5, 136);
            this.lblTimeInPast.Name = "lblTimeInPast";
            this.lblTimeInPast.Size = new System.Drawing.Size(111, 13);
            this.lblTimeInPast.TabIndex = 6;
            this.lblTimeInPast.Text = "Events not older than:";
            // 
            // userControlTimeout1
            // 
            this.userControlTimeout1.Duration = System.TimeSpan.Parse("00:00:00");
            this.userControlTimeout1.DurationInSeconds = 0;
            this.userControlTimeout1.Location = new System.Drawing.Point(140, 130);
            this.userControlTimeout1.Name = "userControlTimeout1";
            this.userControlTimeout1.Size = new System.Drawing.Size(136, 36);
            this.userControlTimeout1.TabIndex = 7;
            // 
            // FormGetWindowEventLogs
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.ClientSize = new System.Drawing.Size(459, 552);
            this.Name = "FormGetWindowEventLogs";
            this.Load += new System.EventHandler(this.FormGetWindowEventLogs_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.gbFilters.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.ComboBox cbEventType;
        private System.Windows.Forms.Label lblEventType;
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;
        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;
        private System.Windows.Forms.GroupBox gbFilters;
        private ActivityLibraryUserControls.UserControlFilterItem fiSource;
        private ActivityLibraryUserControls.UserControlFilterItem fiType;
        private ActivityLibraryUserControls.UserControlFilterItem fiDescription;
        private ActivityLibraryUserControls.UserControlFilterItem fiComputer;
        private ActivityLibraryUserControls.UserControlFilterItem fiUser;
        private ActivityLibraryUserControls.UserControlFilterItem fiEventCode;
        private ActivityLibraryUserControls.UserControlFilterItem fiCategory;
        private System.Windows.Forms.Label lblTimeInPast;
        private ActivityLibraryUserControls.UserControlTimeout userControlTimeout1;
    }
}
