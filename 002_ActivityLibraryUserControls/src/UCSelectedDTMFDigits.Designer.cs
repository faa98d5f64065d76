namespace ActivityLibraryUserControls
{
    partial class UCSelectedDTMFDigits
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose( bool disposing )
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose( disposing );
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.pnlDigits = new System.Windows.Forms.FlowLayoutPanel();
            this.cbZero = new System.Windows.Forms.CheckBox();
            this.cbOne = new System.Windows.Forms.CheckBox();
            this.cbTwo = new System.Windows.Forms.CheckBox();
            this.cbThree = new System.Windows.Forms.CheckBox();
            this.cbFour = new System.Windows.Forms.CheckBox();
            this.cbFive = new System.Windows.Forms.CheckBox();
            this.cbSix = new System.Windows.Forms.CheckBox();
            this.cbSeven = new System.Windows.Forms.CheckBox();
            this.cbEight = new System.Windows.Forms.CheckBox();
            this.cbNine = new System.Windows.Forms.CheckBox();
            this.cbAsterisk = new System.Windows.Forms.CheckBox();
            this.cbPound = new System.Windows.Forms.CheckBox();
            this.lnkSelectAll = new System.Windows.Forms.LinkLabel();
            this.lnkUnselectAll = new System.Windows.Forms.LinkLabel();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.pnlDigits.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Location = new System.Drawing.Point( 0, 0 );
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add( this.pnlDigits );
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add( this.lnkUnselectAll );
            this.splitContainer1.Panel2.Controls.Add( this.lnkSelectAll );
            this.splitContainer1.Size = new System.Drawing.Size( 334, 46 );
            this.splitContainer1.SplitterDistance = 249;
            this.splitContainer1.TabIndex = 13;
            // 
            // pnlDigits
            // 
            this.pnlDigits.AutoSize = true;
            this.pnlDigits.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlDigits.Controls.Add( this.cbZero );
            this.pnlDigits.Controls.Add( this.cbOne );
            this.pnlDigits.Controls.Add( this.cbTwo );
            this.pnlDigits.Controls.Add( this.cbThree );
            this.pnlDigits.Controls.Add( this.cbFour );
            this.pnlDigits.Controls.Add( this.cbFive );
            this.pnlDigits.Controls.Add( this.cbSix );
            this.pnlDigits.Controls.Add( this.cbSeven );
            this.pnlDigits.Controls.Add( this.cbEight );
            this.pnlDigits.Controls.Add( this.cbNine );
            this.pnlDigits.Controls.Add( this.cbAsterisk );
            this.pnlDigits.Controls.Add( this.cbPound );
            this.pnlDigits.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlDigits.Location = new System.Drawing.Point( 0, 0 );
            this.pnlDigits.Name = "pnlDigits";
            this.pnlDigits.Size = new System.Drawing.Size( 249, 46 );
            this.pnlDigits.TabIndex = 1;
            // 
            // cbZero
            // 
            this.cbZero.AutoSize = true;
            this.cbZero.Location = new System.Drawing.Point( 3, 3 );
            this.cbZero.Name = "cbZero";
            this.cbZero.Size = new System.Drawing.Size( 32, 17 );
            this.cbZero.TabIndex = 0;
            this.cbZero.Tag = '0';
            this.cbZero.Text = "0";
            this.cbZero.UseVisualStyleBackColor = true;
            this.cbZero.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbOne
            // 
            this.cbOne.AutoSize = true;
            this.cbOne.Location = new System.Drawing.Point( 41, 3 );
            this.cbOne.Name = "cbOne";
            this.cbOne.Size = new System.Drawing.Size( 32, 17 );
            this.cbOne.TabIndex = 1;
            this.cbOne.Tag = '1';
            this.cbOne.Text = "1";
            this.cbOne.UseVisualStyleBackColor = true;
            this.cbOne.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbTwo
            // 
            this.cbTwo.AutoSize = true;
            this.cbTwo.Location = new System.Drawing.Point( 79, 3 );
            this.cbTwo.Name = "cbTwo";
            this.cbTwo.Size = new System.Drawing.Size( 32, 17 );
            this.cbTwo.TabIndex = 2;
            this.cbTwo.Tag = '2';
            this.cbTwo.Text = "2";
            this.cbTwo.UseVisualStyleBackColor = true;
            this.cbTwo.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbThree
            // 
            this.cbThree.AutoSize = true;
            this.cbThree.Location = new System.Drawing.Point( 117, 3 );
            this.cbThree.Name = "cbThree";
            this.cbThree.Size = new System.Drawing.Size( 32, 17 );
            this.cbThree.TabIndex = 3;
            this.cbThree.Tag = '3';
            this.cbThree.Text = "3";
            this.cbThree.UseVisualStyleBackColor = true;
            this.cbThree.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbFour
            // 
            this.cbFour.AutoSize = true;
            this.cbFour.Location = new System.Drawing.Point( 155, 3 );
            this.cbFour.Name = "cbFour";
            this.cbFour.Size = new System.Drawing.Size( 32, 17 );
            this.cbFour.TabIndex = 0;
            this.cbFour.Tag = '4';
            this.cbFour.Text = "4";
            this.cbFour.UseVisualStyleBackColor = true;
            this.cbFour.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbFive
            // 
            this.cbFive.AutoSize = true;
            this.cbFive.Location = new System.Drawing.Point( 193, 3 );
            this.cbFive.Name = "cbFive";
            this.cbFive.Size = new System.Drawing.Size( 32, 17 );
            this.cbFive.TabIndex = 5;
            this.cbFive.Tag = '5';
            this.cbFive.Text = "5";
            this.cbFive.UseVisualStyleBackColor = true;
            this.cbFive.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbSix
            // 
            this.cbSix.AutoSize = true;
            this.cbSix.Location = new System.Drawing.Point( 3, 26 );
            this.cbSix.Name = "cbSix";
            this.cbSix.Size = new System.Drawing.Size( 32, 17 );
            this.cbSix.TabIndex = 6;
            this.cbSix.Tag = '6';
            this.cbSix.Text = "6";
            this.cbSix.UseVisualStyleBackColor = true;
            this.cbSix.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbSeven
            // 
            this.cbSeven.AutoSize = true;
            this.cbSeven.Location = new System.Drawing.Point( 41, 26 );
            this.cbSeven.Name = "cbSeven";
            this.cbSeven.Size = new System.Drawing.Size( 32, 17 );
            this.cbSeven.TabIndex = 7;
            this.cbSeven.Tag = '7';
            this.cbSeven.Text = "7";
            this.cbSeven.UseVisualStyleBackColor = true;
            this.cbSeven.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbEight
            // 
            this.cbEight.AutoSize = true;
            this.cbEight.Location = new System.Drawing.Point( 79, 26 );
            this.cbEight.Name = "cbEight";
            this.cbEight.Size = new System.Drawing.Size( 32, 17 );
            this.cbEight.TabIndex = 8;
            this.cbEight.Tag = '8';
            this.cbEight.Text = "8";
            this.cbEight.UseVisualStyleBackColor = true;
            this.cbEight.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbNine
            // 
            this.cbNine.AutoSize = true;
            this.cbNine.Location = new System.Drawing.Point( 117, 26 );
            this.cbNine.Name = "cbNine";
            this.cbNine.Size = new System.Drawing.Size( 32, 17 );
            this.cbNine.TabIndex = 0;
            this.cbNine.Tag = '9';
            this.cbNine.Text = "9";
            this.cbNine.UseVisualStyleBackColor = true;
            this.cbNine.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbAsterisk
            // 
            this.cbAsterisk.AutoSize = true;
            this.cbAsterisk.Font = new System.Drawing.Font( "Microsoft Sans Serif", 9.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(177)) );
            this.cbAsterisk.Location = new System.Drawing.Point( 155, 25 );
            this.cbAsterisk.Margin = new System.Windows.Forms.Padding( 3, 2, 3, 3 );
            this.cbAsterisk.Name = "cbAsterisk";
            this.cbAsterisk.Size = new System.Drawing.Size( 32, 20 );
            this.cbAsterisk.TabIndex = 10;
            this.cbAsterisk.Tag = '*';
            this.cbAsterisk.Text = "*";
            this.cbAsterisk.UseVisualStyleBackColor = true;
            this.cbAsterisk.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // cbPound
            // 
            this.cbPound.AutoSize = true;
            this.cbPound.Location = new System.Drawing.Point( 193, 26 );
            this.cbPound.Name = "cbPound";
            this.cbPound.Size = new System.Drawing.Size( 33, 17 );
            this.cbPound.TabIndex = 11;
            this.cbPound.Tag = '#';
            this.cbPound.Text = "#";
            this.cbPound.UseVisualStyleBackColor = true;
            this.cbPound.CheckedChanged += new System.EventHandler( this.Digit_CheckedChanged );
            // 
            // lnkSelectAll
            // 
            this.lnkSelectAll.AutoSize = true;
            this.lnkSelectAll.Location = new System.Drawing.Point( 4, 4 );
            this.lnkSelectAll.Name = "lnkSelectAll";
            this.lnkSelectAll.Size = new System.Drawing.Size( 51, 13 );
            this.lnkSelectAll.TabIndex = 0;
            this.lnkSelectAll.TabStop = true;
            this.lnkSelectAll.Text = "Select All";
            this.lnkSelectAll.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler( this.lnkSelectAll_LinkClicked );
            // 
            // lnkUnselectAll
            // 
            this.lnkUnselectAll.AutoSize = true;
            this.lnkUnselectAll.Location = new System.Drawing.Point( 4, 25 );
            this.lnkUnselectAll.Name = "lnkUnselectAll";
            this.lnkUnselectAll.Size = new System.Drawing.Size( 63, 13 );
            this.lnkUnselectAll.TabIndex = 1;
            this.lnkUnselectAll.TabStop = true;
            this.lnkUnselectAll.Text = "Unselect All";
            this.lnkUnselectAll.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler( this.lnkUnselectAll_LinkClicked );
            // 
            // UCSelectedDTMFDigits
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF( 6F, 13F );
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add( this.splitContainer1 );
            this.Name = "UCSelectedDTMFDigits";
            this.Size = new System.Drawing.Size( 334, 46 );
            this.splitContainer1.Panel1.ResumeLayout( false );
            this.splitContainer1.Panel1.PerformLayout();
            this.splitContainer1.Panel2.ResumeLayout( false );
            this.splitContainer1.Panel2.PerformLayout();
            this.splitContainer1.ResumeLayout( false );
            this.pnlDigits.ResumeLayout( false );
            this.pnlDigits.PerformLayout();
            this.ResumeLayout( false );

        }

        #endregion

        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.FlowLayoutPanel pnlDigits;
        private System.Windows.Forms.CheckBox cbZero;
        private System.Windows.Forms.CheckBox cbOne;
        private System.Windows.Forms.CheckBox cbTwo;
        private System.Windows.Forms.CheckBox cbThree;
        private System.Windows.Forms.CheckBox cbFour;
        private System.Windows.Forms.CheckBox cbFive;
        private System.Windows.Forms.CheckBox cbSix;
        private System.Windows.Forms.CheckBox cbSeven;
        private System.Windows.Forms.CheckBox cbEight;
        private System.Windows.Forms.CheckBox cbNine;
        private System.Windows.Forms.CheckBox cbAsterisk;
        private System.Windows.Forms.CheckBox cbPound;
        private System.Windows.Forms.LinkLabel lnkSelectAll;
        private System.Windows.Forms.LinkLabel lnkUnselectAll;
    }
}
