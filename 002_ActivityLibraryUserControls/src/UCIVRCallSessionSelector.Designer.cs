namespace ActivityLibraryUserControls
{
    partial class UCIVRCallSessionSelector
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
            this.lblCallSession = new System.Windows.Forms.Label();
            this.cbMakeCallsNames = new System.Windows.Forms.ComboBox();
            this.SuspendLayout();
            // 
            // lblCallSession
            // 
            this.lblCallSession.AutoSize = true;
            this.lblCallSession.Location = new System.Drawing.Point(4, 9);
            this.lblCallSession.Name = "lblCallSession";
            this.lblCallSession.Size = new System.Drawing.Size(107, 13);
            this.lblCallSession.TabIndex = 0;
            this.lblCallSession.Text = "Call Session Related:";
            // 
            // cbMakeCallsNames
            // 
            this.cbMakeCallsNames.FormattingEnabled = true;
            this.cbMakeCallsNames.Location = new System.Drawing.Point(118, 5);
            this.cbMakeCallsNames.Name = "cbMakeCallsNames";
            this.cbMakeCallsNames.Size = new System.Drawing.Size(198, 21);
            this.cbMakeCallsNames.TabIndex = 1;
            // 
            // UCIVRCallSessionSelector
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.cbMakeCallsNames);
            this.Controls.Add(this.lblCallSession);
            this.Name = "UCIVRCallSessionSelector";
            this.Size = new System.Drawing.Size(319, 31);
            this.Load += new System.EventHandler(this.UCIVRCallSessionSelector_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label lblCallSession;
        private System.Windows.Forms.ComboBox cbMakeCallsNames;
    }
}
