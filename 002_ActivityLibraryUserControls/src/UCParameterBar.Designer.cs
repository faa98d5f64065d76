namespace ActivityLibraryUserControls
{
    partial class UCParameterBar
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
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.Appearance appearanceMaxValue = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearanceMinValue = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearanceValue = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearanceScale = new Infragistics.Win.Appearance();
            this.trackBarParam = new Infragistics.Win.UltraWinEditors.UltraTrackBar();
            this.lblMaxValue = new Infragistics.Win.Misc.UltraLabel();
            this.lblMinValue = new Infragistics.Win.Misc.UltraLabel();
            this.lblValue = new Infragistics.Win.Misc.UltraLabel();
            this.lblScale = new Infragistics.Win.Misc.UltraLabel();
            this.toolTipHelpText = new System.Windows.Forms.ToolTip(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.trackBarParam)).BeginInit();
            this.SuspendLayout();
            // 
            // trackBarParam
            // 
            this.trackBarParam.ButtonSettings.ShowIncrementButtons = Infragistics.Win.DefaultableBoolean.True;
            this.trackBarParam.Location = new System.Drawing.Point(17, 3);
            this.trackBarParam.MaxValue = 100;
            this.trackBarParam.Name = "trackBarParam";
            this.trackBarParam.Padding = new System.Drawing.Size(2, 2);
            this.trackBarParam.Size = new System.Drawing.Size(358, 25);
            this.trackBarParam.TabIndex = 0;
            this.trackBarParam.TickmarkSettingsMinor.Visible = Infragistics.Win.DefaultableBoolean.False;
            this.trackBarParam.ValueChanged += new System.EventHandler(this.trackBarParam_ValueChanged);
            // 
            // lblMaxValue
            // 
            appearanceMaxValue.TextVAlignAsString = "Middle";
            this.lblMaxValue.Appearance = appearanceMaxValue;
            this.lblMaxValue.Font = new System.Drawing.Font("Microsoft Sans Serif", 6F);
            this.lblMaxValue.Location = new System.Drawing.Point(376, 3);
            this.lblMaxValue.Name = "lblMaxValue";
            this.lblMaxValue.Size = new System.Drawing.Size(40, 25);
            this.lblMaxValue.TabIndex = 1;
            this.lblMaxValue.Text = "10000";
            // 
            // lblMinValue
            // 
            appearanceMinValue.TextHAlignAsString = "Right";
            appearanceMinValue.TextVAlignAsString = "Middle";
            this.lblMinValue.Appearance = appearanceMinValue;
            this.lblMinValue.Font = new System.Drawing.Font("Microsoft Sans Serif", 6F);
            this.lblMinValue.Location = new System.Drawing.Point(1, 3);
            this.lblMinValue.Name = "lblMinValue";
            this.lblMinValue.Size = new System.Drawing.Size(15, 25);
            this.lblMinValue.TabIndex = 2;
            this.lblMinValue.Text = "0";
            // 
            // lblValue
            // 
            appearanceValue.TextHAlignAsString = "Center";
            appearanceValue.TextVAlignAsString = "Middle";
            this.lblValue.Appearance = appearanceValue;
            this.lblValue.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Rounded1Etched;
            this.lblValue.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.lblValue.Location = new System.Drawing.Point(404, 4);
            this.lblValue.Name = "lblValue";
            this.lblValue.Size = new System.Drawing.Size(50, 23);
            this.lblValue.TabIndex = 3;
            this.lblValue.Text = "5000";
            // 
            // lblScale
            // 
            appearanceScale.TextHAlignAsString = "Center";
            appearanceScale.TextVAlignAsString = "Middle";
            this.lblScale.Appearance = appearanceScale;
            this.lblScale.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F);
            this.lblScale.Location = new System.Drawing.Point(460, 2);
            this.lblScale.Name = "lblScale";
            this.lblScale.Size = new System.Drawing.Size(39, 23);
            this.lblScale.TabIndex = 4;
            this.lblScale.Text = "x0.1 second";
            // 
            // toolTipHelpText
            // 
            this.toolTipHelpText.AutomaticDelay = 200;
            this.toolTipHelpText.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info;
            this.toolTipHelpText.ToolTipTitle = "Help";
            // 
            // UCParameterBar
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lblScale);
            this.Controls.Add(this.lblValue);
            this.Controls.Add(this.lblMinValue);
            this.Controls.Add(this.lblMaxValue);
            this.Controls.Add(this.trackBarParam);
            this.Name = "UCParameterBar";
            this.Size = new System.Drawing.Size(517, 32);
            this.Load += new System.EventHandler(this.UCParameterBar_Load);
            ((System.ComponentModel.ISupportInitialize)(this.trackBarParam)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private Infragistics.Win.UltraWinEditors.UltraTrackBar trackBarParam;
        private Infragistics.Win.Misc.UltraLabel lblMaxValue;
        private Infragistics.Win.Misc.UltraLabel lblMinValue;
        private Infragistics.Win.Misc.UltraLabel lblValue;
        private Infragistics.Win.Misc.UltraLabel lblScale;
        private System.Windows.Forms.ToolTip toolTipHelpText;
    }
}
