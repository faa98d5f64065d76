using System.ComponentModel;
using System.Windows.Forms;
using ActivityLibrary.BuilderResources;

namespace ActivityLibrary.Forms
{
    partial class FormIVRMakeCall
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
            ucCommunicationDestination = new ActivityLibraryUserControls.UCCommunicateDestiantion();
            lblTTL = new System.Windows.Forms.Label();
            txtTTL = new System.Windows.Forms.MaskedTextBox();
            cbRecordSession = new System.Windows.Forms.CheckBox();
            lblRecordSession = new System.Windows.Forms.Label();
            gbSettings.SuspendLayout();
            SuspendLayout();
            // 
            // gbSettings
            // 
            gbSettings.Controls.Add(lblRecordSession);
            gbSettings.Controls.Add(cbRecordSession);
            gbSettings.Controls.Add(txtTTL);
            gbSettings.Controls.Add(lblTTL);
            gbSettings.Controls.Add(ucCommunicationDestination);
            gbSettings.Size = new System.Drawing.Size(430, 192);
            // 
            // btnOk
            // 
            btnOk.Click += new System.EventHandler(btnOk_Click);
            // 
            // ucCommunicationDestination
            // 
            ucCommunicationDestination.DestinationType = ActivityLibraryCommonUiInfrastructure.Enums.DestinationTypes.Operator;
            ucCommunicationDestination.EnableGroupSelect = false;
            ucCommunicationDestination.Location = new System.Drawing.Point(11, 20);
            ucCommunicationDestination.Name = "ucCommunicationDestination";
            ucCommunicationDestination.RecipientId = 0;
            ucCommunicationDestination.RecipientName = "";
            ucCommunicationDestination.ShiftLevel = "1";
            ucCommunicationDestination.Size = new System.Drawing.Size(413, 109);
            ucCommunicationDestination.TabIndex = 0;
            // 
            // lblTTL
            // 
            lblTTL.AutoSize = true;
            lblTTL.Location = new System.Drawing.Point(11, 142);
            lblTTL.Name = "lblTTL";
            lblTTL.Size = new System.Drawing.Size(120, 13);
            lblTTL.TabIndex = 1;
            lblTTL.Text = "Session Maximum Time:";
            // 
            // txtTTL
            // 
            txtTTL.Location = new System.Drawing.Point(137, 139);
            txtTTL.Mask = "00:00:00";
            txtTTL.Name = "txtTTL";
            txtTTL.Size = new System.Drawing.Size(66, 20);
            txtTTL.TabIndex = 3;
            txtTTL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            txtTTL.TypeValidationCompleted += new System.Windows.Forms.TypeValidationEventHandler(txtTTL_TypeValidationCompleted);
            // 
            // cbRecordSession
            // 
            cbRecordSession.AutoSize = true;
            cbRecordSession.Location = new System.Drawing.Point(137, 169);
            cbRecordSession.Name = "cbRecordSession";
            cbRecordSession.Size = new System.Drawing.Size(15, 14);
            cbRecordSession.TabIndex = 4;
            cbRecordSession.UseVisualStyleBackColor = true;
            // 
            // lblRecordSession
            // 
            lblRecordSession.AutoSize = true;
            lblRecordSession.Location = new System.Drawing.Point(14, 169);
            lblRecordSession.Name = "lblRecordSession";
            lblRecordSession.Size = new System.Drawing.Size(85, 13);
            lblRecordSession.TabIndex = 5;
            lblRecordSession.Text = "Record Session:";
            // 
            // FormIVRMakeCall
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(445, 356);
            Name = "FormIVRMakeCall";
            Text = "FormStartIVRSession";
            Load += new System.EventHandler(FormIVRMakeCall_Load);
            gbSettings.ResumeLayout(false);
            gbSettings.PerformLayout();
            ResumeLayout(false);
            PerformLayout();

        }

        #endregion

        private ActivityLibraryUserControls.UCCommunicateDestiantion ucCommunicationDestination;
        private System.Windows.Forms.Label lblTTL;
        private System.Windows.Forms.MaskedTextBox txtTTL;
        private System.Windows.Forms.Label lblRecordSession;
        private System.Windows.Forms.CheckBox cbRecordSession;
    }

}
