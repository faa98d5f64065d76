namespace ActivityLibrary.Forms
{
    partial class FormIVRPlayAudio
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
            this.ucivrCallSessionSelector1 = new ActivityLibraryUserControls.UCIVRCallSessionSelector();
            this.ucBaseCommunicateMessage1 = new ActivityLibraryUserControls.UCBaseCommunicateMessage();
            this.cbWaitForPlaybackToEnd = new System.Windows.Forms.CheckBox();
            this.gbPlayFor = new System.Windows.Forms.GroupBox();
            this.rbOnce = new System.Windows.Forms.RadioButton();
            this.rbInfine = new System.Windows.Forms.RadioButton();
            this.gbSettings.SuspendLayout();
            this.gbPlayFor.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.gbPlayFor);
            this.gbSettings.Controls.Add(this.ucBaseCommunicateMessage1);
            this.gbSettings.Controls.Add(this.ucivrCallSessionSelector1);
            this.gbSettings.Size = new System.Drawing.Size(416, 351);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // ucivrCallSessionSelector1
            // 
            this.ucivrCallSessionSelector1.Location = new System.Drawing.Point(5, 20);
            this.ucivrCallSessionSelector1.Name = "ucivrCallSessionSelector1";
            this.ucivrCallSessionSelector1.SelectedCallSessionName = "";
            this.ucivrCallSessionSelector1.Size = new System.Drawing.Size(319, 31);
            this.ucivrCallSessionSelector1.TabIndex = 0;
            // 
            // ucBaseCommunicateMessage1
            // 
            this.ucBaseCommunicateMessage1.IsMsgBodyEnabled = false;
            this.ucBaseCommunicateMessage1.IsMsgSubjectEnabled = false;
            this.ucBaseCommunicateMessage1.IsVoiceRecordVisible = true;
            this.ucBaseCommunicateMessage1.Location = new System.Drawing.Point(3, 58);
            this.ucBaseCommunicateMessage1.MessageType = ActivityLibraryCommonUiInfrastructure.Enums.MessageTypes.OpenMessage;
            this.ucBaseCommunicateMessage1.MsgBody = "";
            this.ucBaseCommunicateMessage1.MsgSubject = "";
            this.ucBaseCommunicateMessage1.MsgTemplateName = "";
            this.ucBaseCommunicateMessage1.IsSendRNVisible = false;
            this.ucBaseCommunicateMessage1.Name = "ucBaseCommunicateMessage1";
            this.ucBaseCommunicateMessage1.Size = new System.Drawing.Size(394, 208);
            this.ucBaseCommunicateMessage1.TabIndex = 1;
            // 
            // cbWaitForPlaybackToEnd
            // 
            this.cbWaitForPlaybackToEnd.AutoSize = true;
            this.cbWaitForPlaybackToEnd.Location = new System.Drawing.Point(245, 94);
            this.cbWaitForPlaybackToEnd.Name = "cbWaitForPlaybackToEnd";
            this.cbWaitForPlaybackToEnd.Size = new System.Drawing.Size(142, 17);
            this.cbWaitForPlaybackToEnd.TabIndex = 3;
            this.cbWaitForPlaybackToEnd.Text = "Wait for playback to end";
            this.cbWaitForPlaybackToEnd.UseVisualStyleBackColor = true;
            // 
            // gbPlayFor
            // 
            this.gbPlayFor.Controls.Add(this.rbOnce);
            this.gbPlayFor.Controls.Add(this.rbInfine);
            this.gbPlayFor.Location = new System.Drawing.Point(12, 273);
            this.gbPlayFor.Name = "gbPlayFor";
            this.gbPlayFor.Size = new System.Drawing.Size(390, 72);
            this.gbPlayFor.TabIndex = 2;
            this.gbPlayFor.TabStop = false;
            this.gbPlayFor.Text = "Play for";
            // 
            // rbOnce
            // 
            this.rbOnce.AutoSize = true;
            this.rbOnce.Location = new System.Drawing.Point(6, 48);
            this.rbOnce.Name = "rbOnce";
            this.rbOnce.Size = new System.Drawing.Size(67, 17);
            this.rbOnce.TabIndex = 0;
            this.rbOnce.Text = "One time";
            this.rbOnce.UseVisualStyleBackColor = true;
            // 
            // rbInfine
            // 
            this.rbInfine.AutoSize = true;
            this.rbInfine.Checked = true;
            this.rbInfine.Location = new System.Drawing.Point(7, 20);
            this.rbInfine.Name = "rbInfine";
            this.rbInfine.Size = new System.Drawing.Size(83, 17);
            this.rbInfine.TabIndex = 0;
            this.rbInfine.TabStop = true;
            this.rbInfine.Text = "Infinite times";
            this.rbInfine.UseVisualStyleBackColor = true;
            this.rbInfine.CheckedChanged += new System.EventHandler(this.rbInfine_CheckedChanged);
            // 
            // FormIVRPlayAudio
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(431, 515);
            this.Controls.Add(this.cbWaitForPlaybackToEnd);
            this.Name = "FormIVRPlayAudio";
            this.Text = "FormIVRMakeCall";
            this.Load += new System.EventHandler(this.FormIVRPlayAudio_Load);
            this.Controls.SetChildIndex(this.cbWaitForPlaybackToEnd, 0);
            this.Controls.SetChildIndex(this.gbSettings, 0);
            this.gbSettings.ResumeLayout(false);
            this.gbPlayFor.ResumeLayout(false);
            this.gbPlayFor.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private ActivityLibraryUserControls.UCBaseCommunicateMessage ucBaseCommunicateMessage1;
        private ActivityLibraryUserControls.UCIVRCallSessionSelector ucivrCallSessionSelector1;
        private System.Windows.Forms.CheckBox cbWaitForPlaybackToEnd;
        private System.Windows.Forms.GroupBox gbPlayFor;
        private System.Windows.Forms.RadioButton rbOnce;
        private System.Windows.Forms.RadioButton rbInfine;
    }
}
