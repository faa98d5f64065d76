namespace ActivityLibrary
{
    partial class FormNewIncident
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
            this.ucIncidentType1 = new ActivityLibraryUserControls.UCIncidentType();
            this.ucIncidentInformationWithEventStatus1 = new ActivityLibraryUserControls.UCIncidentInformationWithEventStatus();
            this.lblSeverity = new System.Windows.Forms.Label();
            this.ddlSeverity = new System.Windows.Forms.ComboBox();
            this.ucSiteNameList1 = new ActivityLibraryUserControls.UCSiteNameList();
            this.gbSettings.SuspendLayout();
            this.ucSiteNameList1.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.ucSiteNameList1);
            this.gbSettings.Controls.Add(this.ddlSeverity);
            this.gbSettings.Controls.Add(this.lblSeverity);
            this.gbSettings.Controls.Add(this.ucIncidentInformationWithEventStatus1);
            this.gbSettings.Controls.Add(this.ucIncidentType1);
            this.gbSettings.Size = new System.Drawing.Size(484, 270);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(498, 105);
            // 
            // ucIncidentType1
            // 
            this.ucIncidentType1.Cursor = System.Windows.Forms.Cursors.Default;
            this.ucIncidentType1.IncidentType = 0;
            this.ucIncidentType1.IsEnabled = true;
            this.ucIncidentType1.Location = new System.Drawing.Point(6, 19);
            this.ucIncidentType1.Name = "ucIncidentType1";
            this.ucIncidentType1.Size = new System.Drawing.Size(475, 63);
            this.ucIncidentType1.TabIndex = 0;
            this.ucIncidentType1.IncidentTypeChanged += new System.EventHandler(this.ucIncidentType1_IncidentTypeChanged);
            // 
            // ucIncidentInformationWithEventStatus1
            // 
            this.ucIncidentInformationWithEventStatus1.Cursor = System.Windows.Forms.Cursors.Default;
            this.ucIncidentInformationWithEventStatus1.IncidentClassificationValue = null;
            this.ucIncidentInformationWithEventStatus1.IncidentEvent = "";
            this.ucIncidentInformationWithEventStatus1.IncidentNameValue = null;
            this.ucIncidentInformationWithEventStatus1.IncidentStatusValue = null;
            this.ucIncidentInformationWithEventStatus1.IncidentType = 0;
            this.ucIncidentInformationWithEventStatus1.IsEnabled = true;
            this.ucIncidentInformationWithEventStatus1.Location = new System.Drawing.Point(15, 88);
            this.ucIncidentInformationWithEventStatus1.Name = "ucIncidentInformationWithEventStatus1";
            this.ucIncidentInformationWithEventStatus1.Size = new System.Drawing.Size(466, 116);
            this.ucIncidentInformationWithEventStatus1.TabIndex = 1;
            // 
            // lblSeverity
            // 
            this.lblSeverity.AutoSize = true;
            this.lblSeverity.Location = new System.Drawing.Point(18, 207);
            this.lblSeverity.Name = "lblSeverity";
            this.lblSeverity.Size = new System.Drawing.Size(48, 13);
            this.lblSeverity.TabIndex = 2;
            this.lblSeverity.Text = "Severity:";
            // 
            // ddlSeverity
            // 
            this.ddlSeverity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ddlSeverity.FormattingEnabled = true;
            this.ddlSeverity.Location = new System.Drawing.Point(95, 204);
            this.ddlSeverity.Name = "ddlSeverity";
            this.ddlSeverity.Size = new System.Drawing.Size(182, 21);
            this.ddlSeverity.TabIndex = 3;
            // 
            // ucSiteNameList1
            // 
            this.ucSiteNameList1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this.ucSiteNameList1.Location = new System.Drawing.Point(15, 235);
            this.ucSiteNameList1.Name = "ucSiteNameList1";
            this.ucSiteNameList1.SiteId = -1;
            this.ucSiteNameList1.SiteName = "0";
            this.ucSiteNameList1.Size = new System.Drawing.Size(262, 24);
            this.ucSiteNameList1.SplitterDistance = 75;
            this.ucSiteNameList1.TabIndex = 1;
            this.ucSiteNameList1.Title = "Site name:";
            // 
            // FormNewIncident
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(499, 408);
            this.Name = "FormNewIncident";
            this.Text = "FormNewIncident";
            this.Load += new System.EventHandler(this.FormNewIncident_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ucSiteNameList1.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private ActivityLibraryUserControls.UCIncidentType ucIncidentType1;
        private ActivityLibraryUserControls.UCIncidentInformationWithEventStatus ucIncidentInformationWithEventStatus1;
        private System.Windows.Forms.ComboBox ddlSeverity;
        private System.Windows.Forms.Label lblSeverity;
        private ActivityLibraryUserControls.UCSiteNameList ucSiteNameList1;
    }
}
