namespace ActivityLibraryUserControls
{
    partial class UCRecognitionParameter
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

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.gbRecognitionParameters = new System.Windows.Forms.GroupBox();
            this.barNoInputTimeout = new ActivityLibraryUserControls.UCParameterBar();
            this.lblNoInputTimeout = new Infragistics.Win.Misc.UltraLabel();
            this.barSpeechIncompleteTimeout = new ActivityLibraryUserControls.UCParameterBar();
            this.lblSpeechIncompleteTimeout = new Infragistics.Win.Misc.UltraLabel();
            this.barSpeechCompleteTimeout = new ActivityLibraryUserControls.UCParameterBar();
            this.lblSpeechCompleteTimeout = new Infragistics.Win.Misc.UltraLabel();
            this.barRecognitionTimeout = new ActivityLibraryUserControls.UCParameterBar();
            this.lblRecognitionTimeout = new Infragistics.Win.Misc.UltraLabel();
            this.barSensitivityLevel = new ActivityLibraryUserControls.UCParameterBar();
            this.ultraLabel1 = new Infragistics.Win.Misc.UltraLabel();
            this.barConfidenceThreshold = new ActivityLibraryUserControls.UCParameterBar();
            this.lblConfidenceThershold = new Infragistics.Win.Misc.UltraLabel();
            this.gbRecognitionParameters.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbRecognitionParameters
            // 
            this.gbRecognitionParameters.Controls.Add(this.lblConfidenceThershold);
            this.gbRecognitionParameters.Controls.Add(this.ultraLabel1);
            this.gbRecognitionParameters.Controls.Add(this.lblRecognitionTimeout);
            this.gbRecognitionParameters.Controls.Add(this.lblSpeechCompleteTimeout);
            this.gbRecognitionParameters.Controls.Add(this.lblSpeechIncompleteTimeout);
            this.gbRecognitionParameters.Controls.Add(this.lblNoInputTimeout);
            this.gbRecognitionParameters.Controls.Add(this.barConfidenceThreshold);
            this.gbRecognitionParameters.Controls.Add(this.barSensitivityLevel);
            this.gbRecognitionParameters.Controls.Add(this.barRecognitionTimeout);
            this.gbRecognitionParameters.Controls.Add(this.barSpeechCompleteTimeout);
            this.gbRecognitionParameters.Controls.Add(this.barSpeechIncompleteTimeout);
            this.gbRecognitionParameters.Controls.Add(this.barNoInputTimeout);
            this.gbRecognitionParameters.Location = new System.Drawing.Point(4, 3);
            this.gbRecognitionParameters.Name = "gbRecognitionParameters";
            this.gbRecognitionParameters.Size = new System.Drawing.Size(649, 254);
            this.gbRecognitionParameters.TabIndex = 0;
            this.gbRecognitionParameters.TabStop = false;
            this.gbRecognitionParameters.Text = "Recognition Parameters";
            // 
            // barNoInputTimeout
            // 
            this.barNoInputTimeout.CurrentValue = 0;
            this.barNoInputTimeout.HelpText = "";
            this.barNoInputTimeout.Location = new System.Drawing.Point(124, 21);
            this.barNoInputTimeout.MaxValue = 100;
            this.barNoInputTimeout.MinValue = 0;
            this.barNoInputTimeout.Name = "barNoInputTimeout";
            this.barNoInputTimeout.ScaleText = "x0.1 second";
            this.barNoInputTimeout.Size = new System.Drawing.Size(499, 32);
            this.barNoInputTimeout.TabIndex = 0;
            // 
            // lblNoInputTimeout
            // 
            this.lblNoInputTimeout.Appearance.TextHAlignAsString = "Left";
            this.lblNoInputTimeout.Appearance.TextVAlignAsString = "Middle";
            this.lblNoInputTimeout.Location = new System.Drawing.Point(7, 21);
            this.lblNoInputTimeout.Name = "lblNoInputTimeout";
            this.lblNoInputTimeout.Size = new System.Drawing.Size(100, 32);
            this.lblNoInputTimeout.TabIndex = 1;
            this.lblNoInputTimeout.Text = "No Input Timeout";
            // 
            // barSpeechIncompleteTimeout
            // 
            this.barSpeechIncompleteTimeout.CurrentValue = 0;
            this.barSpeechIncompleteTimeout.HelpText = "";
            this.barSpeechIncompleteTimeout.Location = new System.Drawing.Point(124, 59);
            this.barSpeechIncompleteTimeout.MaxValue = 100;
            this.barSpeechIncompleteTimeout.MinValue = 0;
            this.barSpeechIncompleteTimeout.Name = "barSpeechIncompleteTimeout";
            this.barSpeechIncompleteTimeout.ScaleText = "x0.1 second";
            this.barSpeechIncompleteTimeout.Size = new System.Drawing.Size(499, 32);
            this.barSpeechIncompleteTimeout.TabIndex = 0;
            // 
            // lblSpeechIncompleteTimeout
            // 
            this.lblSpeechIncompleteTimeout.Appearance.TextHAlignAsString = "Left";
            this.lblSpeechIncompleteTimeout.Appearance.TextVAlignAsString = "Middle";
            this.lblSpeechIncompleteTimeout.Location = new System.Drawing.Point(7, 59);
            this.lblSpeechIncompleteTimeout.Name = "lblSpeechIncompleteTimeout";
            this.lblSpeechIncompleteTimeout.Size = new System.Drawing.Size(111, 32);
            this.lblSpeechIncompleteTimeout.TabIndex = 1;
            this.lblSpeechIncompleteTimeout.Text = "Speech Incomplete Timeout";
            // 
            // barSpeechCompleteTimeout
            // 
            this.barSpeechCompleteTimeout.CurrentValue = 0;
            this.barSpeechCompleteTimeout.HelpText = "";
            this.barSpeechCompleteTimeout.Location = new System.Drawing.Point(124, 97);
            this.barSpeechCompleteTimeout.MaxValue = 100;
            this.barSpeechCompleteTimeout.MinValue = 0;
            this.barSpeechCompleteTimeout.Name = "barSpeechCompleteTimeout";
            this.barSpeechCompleteTimeout.ScaleText = "x0.1 second";
            this.barSpeechCompleteTimeout.Size = new System.Drawing.Size(499, 32);
            this.barSpeechCompleteTimeout.TabIndex = 0;
            // 
            // lblSpeechCompleteTimeout
            // 
            this.lblSpeechCompleteTimeout.Appearance.TextHAlignAsString = "Left";
            this.lblSpeechCompleteTimeout.Appearance.TextVAlignAsString = "Middle";
            this.lblSpeechCompleteTimeout.Location = new System.Drawing.Point(7, 97);
            this.lblSpeechCompleteTimeout.Name = "lblSpeechCompleteTimeout";
            this.lblSpeechCompleteTimeout.Size = new System.Drawing.Size(111, 32);
            this.lblSpeechCompleteTimeout.TabIndex = 1;
            this.lblSpeechCompleteTimeout.Text = "Speech Complete Timeout";
            // 
            // barRecognitionTimeout
            // 
            this.barRecognitionTimeout.CurrentValue = 0;
            this.barRecognitionTimeout.HelpText = "";
            this.barRecognitionTimeout.Location = new System.Drawing.Point(124, 135);
            this.barRecognitionTimeout.MaxValue = 100;
            this.barRecognitionTimeout.MinValue = 0;
            this.barRecognitionTimeout.Name = "barRecognitionTimeout";
            this.barRecognitionTimeout.ScaleText = "x0.1 second";
            this.barRecognitionTimeout.Size = new System.Drawing.Size(499, 32);
            this.barRecognitionTimeout.TabIndex = 0;
            // 
            // lblRecognitionTimeout
            // 
            this.lblRecognitionTimeout.Appearance.TextHAlignAsString = "Left";
            this.lblRecognitionTimeout.Appearance.TextVAlignAsString = "Middle";
            this.lblRecognitionTimeout.Location = new System.Drawing.Point(7, 135);
            this.lblRecognitionTimeout.Name = "lblRecognitionTimeout";
            this.lblRecognitionTimeout.Size = new System.Drawing.Size(111, 32);
            this.lblRecognitionTimeout.TabIndex = 1;
            this.lblRecognitionTimeout.Text = "Recognition Timeout";
            // 
            // barSensitivityLevel
            // 
            this.barSensitivityLevel.CurrentValue = 0;
            this.barSensitivityLevel.HelpText = "";
            this.barSensitivityLevel.Location = new System.Drawing.Point(124, 173);
            this.barSensitivityLevel.MaxValue = 100;
            this.barSensitivityLevel.MinValue = 0;
            this.barSensitivityLevel.Name = "barSensitivityLevel";
            this.barSensitivityLevel.ScaleText = "%";
            this.barSensitivityLevel.Size = new System.Drawing.Size(499, 32);
            this.barSensitivityLevel.TabIndex = 0;
            // 
            // ultraLabel1
            // 
            this.ultraLabel1.Appearance.TextHAlignAsString = "Left";
            this.ultraLabel1.Appearance.TextVAlignAsString = "Middle";
            this.ultraLabel1.Location = new System.Drawing.Point(7, 173);
            this.ultraLabel1.Name = "ultraLabel1";
            this.ultraLabel1.Size = new System.Drawing.Size(111, 32);
            this.ultraLabel1.TabIndex = 1;
            this.ultraLabel1.Text = "Sensitivity Level";
            // 
            // barConfidenceThreshold
            // 
            this.barConfidenceThreshold.CurrentValue = 0;
            this.barConfidenceThreshold.HelpText = "";
            this.barConfidenceThreshold.Location = new System.Drawing.Point(124, 211);
            this.barConfidenceThreshold.MaxValue = 100;
            this.barConfidenceThreshold.MinValue = 0;
            this.barConfidenceThreshold.Name = "barConfidenceThershold";
            this.barConfidenceThreshold.ScaleText = "%";
            this.barConfidenceThreshold.Size = new System.Drawing.Size(499, 32);
            this.barConfidenceThreshold.TabIndex = 0;
            // 
            // lblConfidenceThershold
            // 
            this.lblConfidenceThershold.Appearance.TextHAlignAsString = "Left";
            this.lblConfidenceThershold.Appearance.TextVAlignAsString = "Middle";
            this.lblConfidenceThershold.Location = new System.Drawing.Point(7, 211);
            this.lblConfidenceThershold.Name = "lblConfidenceThershold";
            this.lblConfidenceThershold.Size = new System.Drawing.Size(111, 32);
            this.lblConfidenceThershold.TabIndex = 1;
            this.lblConfidenceThershold.Text = "Confidence Thershold";
            // 
            // UCRecognitionParameter
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.gbRecognitionParameters);
            this.Name = "UCRecognitionParameter";
            this.Size = new System.Drawing.Size(656, 263);
            this.Load += new System.EventHandler(this.UCRecognitionParameter_Load);
            this.gbRecognitionParameters.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox gbRecognitionParameters;
        private UCParameterBar barNoInputTimeout;
        private Infragistics.Win.Misc.UltraLabel lblNoInputTimeout;
        private Infragistics.Win.Misc.UltraLabel ultraLabel1;
        private Infragistics.Win.Misc.UltraLabel lblRecognitionTimeout;
        private Infragistics.Win.Misc.UltraLabel lblSpeechCompleteTimeout;
        private Infragistics.Win.Misc.UltraLabel lblSpeechIncompleteTimeout;
        private UCParameterBar barSensitivityLevel;
        private UCParameterBar barRecognitionTimeout;
        private UCParameterBar barSpeechCompleteTimeout;
        private UCParameterBar barSpeechIncompleteTimeout;
        private Infragistics.Win.Misc.UltraLabel lblConfidenceThershold;
        private UCParameterBar barConfidenceThreshold;
    }
}
