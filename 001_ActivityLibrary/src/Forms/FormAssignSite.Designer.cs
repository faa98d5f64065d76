namespace ActivityLibrary.Forms
{
    partial class FormAssignSite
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
			this.ucSiteNameList1 = new ActivityLibraryUserControls.UCSiteNameList();
            this.userControlIncidentSelection1 = new ActivityLibraryUserControls.UserControlIncidentSelection();
            this.gbSettings.SuspendLayout();
            this.ucSiteNameList1.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.userControlIncidentSelection1);
            this.gbSettings.Controls.Add(this.ucSiteNameList1);
            this.gbSettings.Size = new System.Drawing.Size(492, 280);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(506, 105);
            // 
            // ucSiteNameList1
            // 
			this.ucSiteNameList1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
			this.ucSiteNameList1.Location = new System.Drawing.Point(4, 244);
			this.ucSiteNameList1.Name = "ucSiteNameList1";
			this.ucSiteNameList1.SiteId = -1;
			this.ucSiteNameList1.SiteName = "0";
			this.ucSiteNameList1.Size = new System.Drawing.Size(304, 21);
			this.ucSiteNameList1.SplitterDistance = 97;
			this.ucSiteNameList1.TabIndex = 0;
			this.ucSiteNameList1.Title = "Site name:";
			// 
			// userControlIncidentSelection1
			// 
			this.userControlIncidentSelection1.IncidentClassification = -1;
			this.userControlIncidentSelection1.IncidentNameNumber = -1;
			this.userControlIncidentSelection1.IncidentNumber = -1;
			this.userControlIncidentSelection1.IncidentType = 0;
			this.userControlIncidentSelection1.Location = new System.Drawing.Point(7, 20);
			this.userControlIncidentSelection1.Name = "userControlIncidentSelection1";
			this.userControlIncidentSelection1.Size = new System.Drawing.Size(481, 218);
			this.userControlIncidentSelection1.TabIndex = 1;
			// 
			// FormAssignSite
			// 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(507, 418);
			this.Name = "FormAssignSite";
			this.Text = "FormWriteFile";
			this.Load += new System.EventHandler(this.FormAssignSite_Load);
			this.gbSettings.ResumeLayout(false);
            this.ucSiteNameList1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

		private ActivityLibraryUserControls.UCSiteNameList ucSiteNameList1;
        private ActivityLibraryUserControls.UserControlIncidentSelection userControlIncidentSelection1;
    }
}
