using System.ComponentModel;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.Misc;

namespace ActivityLibraryUserControls
{
    partial class UserControlTimeout
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private IContainer components = null;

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
            this.durationDays = new DurationSelectorLeft();
            this.durationHours = new DurationSelectorMiddle();
            this.durationMinutes = new DurationSelectorMiddle();
            this.durationSeconds = new DurationSelectorRight();
            this.ultraLabel1 = new UltraLabel();
            this.ultraLabel2 = new UltraLabel();
            this.ultraLabel4 = new UltraLabel();
            this.ultraLabel5 = new UltraLabel();
            this.ultraLabel6 = new UltraLabel();
            ((System.ComponentModel.ISupportInitialize)(this.durationDays)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.durationHours)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.durationMinutes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.durationSeconds)).BeginInit();
            this.SuspendLayout();
            // 
            // durationDays
            // 
            this.durationDays.Location = new System.Drawing.Point(3, 3);
            this.durationDays.Maximum = new decimal(new int[] {
            99,
            0,
            0,
            0});
            this.durationDays.Name = "durationDays";
            this.durationDays.Size = new System.Drawing.Size(35, 22);
            this.durationDays.TabIndex = 0;
            this.durationDays.TextAlign = HorizontalAlignment.Right;
            // 
            // durationHours
            // 
            this.durationHours.Location = new System.Drawing.Point(36, 3);
            this.durationHours.Maximum = new decimal(new int[] {
            23,
            0,
            0,
            0});
            this.durationHours.Name = "durationHours";
            this.durationHours.Size = new System.Drawing.Size(35, 22);
            this.durationHours.TabIndex = 1;
            this.durationHours.TextAlign = HorizontalAlignment.Right;
            // 
            // durationMinutes
            // 
            this.durationMinutes.Location = new System.Drawing.Point(69, 3);
            this.durationMinutes.Maximum = new decimal(new int[] {
            59,
            0,
            0,
            0});
            this.durationMinutes.Name = "durationMinutes";
            this.durationMinutes.Size = new System.Drawing.Size(35, 22);
            this.durationMinutes.TabIndex = 2;
            this.durationMinutes.TextAlign = HorizontalAlignment.Right;
            // 
            // durationSeconds
            // 
            this.durationSeconds.Location = new System.Drawing.Point(101, 3);
            this.durationSeconds.Maximum = new decimal(new int[] {
            59,
            0,
            0,
            0});
            this.durationSeconds.Name = "durationSeconds";
            this.durationSeconds.Size = new System.Drawing.Size(36, 22);
            this.durationSeconds.TabIndex = 3;
            this.durationSeconds.TextAlign = HorizontalAlignment.Right;
            // 
            // ultraLabel1
            // 
            Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
            appearance7.TextHAlignAsString = "Left";
            appearance7.TextVAlignAsString = "Top";
            this.ultraLabel1.Appearance = appearance7;
            this.ultraLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(177)));
            this.ultraLabel1.Location = new System.Drawing.Point(2, 21);
            this.ultraLabel1.Margin = new Padding(0);
            this.ultraLabel1.Name = "ultraLabel1";
            this.ultraLabel1.Size = new System.Drawing.Size(28, 13);
            this.ultraLabel1.TabIndex = 4;
            this.ultraLabel1.Text = "days";
            // 
            // ultraLabel2
            // 
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            appearance3.TextHAlignAsString = "Left";
            appearance3.TextVAlignAsString = "Top";
            this.ultraLabel2.Appearance = appearance3;
            this.ultraLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(177)));
            this.ultraLabel2.Location = new System.Drawing.Point(35, 21);
            this.ultraLabel2.Margin = new Padding(0);
            this.ultraLabel2.Name = "ultraLabel2";
            this.ultraLabel2.Size = new System.Drawing.Size(28, 13);
            this.ultraLabel2.TabIndex = 4;
            this.ultraLabel2.Text = "hrs";
            // 
            // ultraLabel4
            // 
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            appearance6.TextHAlignAsString = "Left";
            appearance6.TextVAlignAsString = "Top";
            this.ultraLabel4.Appearance = appearance6;
            this.ultraLabel4.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(177)));
            this.ultraLabel4.Location = new System.Drawing.Point(99, 21);
            this.ultraLabel4.Margin = new Padding(0);
            this.ultraLabel4.Name = "ultraLabel4";
            this.ultraLabel4.Size = new System.Drawing.Size(28, 13);
            this.ultraLabel4.TabIndex = 4;
            this.ultraLabel4.Text = "secs";
            // 
            // ultraLabel5
            // 
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            appearance4.TextHAlignAsString = "Left";
            appearance4.TextVAlignAsString = "Top";
            this.ultraLabel5.Appearance = appearance4;
            this.ultraLabel5.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(177)));
            this.ultraLabel5.Location = new System.Drawing.Point(3, 21);
            this.ultraLabel5.Margin = new Padding(0);
            this.ultraLabel5.Name = "ultraLabel5";
            this.ultraLabel5.Size = new System.Drawing.Size(28, 13);
            this.ultraLabel5.TabIndex = 4;
            this.ultraLabel5.Text = "days";
            // 
            // ultraLabel6
            // 
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            appearance5.TextHAlignAsString = "Left";
            appearance5.TextVAlignAsString = "Top";
            this.ultraLabel6.Appearance = appearance5;
            this.ultraLabel6.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(177)));
            this.ultraLabel6.Location = new System.Drawing.Point(67, 21);
            this.ultraLabel6.Margin = new Padding(0);
            this.ultraLabel6.Name = "ultraLabel6";
            this.ultraLabel6.Size = new System.Drawing.Size(28, 13);
            this.ultraLabel6.TabIndex = 4;
            this.ultraLabel6.Text = "mins";
            // 
            // UserControlTimeout
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.durationDays);
            this.Controls.Add(this.durationHours);
            this.Controls.Add(this.durationMinutes);
            this.Controls.Add(this.durationSeconds);
            this.Controls.Add(this.ultraLabel4);
            this.Controls.Add(this.ultraLabel6);
            this.Controls.Add(this.ultraLabel2);
            this.Controls.Add(this.ultraLabel5);
            this.Controls.Add(this.ultraLabel1);
            this.Name = "UserControlTimeout";
            this.Size = new System.Drawing.Size(136, 35);
            ((System.ComponentModel.ISupportInitialize)(this.durationDays)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.durationHours)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.durationMinutes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.durationSeconds)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
        private DurationSelectorLeft durationDays;
        private DurationSelectorMiddle durationHours;
        private DurationSelectorMiddle durationMinutes;
        private DurationSelectorRight durationSeconds;
        private UltraLabel ultraLabel1;
        private UltraLabel ultraLabel2;
        private UltraLabel ultraLabel4;
        private UltraLabel ultraLabel5;
        private UltraLabel ultraLabel6;

    }
}
