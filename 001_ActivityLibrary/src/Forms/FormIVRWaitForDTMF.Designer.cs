namespace ActivityLibrary.Forms
{
    partial class FormIVRWaitForDTMF
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.GroupBox gbValidDigits;
        private ActivityLibraryUserControls.UCSelectedDTMFDigits ucValidDigits;
        private ActivityLibraryUserControls.UCIVRCallSessionSelector ucivrCallSessionSelector1;
        private System.Windows.Forms.GroupBox gbWaitFor;
        private System.Windows.Forms.Label lblNumberOfDigits;
        private System.Windows.Forms.NumericUpDown numNumberOfDigits;
        private System.Windows.Forms.RadioButton rbNumDigits;
        private System.Windows.Forms.CheckBox cbStopPlaying;
        private ActivityLibraryUserControls.UCSelectedDTMFDigits ucTerminatingDigits;
        private System.Windows.Forms.RadioButton rbTerminatingDigits;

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
            this.ucivrCallSessionSelector1 = new ActivityLibraryUserControls.UCIVRCallSessionSelector();
            this.gbValidDigits = new System.Windows.Forms.GroupBox();
            this.ucValidDigits = new ActivityLibraryUserControls.UCSelectedDTMFDigits();
            this.gbWaitFor = new System.Windows.Forms.GroupBox();
            this.ucTerminatingDigits = new ActivityLibraryUserControls.UCSelectedDTMFDigits();
            this.rbTerminatingDigits = new System.Windows.Forms.RadioButton();
            this.lblNumberOfDigits = new System.Windows.Forms.Label();
            this.numNumberOfDigits = new System.Windows.Forms.NumericUpDown();
            this.rbNumDigits = new System.Windows.Forms.RadioButton();
            this.cbStopPlaying = new System.Windows.Forms.CheckBox();
            this.gbSettings.SuspendLayout();
            this.gbValidDigits.SuspendLayout();
            this.gbWaitFor.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numNumberOfDigits)).BeginInit();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.cbStopPlaying);
            this.gbSettings.Controls.Add(this.gbWaitFor);
            this.gbSettings.Controls.Add(this.gbValidDigits);
            this.gbSettings.Controls.Add(this.ucivrCallSessionSelector1);
            this.gbSettings.Size = new System.Drawing.Size(350, 330);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // ucivrCallSessionSelector1
            // 
            this.ucivrCallSessionSelector1.Location = new System.Drawing.Point(7, 20);
            this.ucivrCallSessionSelector1.Name = "ucivrCallSessionSelector1";
            this.ucivrCallSessionSelector1.SelectedCallSessionName = "";
            this.ucivrCallSessionSelector1.Size = new System.Drawing.Size(325, 31);
            this.ucivrCallSessionSelector1.TabIndex = 0;
            // 
            // gbValidDigits
            // 
            this.gbValidDigits.Controls.Add(this.ucValidDigits);
            this.gbValidDigits.Location = new System.Drawing.Point(7, 58);
            this.gbValidDigits.Name = "gbValidDigits";
            this.gbValidDigits.Size = new System.Drawing.Size(337, 75);
            this.gbValidDigits.TabIndex = 1;
            this.gbValidDigits.TabStop = false;
            this.gbValidDigits.Text = "Valid Digits";
            // 
            // ucValidDigits
            // 
            this.ucValidDigits.Location = new System.Drawing.Point(7, 20);
            this.ucValidDigits.Name = "ucValidDigits";
            this.ucValidDigits.SelectedDigits = "";
            this.ucValidDigits.Size = new System.Drawing.Size(318, 47);
            this.ucValidDigits.TabIndex = 0;
            // 
            // gbWaitFor
            // 
            this.gbWaitFor.Controls.Add(this.ucTerminatingDigits);
            this.gbWaitFor.Controls.Add(this.rbTerminatingDigits);
            this.gbWaitFor.Controls.Add(this.lblNumberOfDigits);
            this.gbWaitFor.Controls.Add(this.numNumberOfDigits);
            this.gbWaitFor.Controls.Add(this.rbNumDigits);
            this.gbWaitFor.Location = new System.Drawing.Point(7, 140);
            this.gbWaitFor.Name = "gbWaitFor";
            this.gbWaitFor.Size = new System.Drawing.Size(337, 142);
            this.gbWaitFor.TabIndex = 2;
            this.gbWaitFor.TabStop = false;
            this.gbWaitFor.Text = "Wait for";
            // 
            // ucTerminatingDigits
            // 
            this.ucTerminatingDigits.Location = new System.Drawing.Point(21, 80);
            this.ucTerminatingDigits.Name = "ucTerminatingDigits";
            this.ucTerminatingDigits.SelectedDigits = "";
            this.ucTerminatingDigits.Size = new System.Drawing.Size(310, 47);
            this.ucTerminatingDigits.TabIndex = 4;
            // 
            // rbTerminatingDigits
            // 
            this.rbTerminatingDigits.AutoSize = true;
            this.rbTerminatingDigits.Location = new System.Drawing.Point(11, 52);
            this.rbTerminatingDigits.Name = "rbTerminatingDigits";
            this.rbTerminatingDigits.Size = new System.Drawing.Size(190, 17);
            this.rbTerminatingDigits.TabIndex = 3;
            this.rbTerminatingDigits.TabStop = true;
            this.rbTerminatingDigits.Text = "One of the following digits received";
            this.rbTerminatingDigits.UseVisualStyleBackColor = true;
            this.rbTerminatingDigits.CheckedChanged += new System.EventHandler(this.rbTerminatingDigits_CheckedChanged);
            // 
            // lblNumberOfDigits
            // 
            this.lblNumberOfDigits.AutoSize = true;
            this.lblNumberOfDigits.Location = new System.Drawing.Point(75, 23);
            this.lblNumberOfDigits.Name = "lblNumberOfDigits";
            this.lblNumberOfDigits.Size = new System.Drawing.Size(102, 13);
            this.lblNumberOfDigits.TabIndex = 2;
            this.lblNumberOfDigits.Text = "digits to be recieved";
            // 
            // numNumberOfDigits
            // 
            this.numNumberOfDigits.BackColor = System.Drawing.SystemColors.Window;
            this.numNumberOfDigits.Location = new System.Drawing.Point(31, 19);
            this.numNumberOfDigits.Maximum = new decimal(new int[] {
            99,
            0,
            0,
            0});
            this.numNumberOfDigits.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numNumberOfDigits.Name = "numNumberOfDigits";
            this.numNumberOfDigits.ReadOnly = true;
            this.numNumberOfDigits.Size = new System.Drawing.Size(42, 20);
            this.numNumberOfDigits.TabIndex = 1;
            this.numNumberOfDigits.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // rbNumDigits
            // 
            this.rbNumDigits.AutoSize = true;
            this.rbNumDigits.Checked = true;
            this.rbNumDigits.Location = new System.Drawing.Point(11, 23);
            this.rbNumDigits.Name = "rbNumDigits";
            this.rbNumDigits.Size = new System.Drawing.Size(14, 13);
            this.rbNumDigits.TabIndex = 0;
            this.rbNumDigits.TabStop = true;
            this.rbNumDigits.UseVisualStyleBackColor = true;
            this.rbNumDigits.CheckedChanged += new System.EventHandler(this.rbNumDigits_CheckedChanged);
            // 
            // cbStopPlaying
            // 
            this.cbStopPlaying.AutoSize = true;
            this.cbStopPlaying.Checked = true;
            this.cbStopPlaying.CheckState = System.Windows.Forms.CheckState.Checked;
            this.cbStopPlaying.Location = new System.Drawing.Point(14, 298);
            this.cbStopPlaying.Name = "cbStopPlaying";
            this.cbStopPlaying.Size = new System.Drawing.Size(258, 17);
            this.cbStopPlaying.TabIndex = 3;
            this.cbStopPlaying.Text = "Stop any playing audio on first valid digit received";
            this.cbStopPlaying.UseVisualStyleBackColor = true;
            // 
            // FormIVRWaitForDTMF
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(365, 494);
            this.Name = "FormIVRWaitForDTMF";
            this.Text = "FormIVRWaitForDTMF";
            this.Load += new System.EventHandler(this.FormIVRWaitForDTMF_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.gbValidDigits.ResumeLayout(false);
            this.gbWaitFor.ResumeLayout(false);
            this.gbWaitFor.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numNumberOfDigits)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
    }
}
