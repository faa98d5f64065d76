/*
 * Shows a fixed-size tool-window dialog, centred on its parent, with read-only rich text from the
 * form's resources and a Close button docked at the bottom that closes it with DialogResult.OK;
 * clicked links are opened by the shell.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Diagnostics;
using Infragistics.Win.Misc;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// Summary description for ILMergeNotice.
    /// </summary>
    public class ILMergeNotice : System.Windows.Forms.Form
    {
        /// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;
        private RichTextBox richTextBox1;
        private UltraButton btnClose;

        public ILMergeNotice()
        {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();
        }

        private void richTextBox1_LinkClicked(object sender, System.Windows.Forms.LinkClickedEventArgs e)
        {
            // The clicked link's text goes straight to Process.Start, so the shell opens it with
            // its registered handler.
            Process.Start(e.LinkText);
        }

        /// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing)
        {
            if (disposing)
            {
                if (components != null) 
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof (ILMergeNotice));
            this.richTextBox1 = new RichTextBox();
            this.btnClose = new UltraButton();
            this.SuspendLayout();
            // 
            // richTextBox1
            // 
            this.richTextBox1.BorderStyle = BorderStyle.None;
            this.richTextBox1.Cursor = Cursors.Default;
            this.richTextBox1.Location = new Point(13, 19);
            this.richTextBox1.Name = "richTextBox1";
            this.richTextBox1.ReadOnly = true;
            this.richTextBox1.Size = new Size(267, 221);
            this.richTextBox1.TabIndex = 0;
            this.richTextBox1.Text = resources.GetString("richTextBox1.Text");
            this.richTextBox1.LinkClicked += new LinkClickedEventHandler(this.richTextBox1_LinkClicked);
            // 
            // btnClose
            // 
            this.btnClose.DialogResult = DialogResult.OK;
            this.btnClose.Dock = DockStyle.Bottom;
            this.btnClose.Location = new Point(0, 254);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new Size(288, 23);
            this.btnClose.TabIndex = 1;
            this.btnClose.Text = "Close";
            // 
            // ILMergeNotice
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(288, 277);
            this.Controls.Add(this.btnClose);
            this.Controls.Add(this.richTextBox1);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.Name = "ILMergeNotice";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.SizeGripStyle = SizeGripStyle.Hide;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Microsoft ILMerge Utility Required";
            this.ResumeLayout(false);

        }
    }
}
