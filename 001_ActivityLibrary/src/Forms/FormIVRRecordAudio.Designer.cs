namespace ActivityLibrary.Forms
{
    partial class FormIVRRecordAudio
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
            this.ucivrCallSessionSelector1 = new ActivityLibraryUserControls.UCIVRCallSessionSelector();
            this.gbStopRecordingOnDigits = new System.Windows.Forms.GroupBox();
            this.ucSelectedDTMFDigits1 = new ActivityLibraryUserControls.UCSelectedDTMFDigits();
            this.gbSettings.SuspendLayout();
            this.gbStopRecordingOnDigits.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.gbStopRecordingOnDigits);
            this.gbSettings.Controls.Add(this.ucivrCallSessionSelector1);
            this.gbSettings.Size = new System.Drawing.Size(401, 168);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // ucivrCallSessionSelector1
            // 
            this.ucivrCallSessionSelector1.Location = new System.Drawing.Point(6, 20);
            this.ucivrCallSessionSelector1.Name = "ucivrCallSessionSelector1";
            this.ucivrCallSessionSelector1.SelectedCallSessionName = "";
            this.ucivrCallSessionSelector1.Size = new System.Drawing.Size(319, 31);
            this.ucivrCallSessionSelector1.TabIndex = 0;
            // 
            // gbStopRecordingOnDigits
            // 
            this.gbStopRecordingOnDigits.Controls.Add(this.ucSelectedDTMFDigits1);
            this.gbStopRecordingOnDigits.Location = new System.Drawing.Point(7, 58);
            this.gbStopRecordingOnDigits.Name = "gbStopRecordingOnDigits";
            this.gbStopRecordingOnDigits.Size = new System.Drawing.Size(388, 100);
            this.gbStopRecordingOnDigits.TabIndex = 1;
            this.gbStopRecordingOnDigits.TabStop = false;
            this.gbStopRecordingOnDigits.Text = "Stop Recording when one of the following digits is pressed (optional)";
            // 
            // ucSelectedDTMFDigits1
            // 
            this.ucSelectedDTMFDigits1.Location = new System.Drawing.Point(24, 32);
            this.ucSelectedDTMFDigits1.Name = "ucSelectedDTMFDigits1";
            this.ucSelectedDTMFDigits1.SelectedDigits = "";
            this.ucSelectedDTMFDigits1.Size = new System.Drawing.Size(334, 46);
            this.ucSelectedDTMFDigits1.TabIndex = 0;
            // 
            // FormIVRRecordAudio
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(416, 332);
            this.Name = "FormIVRRecordAudio";
            this.Text = "FormIVRRecordAudio";
            this.Load += new System.EventHandler(this.FormIVRRecordAudio_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbStopRecordingOnDigits.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private ActivityLibraryUserControls.UCIVRCallSessionSelector ucivrCallSessionSelector1;
        private System.Windows.Forms.GroupBox gbStopRecordingOnDigits;
        private ActivityLibraryUserControls.UCSelectedDTMFDigits ucSelectedDTMFDigits1;
    }
}
