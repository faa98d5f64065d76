namespace ActivityLibraryUserControls {
    partial class UserControlWebServiceDetails {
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
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance8 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance9 = new Infragistics.Win.Appearance();
            this.gbWebServiceDetails = new System.Windows.Forms.GroupBox();
            this.tcMainDisplay = new HeaderlessTabControl();
            this.tabNoDetails = new System.Windows.Forms.TabPage();
            this.lblNoDetails = new Infragistics.Win.Misc.UltraLabel();
            this.tabDetailsView = new System.Windows.Forms.TabPage();
            this.gvMethodParametersDetails = new System.Windows.Forms.DataGridView();
            this.lblWebMethodNameVal = new Infragistics.Win.Misc.UltraLabel();
            this.lblServiceNameVal = new Infragistics.Win.Misc.UltraLabel();
            this.lblDescriptionVal = new Infragistics.Win.Misc.UltraLabel();
            this.lblWebServiceNameVal = new Infragistics.Win.Misc.UltraLabel();
            this.lblParameters = new Infragistics.Win.Misc.UltraLabel();
            this.ultraLabel3 = new Infragistics.Win.Misc.UltraLabel();
            this.ultraLabel2 = new Infragistics.Win.Misc.UltraLabel();
            this.ultraLabel1 = new Infragistics.Win.Misc.UltraLabel();
            this.lblWebServiceName = new Infragistics.Win.Misc.UltraLabel();
            this.colParamName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colParamType = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colParamValue = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.gbWebServiceDetails.SuspendLayout();
            this.tcMainDisplay.SuspendLayout();
            this.tabNoDetails.SuspendLayout();
            this.tabDetailsView.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gvMethodParametersDetails)).BeginInit();
            this.SuspendLayout();
            // 
            // gbWebServiceDetails
            // 
            this.gbWebServiceDetails.AutoSize = true;
            this.gbWebServiceDetails.Controls.Add(this.tcMainDisplay);
            this.gbWebServiceDetails.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gbWebServiceDetails.Location = new System.Drawing.Point(0, 0);
            this.gbWebServiceDetails.Name = "gbWebServiceDetails";
            this.gbWebServiceDetails.Size = new System.Drawing.Size(592, 385);
            this.gbWebServiceDetails.TabIndex = 0;
            this.gbWebServiceDetails.TabStop = false;
            this.gbWebServiceDetails.Text = "Web Service Details";
            // 
            // tcMainDisplay
            // 
            this.tcMainDisplay.Controls.Add(this.tabNoDetails);
            this.tcMainDisplay.Controls.Add(this.tabDetailsView);
            this.tcMainDisplay.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tcMainDisplay.Location = new System.Drawing.Point(3, 16);
            this.tcMainDisplay.Name = "tcMainDisplay";
            this.tcMainDisplay.SelectedIndex = 0;
            this.tcMainDisplay.ShowTabs = false;
            this.tcMainDisplay.Size = new System.Drawing.Size(586, 366);
            this.tcMainDisplay.TabIndex = 0;
            // 
            // tabNoDetails
            // 
            this.tabNoDetails.Controls.Add(this.lblNoDetails);
            this.tabNoDetails.Location = new System.Drawing.Point(0, 0);
            this.tabNoDetails.Name = "tabNoDetails";
            this.tabNoDetails.Padding = new System.Windows.Forms.Padding(3);
            this.tabNoDetails.Size = new System.Drawing.Size(586, 366);
            this.tabNoDetails.TabIndex = 0;
            this.tabNoDetails.Text = "tabPage1";
            // 
            // lblNoDetails
            // 
            appearance1.TextHAlignAsString = "Center";
            appearance1.TextVAlignAsString = "Middle";
            this.lblNoDetails.Appearance = appearance1;
            this.lblNoDetails.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblNoDetails.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((byte)(177)));
            this.lblNoDetails.Location = new System.Drawing.Point(3, 3);
            this.lblNoDetails.Name = "lblNoDetails";
            this.lblNoDetails.Size = new System.Drawing.Size(580, 360);
            this.lblNoDetails.TabIndex = 1;
            this.lblNoDetails.Text = "No details to display!\r\nPlease select a Web Service first.";
            // 
            // tabDetailsView
            // 
            this.tabDetailsView.Controls.Add(this.gvMethodParametersDetails);
            this.tabDetailsView.Controls.Add(this.lblWebMethodNameVal);
            this.tabDetailsView.Controls.Add(this.lblServiceNameVal);
            this.tabDetailsView.Controls.Add(this.lblDescriptionVal);
            this.tabDetailsView.Controls.Add(this.lblWebServiceNameVal);
            this.tabDetailsView.Controls.Add(this.lblParameters);
            this.tabDetailsView.Controls.Add(this.ultraLabel3);
            this.tabDetailsView.Controls.Add(this.ultraLabel2);
            this.tabDetailsView.Controls.Add(this.ultraLabel1);
            this.tabDetailsView.Controls.Add(this.lblWebServiceName);
            this.tabDetailsView.Location = new System.Drawing.Point(0, 0);
            this.tabDetailsView.Name = "tabDetailsView";
            this.tabDetailsView.Padding = new System.Windows.Forms.Padding(3);
            this.tabDetailsView.Size = new System.Drawing.Size(586, 366);
            this.tabDetailsView.TabIndex = 1;
            this.tabDetailsView.Text = "tabPage2";
            // 
            // gvMethodParametersDetails
            // 
            this.gvMethodParametersDetails.AllowUserToAddRows = false;
            this.gvMethodParametersDetails.AllowUserToDeleteRows = false;
            this.gvMethodParametersDetails.AllowUserToResizeRows = false;
            this.gvMethodParametersDetails.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells;
            this.gvMethodParametersDetails.BackgroundColor = System.Drawing.SystemColors.ControlLightLight;
            this.gvMethodParametersDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.gvMethodParametersDetails.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colParamName,
            this.colParamType,
            this.colParamValue});
            this.gvMethodParametersDetails.Location = new System.Drawing.Point(35, 227);
            this.gvMethodParametersDetails.Name = "gvMethodParametersDetails";
            this.gvMethodParametersDetails.RowHeadersVisible = false;
            this.gvMethodParametersDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
            this.gvMethodParametersDetails.Size = new System.Drawing.Size(539, 117);
            this.gvMethodParametersDetails.TabIndex = 109;
            // 
            // lblWebMethodNameVal
            // 
            appearance2.TextVAlignAsString = "Middle";
            this.lblWebMethodNameVal.Appearance = appearance2;
            this.lblWebMethodNameVal.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Inset;
            this.lblWebMethodNameVal.Location = new System.Drawing.Point(120, 149);
            this.lblWebMethodNameVal.Name = "lblWebMethodNameVal";
            this.lblWebMethodNameVal.Size = new System.Drawing.Size(254, 22);
            this.lblWebMethodNameVal.TabIndex = 1;
            // 
            // lblServiceNameVal
            // 
            appearance3.TextVAlignAsString = "Middle";
            this.lblServiceNameVal.Appearance = appearance3;
            this.lblServiceNameVal.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Inset;
            this.lblServiceNameVal.Location = new System.Drawing.Point(120, 116);
            this.lblServiceNameVal.Name = "lblServiceNameVal";
            this.lblServiceNameVal.Size = new System.Drawing.Size(254, 22);
            this.lblServiceNameVal.TabIndex = 1;
            // 
            // lblDescriptionVal
            // 
            this.lblDescriptionVal.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Inset;
            this.lblDescriptionVal.Location = new System.Drawing.Point(120, 35);
            this.lblDescriptionVal.Name = "lblDescriptionVal";
            this.lblDescriptionVal.Size = new System.Drawing.Size(454, 75);
            this.lblDescriptionVal.TabIndex = 1;
            // 
            // lblWebServiceNameVal
            // 
            appearance4.TextVAlignAsString = "Middle";
            this.lblWebServiceNameVal.Appearance = appearance4;
            this.lblWebServiceNameVal.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Inset;
            this.lblWebServiceNameVal.Location = new System.Drawing.Point(120, 7);
            this.lblWebServiceNameVal.Name = "lblWebServiceNameVal";
            this.lblWebServiceNameVal.Size = new System.Drawing.Size(254, 22);
            this.lblWebServiceNameVal.TabIndex = 1;
            // 
            // lblParameters
            // 
            appearance5.TextVAlignAsString = "Middle";
            this.lblParameters.Appearance = appearance5;
            this.lblParameters.Location = new System.Drawing.Point(7, 178);
            this.lblParameters.Name = "lblParameters";
            this.lblParameters.Size = new System.Drawing.Size(146, 33);
            this.lblParameters.TabIndex = 0;
            this.lblParameters.Text = "Web Method Parameters:";
            // 
            // ultraLabel3
            // 
            appearance6.TextVAlignAsString = "Middle";
            this.ultraLabel3.Appearance = appearance6;
            this.ultraLabel3.Location = new System.Drawing.Point(7, 149);
            this.ultraLabel3.Name = "ultraLabel3";
            this.ultraLabel3.Size = new System.Drawing.Size(108, 23);
            this.ultraLabel3.TabIndex = 0;
            this.ultraLabel3.Text = "Web Method Name:";
            // 
            // ultraLabel2
            // 
            appearance7.TextVAlignAsString = "Middle";
            this.ultraLabel2.Appearance = appearance7;
            this.ultraLabel2.Location = new System.Drawing.Point(6, 116);
            this.ultraLabel2.Name = "ultraLabel2";
            this.ultraLabel2.Size = new System.Drawing.Size(108, 23);
            this.ultraLabel2.TabIndex = 0;
            this.ultraLabel2.Text = "Service Name:";
            // 
            // ultraLabel1
            // 
            appearance8.TextVAlignAsString = "Middle";
            this.ultraLabel1.Appearance = appearance8;
            this.ultraLabel1.Location = new System.Drawing.Point(7, 36);
            this.ultraLabel1.Name = "ultraLabel1";
            this.ultraLabel1.Size = new System.Drawing.Size(108, 23);
            this.ultraLabel1.TabIndex = 0;
            this.ultraLabel1.Text = "Description:";
            // 
            // lblWebServiceName
            // 
            appearance9.TextVAlignAsString = "Middle";
            this.lblWebServiceName.Appearance = appearance9;
            this.lblWebServiceName.Location = new System.Drawing.Point(7, 7);
            this.lblWebServiceName.Name = "lblWebServiceName";
            this.lblWebServiceName.Size = new System.Drawing.Size(108, 23);
            this.lblWebServiceName.TabIndex = 0;
            this.lblWebServiceName.Text = "Web Service Name:";
            // 
            // colParamName
            // 
            this.colParamName.HeaderText = "Parameter Name";
            this.colParamName.MinimumWidth = 200;
            this.colParamName.Name = "colParamName";
            this.colParamName.ReadOnly = true;
            this.colParamName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.colParamName.Width = 200;
            // 
            // colParamType
            // 
            this.colParamType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.colParamType.HeaderText = "Parameter Type";
            this.colParamType.Name = "colParamType";
            this.colParamType.ReadOnly = true;
            this.colParamType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.colParamType.Width = 88;
            // 
            // colParamValue
            // 
            this.colParamValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.colParamValue.HeaderText = "Parameter Value";
            this.colParamValue.Name = "colParamValue";
            this.colParamValue.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // UserControlWebServiceDetails
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSize = true;
            this.Controls.Add(this.gbWebServiceDetails);
            this.Name = "UserControlWebServiceDetails";
            this.Size = new System.Drawing.Size(592, 385);
            this.gbWebServiceDetails.ResumeLayout(false);
            this.tcMainDisplay.ResumeLayout(false);
            this.tabNoDetails.ResumeLayout(false);
            this.tabDetailsView.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gvMethodParametersDetails)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.GroupBox gbWebServiceDetails;
        private HeaderlessTabControl tcMainDisplay;
        private System.Windows.Forms.TabPage tabNoDetails;
        private Infragistics.Win.Misc.UltraLabel lblNoDetails;
        private System.Windows.Forms.TabPage tabDetailsView;
        private System.Windows.Forms.DataGridView gvMethodParametersDetails;
        private Infragistics.Win.Misc.UltraLabel lblWebMethodNameVal;
        private Infragistics.Win.Misc.UltraLabel lblServiceNameVal;
        private Infragistics.Win.Misc.UltraLabel lblDescriptionVal;
        private Infragistics.Win.Misc.UltraLabel lblWebServiceNameVal;
        private Infragistics.Win.Misc.UltraLabel lblParameters;
        private Infragistics.Win.Misc.UltraLabel ultraLabel3;
        private Infragistics.Win.Misc.UltraLabel ultraLabel2;
        private Infragistics.Win.Misc.UltraLabel ultraLabel1;
        private Infragistics.Win.Misc.UltraLabel lblWebServiceName;
        private System.Windows.Forms.DataGridViewTextBoxColumn colParamName;
        private System.Windows.Forms.DataGridViewTextBoxColumn colParamType;
        private System.Windows.Forms.DataGridViewTextBoxColumn colParamValue;
    }
}
