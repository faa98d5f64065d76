namespace ActivityLibrary
{
    partial class FormPing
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
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.ucHostNameList1);
            this.gbSettings.Size = new System.Drawing.Size(299, 62);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new System.Drawing.Point(4, 19);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new System.Drawing.Size(213, 24);
            this.ucHostNameList1.TabIndex = 0;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // FormPing
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(314, 226);
            this.Name = "FormPing";
            this.Text = "FormPing";
            this.Load += new System.EventHandler(this.FormPing_Load);
            this.gbSettings.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;
    }
}
