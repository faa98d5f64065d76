using System.ComponentModel;
using System.Windows.Forms;
using ActivityLibrary.BuilderResources;

namespace ActivityLibrary.Forms
{
    partial class FormWriteFile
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
            lblValue = new System.Windows.Forms.Label();
            txtValue = new System.Windows.Forms.TextBox();
            cbAppend = new System.Windows.Forms.CheckBox();
            lblPath = new System.Windows.Forms.Label();
            txtPath = new System.Windows.Forms.TextBox();
            ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            gbDestinationAndCredentials = new System.Windows.Forms.GroupBox();
            userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            gbSettings.SuspendLayout();
            gbDestinationAndCredentials.SuspendLayout();
            SuspendLayout();
            // 
            // gbSettings
            // 
            gbSettings.Controls.Add(gbDestinationAndCredentials);
            gbSettings.Controls.Add(txtPath);
            gbSettings.Controls.Add(lblPath);
            gbSettings.Controls.Add(cbAppend);
            gbSettings.Controls.Add(txtValue);
            gbSettings.Controls.Add(lblValue);
            gbSettings.Size = new System.Drawing.Size(424, 317);
            // 
            // btnOk
            // 
            btnOk.Click += new System.EventHandler(btnOk_Click);
            // 
            // userControlGeneral1
            // 
            userControlGeneral1.Size = new System.Drawing.Size(438, 105);
            // 
            // lblValue
            // 
            lblValue.AutoSize = true;
            lblValue.Location = new System.Drawing.Point(7, 20);
            lblValue.Name = "lblValue";
            lblValue.Size = new System.Drawing.Size(37, 13);
            lblValue.TabIndex = 0;
            lblValue.Text = "Value:";
            // 
            // txtValue
            // 
            txtValue.Location = new System.Drawing.Point(68, 20);
            txtValue.Multiline = true;
            txtValue.Name = "txtValue";
            txtValue.Size = new System.Drawing.Size(339, 71);
            txtValue.TabIndex = 1;
            // 
            // cbAppend
            // 
            cbAppend.AutoSize = true;
            cbAppend.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            cbAppend.Location = new System.Drawing.Point(317, 98);
            cbAppend.Name = "cbAppend";
            cbAppend.Size = new System.Drawing.Size(91, 17);
            cbAppend.TabIndex = 2;
            cbAppend.Text = "Append to file";
            cbAppend.UseVisualStyleBackColor = true;
            // 
            // lblPath
            // 
            lblPath.AutoSize = true;
            lblPath.Location = new System.Drawing.Point(10, 130);
            lblPath.Name = "lblPath";
            lblPath.Size = new System.Drawing.Size(32, 13);
            lblPath.TabIndex = 3;
            lblPath.Text = "Path:";
            // 
            // txtPath
            // 
            txtPath.Location = new System.Drawing.Point(68, 130);
            txtPath.Name = "txtPath";
            txtPath.Size = new System.Drawing.Size(339, 20);
            txtPath.TabIndex = 4;
            // 
            // ucHostNameList1
            // 
            ucHostNameList1.HostName = "%Hostname%";
            ucHostNameList1.Location = new System.Drawing.Point(6, 31);
            ucHostNameList1.Name = "ucHostNameList1";
            ucHostNameList1.Size = new System.Drawing.Size(210, 24);
            ucHostNameList1.TabIndex = 5;
            ucHostNameList1.Title = "Host name:";
            // 
            // gbDestinationAndCredentials
            // 
            gbDestinationAndCredentials.Controls.Add(userControlCredentials1);
            gbDestinationAndCredentials.Controls.Add(ucHostNameList1);
            gbDestinationAndCredentials.Location = new System.Drawing.Point(13, 173);
            gbDestinationAndCredentials.Name = "gbDestinationAndCredentials";
            gbDestinationAndCredentials.Size = new System.Drawing.Size(394, 130);
            gbDestinationAndCredentials.TabIndex = 6;
            gbDestinationAndCredentials.TabStop = false;
            gbDestinationAndCredentials.Text = "Destination and Credentials";
            // 
            // userControlCredentials1
            // 
            userControlCredentials1.Location = new System.Drawing.Point(6, 55);
            userControlCredentials1.Name = "userControlCredentials1";
            userControlCredentials1.Password = "";
            userControlCredentials1.Size = new System.Drawing.Size(210, 60);
            userControlCredentials1.TabIndex = 6;
            userControlCredentials1.UserName = "";
            // 
            // FormWriteFile
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(439, 455);
            Name = "FormWriteFile";
            Text = "FormWriteFile";
            Load += new System.EventHandler(FormWriteFile_Load);
            gbSettings.ResumeLayout(false);
            gbSettings.PerformLayout();
            gbDestinationAndCredentials.ResumeLayout(false);
            ResumeLayout(false);

        }

        #endregion

        protected System.Windows.Forms.Label lblValue;
        protected System.Windows.Forms.CheckBox cbAppend;
        protected System.Windows.Forms.TextBox txtValue;
        protected System.Windows.Forms.TextBox txtPath;
        protected System.Windows.Forms.Label lblPath;
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;
        private System.Windows.Forms.GroupBox gbDestinationAndCredentials;
        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;
    }
}
