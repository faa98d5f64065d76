using System.ComponentModel;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    partial class UCIncidentType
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
            this.groupBoxType = new GroupBox();
            this.rbDevice = new RadioButton();
            this.rbProcess = new RadioButton();
            this.groupBoxType.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBoxType
            // 
            this.groupBoxType.Anchor =
                ((AnchorStyles)
                 (((AnchorStyles.Top | AnchorStyles.Left)
                   | AnchorStyles.Right)));
            this.groupBoxType.Controls.Add(this.rbDevice);
            this.groupBoxType.Controls.Add(this.rbProcess);
            this.groupBoxType.Location = new System.Drawing.Point(8, 3);
            this.groupBoxType.Name = "groupBoxType";
            this.groupBoxType.Size = new System.Drawing.Size(258, 58);
            this.groupBoxType.TabIndex = 24;
            this.groupBoxType.TabStop = false;
            this.groupBoxType.Text = "Type";
            // 
            // rbDevice
            // 
            this.rbDevice.AutoSize = true;
            this.rbDevice.Location = new System.Drawing.Point(6, 19);
            this.rbDevice.Name = "rbDevice";
            this.rbDevice.Size = new System.Drawing.Size(59, 17);
            this.rbDevice.TabIndex = 0;
            this.rbDevice.Text = "Device";
            this.rbDevice.UseVisualStyleBackColor = true;
            this.rbDevice.CheckedChanged += new System.EventHandler(this.rbDevice_CheckedChanged);
            // 
            // rbProcess
            // 
            this.rbProcess.AutoSize = true;
            this.rbProcess.Location = new System.Drawing.Point(81, 19);
            this.rbProcess.Name = "rbProcess";
            this.rbProcess.Size = new System.Drawing.Size(63, 17);
            this.rbProcess.TabIndex = 1;
            this.rbProcess.Text = "Process";
            this.rbProcess.UseVisualStyleBackColor = true;
            this.rbProcess.CheckedChanged += new System.EventHandler(this.rbProcess_CheckedChanged);
            // 
            // UCIncidentType
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.groupBoxType);
            this.Name = "UCIncidentType";
            this.Size = new System.Drawing.Size(269, 63);
            this.groupBoxType.ResumeLayout(false);
            this.groupBoxType.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private GroupBox groupBoxType;
        private RadioButton rbDevice;
        private RadioButton rbProcess;
    }
}
