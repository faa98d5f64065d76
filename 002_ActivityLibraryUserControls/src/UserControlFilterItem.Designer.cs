namespace ActivityLibraryUserControls
{
    partial class UserControlFilterItem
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
            this.splitter = new System.Windows.Forms.SplitContainer();
            this.cbDisplay = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.txtValue = new System.Windows.Forms.TextBox();
            this.splitter.Panel1.SuspendLayout();
            this.splitter.Panel2.SuspendLayout();
            this.splitter.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitter
            // 
            this.splitter.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitter.Location = new System.Drawing.Point(0, 0);
            this.splitter.Name = "splitter";
            this.splitter.Panel1.Controls.Add(this.cbDisplay);
            this.splitter.Panel2.Controls.Add(this.txtValue);
            this.splitter.Size = new System.Drawing.Size(376, 21);
            this.splitter.SplitterDistance = 144;
            this.splitter.TabIndex = 0;
            // 
            // cbDisplay
            // 
            this.cbDisplay.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cbDisplay.Location = new System.Drawing.Point(0, 0);
            this.cbDisplay.Name = "cbDisplay";
            this.cbDisplay.Size = new System.Drawing.Size(144, 21);
            this.cbDisplay.TabIndex = 1;
            this.cbDisplay.Text = "Display Name:";
            this.cbDisplay.AfterCheckStateChanged += new Infragistics.Win.CheckEditor.AfterCheckStateChangedHandler(this.cbDisplay_AfterCheckStateChanged);
            // 
            // txtValue
            // 
            this.txtValue.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtValue.Location = new System.Drawing.Point(0, 0);
            this.txtValue.Name = "txtValue";
            this.txtValue.Size = new System.Drawing.Size(228, 20);
            this.txtValue.TabIndex = 0;
            // 
            // UserControlFilterItem
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitter);
            this.Name = "UserControlFilterItem";
            this.Size = new System.Drawing.Size(376, 21);
            this.Leave += new System.EventHandler(this.UserControlFilterItem_Leave);
            this.splitter.Panel1.ResumeLayout(false);
            this.splitter.Panel2.ResumeLayout(false);
            this.splitter.Panel2.PerformLayout();
            this.splitter.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private Infragistics.Win.UltraWinEditors.UltraCheckEditor cbDisplay;
        private System.Windows.Forms.TextBox txtValue;
        public System.Windows.Forms.SplitContainer splitter;
    }
}
