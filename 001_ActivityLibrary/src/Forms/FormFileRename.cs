/*
 * Edits a FileRename activity in a dialog built on FormBase. On Load, the activity's host, user
 * name, password, path, file name and new file name are copied into the controls through this
 * form's properties. On OK, the IValidatble.Validate check runs, and the same six values are
 * copied back and the form closed only if it passes. Validate reports a missing field by throwing,
 * and btnOk_Click turns that into IsValid = false plus an error message box, leaving the dialog
 * open. The properties are thin wrappers over the text boxes and the host and credential user
 * controls.
 */
using System;
using System.ComponentModel;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Data.Odbc;
using System.Windows.Forms;
using System.Diagnostics.CodeAnalysis;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.Runtime;
using System.Workflow.Activities;
using System.Workflow.ComponentModel.Design;
using Microsoft.Win32;
using System.Net.Mail;
using System.IO;
using ActivityLibraryUserControls;

namespace ActivityLibrary.Forms
{
    public class FormFileRename : FormBase, Interfaces.IValidatble
    {
        /// <summary>
        /// Activity being edited; set once in the constructor, read on Load and written on a
        /// successful OK.
        /// </summary>
        FileRename m_activity;

        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.TextBox txtNewFileName;
        private System.Windows.Forms.TextBox txtFileName;
        private System.Windows.Forms.TextBox txtPathSource;
        private System.Windows.Forms.Label lblNewFileName;
        private System.Windows.Forms.Label lblFileName;
        private System.Windows.Forms.Label lblPathSource;
        private ActivityLibraryUserControls.UserControlCredentials ucCredentialsSource;
        private ActivityLibraryUserControls.UCHostNameList ucHostSource;

        #region Constructor

