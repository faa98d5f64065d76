using System;
using System.Collections.Generic;
using System.Windows.Forms;
using ActivityLibrary.ActivityExecutorService;
using ActivityLibrary.RecognitionEngine;
using System.Drawing;
using System.Workflow.ComponentModel.Design;
using System.ComponentModel.Design;
using ActivityLibrary.Forms;
using ActivityLibrary;
using ActivityLibrary.ActivityStatus;

namespace ActivityLibrary.Forms
{
    public class FormRecognizeSpeech : FormBaseWithTimeout, ActivityLibrary.Interfaces.IValidatble
    {
        private System.ComponentModel.IContainer components = null;
        private ActivityLibraryUserControls.UCRecognitionParameter ucRecognitionParameter1;
        private Infragistics.Win.Misc.UltraLabel lbSentencesToRecognize;
        private ActivityLibraryUserControls.UCIVRCallSessionSelector ucivrCallSessionSelector1;
        private Infragistics.Win.UltraWinEditors.UltraTextEditor txtSentences;
        private Infragistics.Win.Misc.UltraLabel lblSepeatedByLines;
        private RecognizeSpeech m_activity;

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
            this.ucRecognitionParameter1 = new ActivityLibraryUserControls.UCRecognitionParameter();
            this.ucivrCallSessionSelector1 = new ActivityLibraryUserControls.UCIVRCallSessionSelector();
            this.lbSentencesToRecognize = new Infragistics.Win.Misc.UltraLabel();
            this.lblSepeatedByLines = new Infragistics.Win.Misc.UltraLabel();
            this.txtSentences = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.gbSettings.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtSentences)).BeginInit();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.txtSentences);
            this.gbSettings.Controls.Add(this.lblSepeatedByLines);
            this.gbSettings.Controls.Add(this.lbSentencesToRecognize);
            this.gbSettings.Controls.Add(this.ucivrCallSessionSelector1);
            this.gbSettings.Controls.Add(this.ucRecognitionParameter1);
            this.gbSettings.Size = new System.Drawing.Size(666, 403);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // ucRecognitionParameter1
            // 
            this.ucRecognitionParameter1.Location = new System.Drawing.Point(5, 136);
            this.ucRecognitionParameter1.Name = "ucRecognitionParameter1";
            this.ucRecognitionParameter1.Size = new System.Drawing.Size(656, 263);
            this.ucRecognitionParameter1.TabIndex = 0;
            // 
            // ucivrCallSessionSelector1
            // 
            this.ucivrCallSessionSelector1.Location = new System.Drawing.Point(5, 19);
            this.ucivrCallSessionSelector1.Name = "ucivrCallSessionSelector1";
            this.ucivrCallSessionSelector1.SelectedCallSessionName = "";
            this.ucivrCallSessionSelector1.Size = new System.Drawing.Size(319, 31);
            this.ucivrCallSessionSelector1.TabIndex = 1;
            // 
            // lbSentencesToRecognize
            // 
            this.lbSentencesToRecognize.Location = new System.Drawing.Point(7, 57);
            this.lbSentencesToRecognize.Name = "lbSentencesToRecognize";
            this.lbSentencesToRecognize.Size = new System.Drawing.Size(104, 28);
            this.lbSentencesToRecognize.TabIndex = 2;
            this.lbSentencesToRecognize.Text = "Sentences to Recognize";
            // 
            // lblSepeatedByLines
            // 
            this.lblSepeatedByLines.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F);
            this.lblSepeatedByLines.Location = new System.Drawing.Point(7, 92);
            this.lblSepeatedByLines.Name = "lblSepeatedByLines";
            this.lblSepeatedByLines.Size = new System.Drawing.Size(100, 23);
            this.lblSepeatedByLines.TabIndex = 3;
            this.lblSepeatedByLines.Text = "(Seperated by lines)";
            // 
            // txtSentences
            // 
            this.txtSentences.Location = new System.Drawing.Point(122, 60);
            this.txtSentences.Multiline = true;
            this.txtSentences.Name = "txtSentences";
            this.txtSentences.Size = new System.Drawing.Size(318, 66);
            this.txtSentences.TabIndex = 4;
            // 
            // FormRecognizeSpeech
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(681, 567);
            this.Name = "FormRecognizeSpeech";
            this.Text = "FormRecognizeSpeech";
            this.Load += new System.EventHandler(this.FormRecognizeSpeech_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtSentences)).EndInit();
            this.ResumeLayout(false);
        }

        public FormRecognizeSpeech(RecognizeSpeech activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                m_activity.IsValid = ((Interfaces.IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    m_activity.Timeout = ActivityTimeout;
                    m_activity.TimeInSeconds = ActivityTimeout.TotalSeconds;
                    m_activity.SelectedCallSessionName = ucivrCallSessionSelector1.SelectedCallSessionName;
                    
                    m_activity.Sentences = txtSentences.Text;

                    m_activity.NoInputTimeout = ucRecognitionParameter1.NoInputTimeout;
                    m_activity.SpeechIncompleteTimeout = ucRecognitionParameter1.SpeechIncompleteTimeout;
                    m_activity.SpeechCompleteTimeout = ucRecognitionParameter1.SpeechCompleteTimeout;
                    m_activity.RecognitionTimeout = ucRecognitionParameter1.RecognitionTimeout;
                    m_activity.SensitivityLevel = ucRecognitionParameter1.SensitivityLevel;
                    m_activity.ConfidenceThreshold = ucRecognitionParameter1.ConfidenceThreshold;                  
                    Close();
                }
            }
            catch (Exception exc)
            {
                MessageBox.Show(exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                m_activity.IsValid = false;
            }
        }

        private void FormRecognizeSpeech_Load(object sender, EventArgs e)
        {
            ActivityTimeout = m_activity.Timeout;
            ucivrCallSessionSelector1.SelectedCallSessionName = m_activity.SelectedCallSessionName;
            txtSentences.Text = m_activity.Sentences;

            ucRecognitionParameter1.NoInputTimeout = m_activity.NoInputTimeout;
            ucRecognitionParameter1.SpeechIncompleteTimeout = m_activity.SpeechIncompleteTimeout;
            ucRecognitionParameter1.SpeechCompleteTimeout = m_activity.SpeechCompleteTimeout;
            ucRecognitionParameter1.RecognitionTimeout = m_activity.RecognitionTimeout;
            ucRecognitionParameter1.SensitivityLevel = m_activity.SensitivityLevel;
            ucRecognitionParameter1.ConfidenceThreshold = m_activity.ConfidenceThreshold;
        }

        internal void SetCurrentMakeCallsList(List<string> list)
        {
            ucivrCallSessionSelector1.BindMakeCallsList(list);
        }

        bool ActivityLibrary.Interfaces.IValidatble.Validate()
        {
            if (string.IsNullOrEmpty(txtSentences.Text))
            {
                throw new Exception("You must define at least one sentence to be recognized");
            }

            if (!ucivrCallSessionSelector1.IsSelectedCallSessionFromList)
            {
                MessageBox.Show("Call Session selected cannot be verified.\nFor this activity to function properly during a workflow run, the related Call Session must be valid.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            return true;
        }
    }
}
