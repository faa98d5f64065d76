namespace ActivityLibraryUserControls
{
    partial class UserControlWebServiceInvoke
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
            Infragistics.Win.Appearance appearanceLabel = new Infragistics.Win.Appearance();
            this.ultraLabel1 = new Infragistics.Win.Misc.UltraLabel();
            this.cmbWebServiceType = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.userControlWebServiceDetails1 = new ActivityLibraryUserControls.UserControlWebServiceDetails();
            ((System.ComponentModel.ISupportInitialize)(this.cmbWebServiceType)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.SuspendLayout();
            // 
            // ultraLabel1
            // 
            appearanceLabel.TextVAlignAsString = "Middle";
            this.ultraLabel1.Appearance = appearanceLabel;
            this.ultraLabel1.Location = new System.Drawing.Point(3, 3);
            this.ultraLabel1.Name = "ultraLabel1";
            this.ultraLabel1.Size = new System.Drawing.Size(100, 19);
            this.ultraLabel1.TabIndex = 3;
            this.ultraLabel1.Text = "Web Service:";
            // 
            // cmbWebServiceType
            // 
            this.cmbWebServiceType.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
            this.cmbWebServiceType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown;
            this.cmbWebServiceType.Location = new System.Drawing.Point(123, 2);
            this.cmbWebServiceType.Name = "cmbWebServiceType";
            this.cmbWebServiceType.NullText = "No Web Services created!";
            this.cmbWebServiceType.Size = new System.Drawing.Size(220, 21);
            this.cmbWebServiceType.TabIndex = 2;
            this.cmbWebServiceType.SelectionChangeCommitted += new System.EventHandler(this.cmbWebServiceType_SelectionChangeCommitted);
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this.splitContainer1.IsSplitterFixed = true;
            this.splitContainer1.Location = new System.Drawing.Point(0, 0);
            this.splitContainer1.Name = "splitContainer1";
            this.splitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.splitContainer1.Panel1.Controls.Add(this.ultraLabel1);
            this.splitContainer1.Panel1.Controls.Add(this.cmbWebServiceType);
            this.splitContainer1.Panel2.Controls.Add(this.userControlWebServiceDetails1);
            this.splitContainer1.Size = new System.Drawing.Size(534, 256);
            this.splitContainer1.SplitterDistance = 25;
            this.splitContainer1.SplitterWidth = 1;
            this.splitContainer1.TabIndex = 4;
            // 
            // userControlWebServiceDetails1
            // 
            this.userControlWebServiceDetails1.AutoSize = true;
            this.userControlWebServiceDetails1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.userControlWebServiceDetails1.Location = new System.Drawing.Point(0, 0);
            this.userControlWebServiceDetails1.MinimumSize = new System.Drawing.Size(500, 200);
            this.userControlWebServiceDetails1.Name = "userControlWebServiceDetails1";
            this.userControlWebServiceDetails1.ParamsString = "[]";
            this.userControlWebServiceDetails1.Size = new System.Drawing.Size(534, 230);
            this.userControlWebServiceDetails1.TabIndex = 3;
            // 
            // UserControlWebServiceInvoke
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.splitContainer1);
            this.Name = "UserControlWebServiceInvoke";
            this.Size = new System.Drawing.Size(534, 256);
            this.Load += new System.EventHandler(this.UserControlWebServiceInvoke_Load);
            ((System.ComponentModel.ISupportInitialize)(this.cmbWebServiceType)).EndInit();
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel1.PerformLayout();
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.Panel2.PerformLayout();
            this.splitContainer1.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private UserControlWebServiceDetails userControlWebServiceDetails1;
        private Infragistics.Win.Misc.UltraLabel ultraLabel1;
        private Infragistics.Win.UltraWinEditors.UltraComboEditor cmbWebServiceType;
        private System.Windows.Forms.SplitContainer splitContainer1;
    }
}
