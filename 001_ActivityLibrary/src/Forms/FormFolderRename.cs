/*
 * Dialog that edits a FolderRename activity: host, credentials, path, folder name and new folder
 * name. Load copies the activity values into the controls through the wrapper properties. OK runs
 * the interface check, and only when it passes does it copy all six values back and close. A
 * failed check throws; the catch sets IsValid to false, shows the message and keeps the dialog
 * open. The properties simply forward to the text boxes and to the host and credential user
 * controls.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using ActivityLibrary.Interfaces;
using ActivityLibraryUserControls;

namespace ActivityLibrary.Forms
{
    public class FormFolderRename : FormBase, IValidatble
    {
        /// <summary>
        /// The activity is edited in place; its fields change only on a successful OK.
        /// </summary>
        private FolderRename m_activity;
        private IContainer components = null;
        private TextBox txtNewFolderName;
        private TextBox txtFolderName;
        private TextBox txtPathSource;
        private Label lblNewFileName;
        private Label lblFileName;
        private Label lblPathSource;
        private UserControlCredentials ucCredentialsSource;
        private UCHostNameList ucHostSource;

        public FormFolderRename(FolderRename activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        private void FormFolderRename_Load(object sender, EventArgs e)
        {
            HostName = m_activity.HostName;
            UserName = m_activity.UserName;
            Password = m_activity.Password;
            Path = m_activity.Path;
            FolderName = m_activity.FolderName;
            NewFolderName = m_activity.NewFolderName;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // The check throws on the first missing field instead of returning false, so the
                // catch block is the usual failure path.
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    m_activity.HostName = HostName;
                    m_activity.UserName = UserName;
                    m_activity.Password = Password;
                    m_activity.Path = Path;
                    m_activity.FolderName = FolderName;
                    m_activity.NewFolderName = NewFolderName;
                    Close();
                }
            }
            catch (Exception ex)
            {
                m_activity.IsValid = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        public string HostName
        {
            get { return ucHostSource.HostName; }
            // A null or empty host from the activity is ignored, so the control keeps the
            // "%Hostname%" default set in InitializeComponent.
            set { if (!string.IsNullOrEmpty(value)) ucHostSource.HostName = value; }
        }

        public string UserName
        {
            get { return ucCredentialsSource.UserName; }
            set { ucCredentialsSource.UserName = value; }
        }

        public string Password
        {
            get { return ucCredentialsSource.Password; }
            set { ucCredentialsSource.Password = value; }
        }

        public string Path
        {
            get { return txtPathSource.Text; }
            set { txtPathSource.Text = value; }
        }

        public string FolderName
        {
            get { return txtFolderName.Text; }
            set { txtFolderName.Text = value; }
        }

        public string NewFolderName
        {
            get { return txtNewFolderName.Text; }
            set { txtNewFolderName.Text = value; }
        }

        #region IValidatble Members

        /// <summary>
        /// Fields are checked in the order host, path, folder name, new name; for example, a set
        /// host with an empty path throws "Path is missing." User name and password may be empty.
        /// </summary>
        bool IValidatble.Validate()
        {
            if (string.IsNullOrEmpty(HostName)) throw new Exception("Host name is missing.");
            if (string.IsNullOrEmpty(Path)) throw new Exception("Path is missing.");
            if (string.IsNullOrEmpty(FolderName)) throw new Exception("Folder name is missing.");
            if (string.IsNullOrEmpty(NewFolderName)) throw new Exception("New folder name is missing.");

            return true;
        }


        #endregion

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Adds the controls to gbSettings, inherited from FormBase, and wires btnOk and Load; the
        /// Load handler depends on these controls already existing.
        /// </summary>
        private void InitializeComponent()
        {
            this.txtPathSource = new System.Windows.Forms.TextBox();
            this.lblPathSource = new System.Windows.Forms.Label();
            this.ucCredentialsSource = new ActivityLibraryUserControls.UserControlCredentials();
            this.ucHostSource = new ActivityLibraryUserControls.UCHostNameList();
            this.lblFileName = new System.Windows.Forms.Label();
            this.txtFolderName = new System.Windows.Forms.TextBox();
            this.lblNewFileName = new System.Windows.Forms.Label();
            this.txtNewFolderName = new System.Windows.Forms.TextBox();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.txtNewFolderName);
            this.gbSettings.Controls.Add(this.txtFolderName);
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
            this.txtPathSource.TabIndex = 7;
            // 
            // lblPathSource
            // 
            this.lblPathSource.AutoSize = true;
            this.lblPathSource.Location = new System.Drawing.Point(13, 25);
            this.lblPathSource.Name = "lblPathSource";
            this.lblPathSource.Size = new System.Drawing.Size(32, 13);
            this.lblPathSource.TabIndex = 6;
            this.lblPathSource.Text = "Path:";
            // 
            // ucCredentialsSource
            // 
            this.ucCredentialsSource.Location = new System.Drawing.Point(9, 127);
            this.ucCredentialsSource.Name = "ucCredentialsSource";
            this.ucCredentialsSource.Password = "";
            this.ucCredentialsSource.Size = new System.Drawing.Size(210, 54);
            this.ucCredentialsSource.TabIndex = 5;
            this.ucCredentialsSource.UserName = "";
            // 
            // ucHostSource
            // 
            this.ucHostSource.HostName = "%Hostname%";
            this.ucHostSource.Location = new System.Drawing.Point(9, 102);
            this.ucHostSource.Name = "ucHostSource";
            this.ucHostSource.Size = new System.Drawing.Size(210, 24);
            this.ucHostSource.TabIndex = 4;
            this.ucHostSource.Title = "Host name:";
            // 
            // lblFileName
            // 
            this.lblFileName.AutoSize = true;
            this.lblFileName.Location = new System.Drawing.Point(12, 52);
            this.lblFileName.Name = "lblFileName";
            this.lblFileName.Size = new System.Drawing.Size(70, 13);
            this.lblFileName.TabIndex = 6;
            this.lblFileName.Text = "Folder Name:";
            // 
            // txtFolderName
            // 
            this.txtFolderName.Location = new System.Drawing.Point(97, 49);
            this.txtFolderName.Name = "txtFolderName";
            this.txtFolderName.Size = new System.Drawing.Size(122, 20);
            this.txtFolderName.TabIndex = 7;
            // 
            // lblNewFileName
            // 
            this.lblNewFileName.AutoSize = true;
            this.lblNewFileName.Location = new System.Drawing.Point(12, 80);
            this.lblNewFileName.Name = "lblNewFileName";
            this.lblNewFileName.Size = new System.Drawing.Size(63, 13);
            this.lblNewFileName.TabIndex = 6;
            this.lblNewFileName.Text = "New Name:";
            // 
            // txtNewFolderName
            // 
            this.txtNewFolderName.Location = new System.Drawing.Point(97, 77);
            this.txtNewFolderName.Name = "txtNewFolderName";
            this.txtNewFolderName.Size = new System.Drawing.Size(122, 20);
            this.txtNewFolderName.TabIndex = 7;
            // 
            // FormFolderRename
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(364, 336);
            this.Name = "FormFolderRename";
            this.Text = "FormFolderRename";
            this.Load += new System.EventHandler(this.FormFolderRename_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);

        }
    }
}
