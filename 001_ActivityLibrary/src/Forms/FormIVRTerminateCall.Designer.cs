namespace ActivityLibrary.Forms
{
    partial class FormIVRTerminateCall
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
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.ucivrCallSessionSelector1);
            this.gbSettings.Size = new System.Drawing.Size(330, 65);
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
            // FormIVRTerminateCall
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(345, 229);
            this.Name = "FormIVRTerminateCall";
            this.Text = "FormIVRTerminateCall";
            this.Load += new System.EventHandler(this.FormIVRTerminateCall_Load);
            this.gbSettings.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private ActivityLibraryUserControls.UCIVRCallSessionSelector ucivrCallSessionSelector1;
    }
}
