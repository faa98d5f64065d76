namespace ActivityLibrary
{
    partial class FormClearDisplayedIncident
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
            this.ucIncidentType1 = new ActivityLibraryUserControls.UCIncidentType();
            this.ucIncidentInformationWithEvent1 = new ActivityLibraryUserControls.UCIncidentInformationWithEvent();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.ucIncidentInformationWithEvent1);
            this.gbSettings.Controls.Add(this.ucIncidentType1);
            this.gbSettings.Size = new System.Drawing.Size(379, 177);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // ucIncidentType1
            // 
            this.ucIncidentType1.Cursor = System.Windows.Forms.Cursors.Default;
            this.ucIncidentType1.IncidentType = 0;
            this.ucIncidentType1.IsEnabled = true;
            this.ucIncidentType1.Location = new System.Drawing.Point(4, 19);
            this.ucIncidentType1.Name = "ucIncidentType1";
            this.ucIncidentType1.Size = new System.Drawing.Size(367, 63);
            this.ucIncidentType1.TabIndex = 0;
            this.ucIncidentType1.IncidentTypeChanged += new System.EventHandler(this.ucIncidentType1_IncidentTypeChanged);
            // 
            // ucIncidentInformationWithEvent1
            // 
            this.ucIncidentInformationWithEvent1.Cursor = System.Windows.Forms.Cursors.Default;
            this.ucIncidentInformationWithEvent1.IncidentClassificationValue = null;
            this.ucIncidentInformationWithEvent1.IncidentNameValue = null;
            this.ucIncidentInformationWithEvent1.IncidentEvent = "";
            this.ucIncidentInformationWithEvent1.IncidentType = 0;
            this.ucIncidentInformationWithEvent1.IsEnabled = true;
            this.ucIncidentInformationWithEvent1.Location = new System.Drawing.Point(10, 88);
            this.ucIncidentInformationWithEvent1.Name = "ucIncidentInformationWithEvent1";
            this.ucIncidentInformationWithEvent1.Size = new System.Drawing.Size(361, 84);
            this.ucIncidentInformationWithEvent1.TabIndex = 1;
            // 
            // FormClearDisplayedIncident
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(394, 315);
            this.Name = "FormClearDisplayedIncident";
            this.Text = "FormClearDisplayedIncident";
            this.Load += new System.EventHandler(this.FormClearDisplayedIncident_Load);
            this.gbSettings.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private ActivityLibraryUserControls.UCIncidentType ucIncidentType1;
        private ActivityLibraryUserControls.UCIncidentInformationWithEvent ucIncidentInformationWithEvent1;

    }
}