        public FormFileRename(FileRename activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        #endregion

        #region Events

        private void FormFileRename_Load(object sender, EventArgs e)
        {
            // The HostName setter ignores a null or empty activity host, so the control keeps its
            // designer default "%Hostname%".
            this.HostName = m_activity.HostName; 
            this.UserName = m_activity.UserName;
            this.Password = m_activity.Password;
            this.Path = m_activity.Path;
            this.FileName = m_activity.FileName;
            this.NewFileName = m_activity.NewFileName;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // Validate never returns false: it either returns true or throws, so reaching the
                // if means every required field is filled.
                m_activity.IsValid = ((Interfaces.IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    m_activity.HostName = this.HostName;
                    m_activity.UserName = this.UserName;
                    m_activity.Password = this.Password;
                    m_activity.Path = this.Path;
                    m_activity.FileName = this.FileName;
                    m_activity.NewFileName = this.NewFileName;
                    // Closing only on success keeps the dialog open so the user can correct the
                    // input after a failed check.
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                // Any exception, whether from Validate or from the assignments above, marks the
                // activity invalid. Assignments made before the throw stay in place.
                m_activity.IsValid = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        #endregion

        #region Properties

        public string HostName
        {
            get { return this.ucHostSource.HostName; }
            // Empty values are dropped so the host control keeps its current name.
            set { if (!string.IsNullOrEmpty(value)) { this.ucHostSource.HostName = value; } }
        }

        public string UserName
        {
            get { return this.ucCredentialsSource.UserName; }
            set { this.ucCredentialsSource.UserName = value; }
        }


        public string Password
        {
            get { return this.ucCredentialsSource.Password; }
            set { this.ucCredentialsSource.Password = value; }
        }

        public string Path
        {
            get { return this.txtPathSource.Text; }
            set { this.txtPathSource.Text = value; }
        }

        public string FileName
        {
            get { return this.txtFileName.Text; }
            set { this.txtFileName.Text = value; }
        }

        public string NewFileName
        {
            get { return this.txtNewFileName.Text; }
            set { this.txtNewFileName.Text = value; }
        }

        #endregion

        #region IValidatble methods

        /// <summary>
        /// Checks host name, path, file name and new file name in that order and throws on the
        /// first one that is null or empty. User name and password are not checked, so blank
        /// credentials pass.
        /// </summary>
        bool ActivityLibrary.Interfaces.IValidatble.Validate()
        {
            if (string.IsNullOrEmpty(this.HostName))
            {
                throw new Exception("Host name is missing.");
            }

            if (string.IsNullOrEmpty(this.Path))
            {
                throw new Exception("Path is missing.");
            }

            if (string.IsNullOrEmpty(this.FileName))
            {
                throw new Exception("File name is missing.");
            }

            if (string.IsNullOrEmpty(this.NewFileName))
            {
                throw new Exception("New file name is missing.");
            }

            return true;
        }

        #endregion

        #region Designer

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
            this.txtPathSource = new System.Windows.Forms.TextBox();
            this.lblPathSource = new System.Windows.Forms.Label();
            this.ucCredentialsSource = new ActivityLibraryUserControls.UserControlCredentials();
            this.ucHostSource = new ActivityLibraryUserControls.UCHostNameList();
            this.lblFileName = new System.Windows.Forms.Label();
            this.txtFileName = new System.Windows.Forms.TextBox();
            this.lblNewFileName = new System.Windows.Forms.Label();
            this.txtNewFileName = new System.Windows.Forms.TextBox();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.txtNewFileName);
            this.gbSettings.Controls.Add(this.txtFileName);
            this.gbSettings.Controls.Add(this.txtPathSource);
            this.gbSettings.Controls.Add(this.lblNewFileName);
            this.gbSettings.Controls.Add(this.lblFileName);
            this.gbSettings.Controls.Add(this.lblPathSource);
            this.gbSettings.Controls.Add(this.ucCredentialsSource);
            this.gbSettings.Controls.Add(this.ucHostSource);
            this.gbSettings.Size = new System.Drawing.Size(349, 198);
            // 
            // btnOk
            // 
            this.btnOk.Tag = "6";
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(363, 105);
            // 
            // txtPathSource
            // 
            this.txtPathSource.Location = new System.Drawing.Point(97, 21);
            this.txtPathSource.Name = "txtPathSource";
            this.txtPathSource.Size = new System.Drawing.Size(232, 20);
            this.txtPathSource.TabIndex = 1;
            // 
            // lblPathSource
            // 
            this.lblPathSource.AutoSize = true;
            this.lblPathSource.Location = new System.Drawing.Point(14, 25);
            this.lblPathSource.Name = "lblPathSource";
            this.lblPathSource.Size = new System.Drawing.Size(32, 13);
            this.lblPathSource.TabIndex = 6;
            this.lblPathSource.Text = "Path:";
            // 
            // ucCredentialsSource
            // 
            this.ucCredentialsSource.Location = new System.Drawing.Point(9, 123);
            this.ucCredentialsSource.Name = "ucCredentialsSource";
            this.ucCredentialsSource.Password = "";
            this.ucCredentialsSource.Size = new System.Drawing.Size(210, 54);
            this.ucCredentialsSource.TabIndex = 5;
            this.ucCredentialsSource.UserName = "";
            // 
            // ucHostSource
            // 
            this.ucHostSource.HostName = "%Hostname%";
            this.ucHostSource.Location = new System.Drawing.Point(9, 99);
            this.ucHostSource.Name = "ucHostSource";
            this.ucHostSource.Size = new System.Drawing.Size(210, 24);
            this.ucHostSource.TabIndex = 4;
            this.ucHostSource.Title = "Host name:";
            // 
            // lblFileName
            // 
            this.lblFileName.AutoSize = true;
            this.lblFileName.Location = new System.Drawing.Point(14, 52);
            this.lblFileName.Name = "lblFileName";
            this.lblFileName.Size = new System.Drawing.Size(57, 13);
            this.lblFileName.TabIndex = 6;
            this.lblFileName.Text = "File Name:";
            // 
            // txtFileName
            // 
            this.txtFileName.Location = new System.Drawing.Point(97, 48);
            this.txtFileName.Name = "txtFileName";
            this.txtFileName.Size = new System.Drawing.Size(122, 20);
            this.txtFileName.TabIndex = 2;
            // 
            // lblNewFileName
            // 
            this.lblNewFileName.AutoSize = true;
            this.lblNewFileName.Location = new System.Drawing.Point(12, 78);
            this.lblNewFileName.Name = "lblNewFileName";
            this.lblNewFileName.Size = new System.Drawing.Size(82, 13);
            this.lblNewFileName.TabIndex = 6;
            this.lblNewFileName.Text = "New File Name:";
            // 
            // txtNewFileName
            // 
            this.txtNewFileName.Location = new System.Drawing.Point(97, 75);
            this.txtNewFileName.Name = "txtNewFileName";
            this.txtNewFileName.Size = new System.Drawing.Size(122, 20);
            this.txtNewFileName.TabIndex = 3;
            // 
            // FormFileRename
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(364, 336);
            this.Name = "FormFileRename";
            this.Text = "FormFileRename";
            this.Load += new System.EventHandler(this.FormFileRename_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion
    }
}
