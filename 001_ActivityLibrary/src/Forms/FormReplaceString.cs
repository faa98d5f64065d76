/*
 * Dialog that edits a ReplaceString activity: the source text, the text to find, its replacement,
 * the match-case flag and the timeout. Load copies the activity's values into the controls through
 * the wrapper properties, and OK validates, writes every value back and closes. Validation reports
 * problems by throwing. The OK handler's catch turns that into an error box and a false IsValid,
 * and the form stays open.
 */
using System;

namespace ActivityLibrary.Forms
{
    public class FormReplaceString : FormBaseWithTimeout, Interfaces.IValidatble
    {
        private ReplaceString m_activity;        
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.TextBox txtSourceString;
        private System.Windows.Forms.Label lblSourceString;
        private System.Windows.Forms.TextBox txtReplaceString;
        private System.Windows.Forms.TextBox txtFindString;
        private System.Windows.Forms.Label lblReplaceString;
        private System.Windows.Forms.Label lblFind;
        private System.Windows.Forms.CheckBox cbIsMatchCase;
        private System.Windows.Forms.Label label1;
        
        public FormReplaceString(ReplaceString activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        private void FormReplaceString_Load(object sender, EventArgs e)
        {
            // Runs after the constructor's InitializeComponent, so the controls already exist when
            // the activity's values are pushed into them.
            ActivityTimeout = m_activity.Timeout;
            SourceString = m_activity.SourceString;
            FindString = m_activity.FindString;
            ReplaceString = m_activity.ReplaceWithString;
            IsMatchCase = m_activity.IsMatchCase;   
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                m_activity.IsValid = ((Interfaces.IValidatble)this).Validate();
                if (m_activity.IsValid == true)
                {
                    m_activity.Timeout = ActivityTimeout;
                    // The timeout is stored twice, as the TimeSpan and as its total seconds; for
                    // example, a timeout of 1 minute 30 seconds gives 90.0.
                    m_activity.TimeInSeconds = ActivityTimeout.TotalSeconds;
                    m_activity.SourceString = SourceString;
                    m_activity.FindString = FindString;
                    m_activity.ReplaceWithString = ReplaceString;
                    m_activity.IsMatchCase = IsMatchCase;
                    Close();
                }
            }
            catch (Exception ex)
            {
                m_activity.IsValid = false;
                System.Windows.Forms.MessageBox.Show(ex.Message, "Error",
                    System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// These properties read and write the controls directly, so they hold no state of their
        /// own and always reflect what is currently typed or checked.
        /// </summary>
        public string SourceString
        {
            get { return txtSourceString.Text; }
            set { txtSourceString.Text = value; }
        }

        public string FindString
        {
            get { return txtFindString.Text; }
            set { txtFindString.Text = value; }
        }

        public string ReplaceString
        {
            get { return txtReplaceString.Text; }
            set { txtReplaceString.Text = value; }
        }

        public bool IsMatchCase
        {
            get { return cbIsMatchCase.Checked; }
            set { cbIsMatchCase.Checked = value; }
        }

        bool Interfaces.IValidatble.Validate()
        {
            #region Validate Find String

            // Source is checked before Find, so when both are empty only the source message is
            // shown; the replacement text is not checked and may be empty.
            if (String.IsNullOrEmpty(SourceString) == true)
            {
                throw new Exception("Source string is missing.");
            }

            if (String.IsNullOrEmpty(FindString) == true)
            {
                throw new Exception("Find string is missing.");
            }

            #endregion

            // Reached only when both required strings are non-empty; a failure never returns
            // false.
            return true;
        }

        #region Code

        #region Windows Form Designer generated code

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
            this.txtSourceString = new System.Windows.Forms.TextBox();
            this.lblSourceString = new System.Windows.Forms.Label();
            this.lblFind = new System.Windows.Forms.Label();
            this.txtFindString = new System.Windows.Forms.TextBox();
            this.lblReplaceString = new System.Windows.Forms.Label();
            this.txtReplaceString = new System.Windows.Forms.TextBox();
            this.cbIsMatchCase = new System.Windows.Forms.CheckBox();
            this.label1 = new System.Windows.Forms.Label();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.cbIsMatchCase);
            this.gbSettings.Controls.Add(this.txtReplaceString);
            this.gbSettings.Controls.Add(this.txtFindString);
            this.gbSettings.Controls.Add(this.txtSourceString);
            this.gbSettings.Controls.Add(this.label1);
            this.gbSettings.Controls.Add(this.lblReplaceString);
            this.gbSettings.Controls.Add(this.lblFind);
            this.gbSettings.Controls.Add(this.lblSourceString);
            this.gbSettings.Size = new System.Drawing.Size(381, 148);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // txtSourceString
            // 
            this.txtSourceString.Location = new System.Drawing.Point(130, 21);
            this.txtSourceString.Name = "txtSourceString";
            this.txtSourceString.Size = new System.Drawing.Size(199, 20);
            this.txtSourceString.TabIndex = 7;
            // 
            // lblSourceString
            // 
            this.lblSourceString.AutoSize = true;
            this.lblSourceString.Location = new System.Drawing.Point(14, 25);
            this.lblSourceString.Name = "lblSourceString";
            this.lblSourceString.Size = new System.Drawing.Size(74, 13);
            this.lblSourceString.TabIndex = 6;
            this.lblSourceString.Text = "Source String:";
            // 
            // lblFind
            // 
            this.lblFind.AutoSize = true;
            this.lblFind.Location = new System.Drawing.Point(14, 69);
            this.lblFind.Name = "lblFind";
            this.lblFind.Size = new System.Drawing.Size(30, 13);
            this.lblFind.TabIndex = 6;
            this.lblFind.Text = "Find:";
            // 
            // txtFindString
            // 
            this.txtFindString.Location = new System.Drawing.Point(130, 65);
            this.txtFindString.Name = "txtFindString";
            this.txtFindString.Size = new System.Drawing.Size(199, 20);
            this.txtFindString.TabIndex = 7;
            // 
            // lblReplaceString
            // 
            this.lblReplaceString.AutoSize = true;
            this.lblReplaceString.Location = new System.Drawing.Point(14, 95);
            this.lblReplaceString.Name = "lblReplaceString";
            this.lblReplaceString.Size = new System.Drawing.Size(50, 13);
            this.lblReplaceString.TabIndex = 6;
            this.lblReplaceString.Text = "Replace:";
            // 
            // txtReplaceString
            // 
            this.txtReplaceString.Location = new System.Drawing.Point(130, 91);
            this.txtReplaceString.Name = "txtReplaceString";
            this.txtReplaceString.Size = new System.Drawing.Size(199, 20);
            this.txtReplaceString.TabIndex = 7;
            // 
            // cbIsMatchCase
            // 
            this.cbIsMatchCase.AutoSize = true;
            this.cbIsMatchCase.Location = new System.Drawing.Point(131, 121);
            this.cbIsMatchCase.Name = "cbIsMatchCase";
            this.cbIsMatchCase.Size = new System.Drawing.Size(15, 14);
            this.cbIsMatchCase.TabIndex = 8;
            this.cbIsMatchCase.UseVisualStyleBackColor = true;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(14, 121);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(67, 13);
            this.label1.TabIndex = 6;
            this.label1.Text = "Match Case:";
            // 
            // FormReplaceString
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(396, 309);
            this.Name = "FormReplaceString";
            this.Text = "FormReplaceString";
            this.Load += new System.EventHandler(this.FormReplaceString_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        #endregion
    }
}
