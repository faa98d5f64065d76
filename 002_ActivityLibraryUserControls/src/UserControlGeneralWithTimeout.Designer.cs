namespace ActivityLibraryUserControls {
    partial class UserControlGeneralWithTimeout {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent() {
            this.lblTimeout = new System.Windows.Forms.Label();
            this.txtTimeout = new System.Windows.Forms.TextBox();
            this.cbContinue = new System.Windows.Forms.CheckBox();
            this.gbGeneral.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbGeneral
            // 
            this.gbGeneral.Controls.Add(this.cbContinue);
            this.gbGeneral.Controls.Add(this.lblTimeout);
            this.gbGeneral.Controls.Add(this.txtTimeout);
            this.gbGeneral.Size = new System.Drawing.Size(263, 70);
            this.gbGeneral.Controls.SetChildIndex(this.txtTimeout, 0);
            this.gbGeneral.Controls.SetChildIndex(this.lblTimeout, 0);
            this.gbGeneral.Controls.SetChildIndex(this.cbContinue, 0);
            // 
            // lblTimeout
            // 
            this.lblTimeout.AutoSize = true;
            this.lblTimeout.Location = new System.Drawing.Point(6, 48);
            this.lblTimeout.Name = "lblTimeout";
            this.lblTimeout.Size = new System.Drawing.Size(48, 13);
            this.lblTimeout.TabIndex = 6;
            this.lblTimeout.Text = "Timeout:";
            // 
            // txtTimeout
            // 
            this.txtTimeout.Location = new System.Drawing.Point(87, 45);
            this.txtTimeout.Name = "txtTimeout";
            this.txtTimeout.Size = new System.Drawing.Size(100, 20);
            this.txtTimeout.TabIndex = 0;
            this.txtTimeout.Text = "01:00";
            this.txtTimeout.TextChanged += new System.EventHandler(this.txtTimeout_TextChanged);
            this.txtTimeout.Leave += new System.EventHandler(this.txtTimeout_Leave);
            // 
            // cbContinue
            // 
            this.cbContinue.AutoSize = true;
            this.cbContinue.Location = new System.Drawing.Point(194, 45);
            this.cbContinue.Name = "cbContinue";
            this.cbContinue.Size = new System.Drawing.Size(68, 17);
            this.cbContinue.TabIndex = 1;
            this.cbContinue.Text = "Continue";
            this.cbContinue.UseVisualStyleBackColor = true;
            // 
            // UserControlGeneralWithTimeout
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Name = "UserControlGeneralWithTimeout";
            this.Size = new System.Drawing.Size(275, 123);
            this.gbGeneral.ResumeLayout(false);
            this.gbGeneral.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.Label lblTimeout;
        private System.Windows.Forms.TextBox txtTimeout;
        private System.Windows.Forms.CheckBox cbContinue;
    }
}
