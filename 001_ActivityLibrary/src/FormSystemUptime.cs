/*
 * Provides the settings dialog for a SystemUptime activity, covering its host and credentials. The
 * caller fills the public selectedHost, username and password fields before the form is shown. On
 * load, these values are copied into the host list and credentials controls. OK checks that a host
 * name is present, then writes the control values and a validity flag back to the activity and
 * closes. If the check throws, its message is shown and the form stays open with the activity
 * untouched.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using ActivityLibrary.Designers;
using ActivityLibrary.Interfaces;
using ActivityLibraryUserControls;
using System.Drawing;

namespace ActivityLibrary
{
    public class FormSystemUptime : FormBase, IValidatble
    {
        /// <summary>
        /// Activity that btnOk_Click writes into; it is set only by the constructor that takes a
        /// SystemUptime, and stays null otherwise.
        /// </summary>
        private SystemUptime m_activity;
        /// <summary>
        /// These fields are read once in the Load handler and replace the designer defaults, such
        /// as the "%Hostname%" host name.
        /// </summary>
        public string selectedHost;
        public string password;
        public string username;

        #region Constructor
        public FormSystemUptime()
        {
            InitializeComponent();
        }

        public FormSystemUptime(SystemUptime sender)
        {
            InitializeComponent();
            m_activity = sender;
        }
        #endregion

        #region Events
        private void FormSystemUptime_Load(object sender, EventArgs e)
        {
            ucHostNameList1.HostName = this.selectedHost;
            userControlCredentials1.Password = this.password;
            userControlCredentials1.UserName = this.username;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            bool blnValid = false;

            try
            {
                // blnValid can only end up true here, since Validate either returns true or
                // throws, and a throw skips every assignment and the Close call below.
                blnValid = this.Validate();

                m_activity.HostName = ucHostNameList1.HostName;
                m_activity.Password = userControlCredentials1.Password;
                m_activity.UserName = userControlCredentials1.UserName;
                m_activity.IsValid = blnValid;

                this.Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        #endregion

        #region Interfaces and Methods
        /// <summary>
        /// Only checks the host name: a null or empty value throws an Exception whose message
        /// btnOk_Click shows in an error box.
        /// </summary>
        private bool Validate()
        {
            if (string.IsNullOrEmpty(ucHostNameList1.HostName))
                throw new Exception("Host name cannot be empty");

            return true;
        }

        /// <summary>
        /// The interface method calls the base form's Validate, not the private host-name check
        /// above, so callers using IValidatble get a different test.
        /// </summary>
        bool IValidatble.Validate()
        {
            return base.Validate();
        }
        #endregion


        #region Windows
        private System.ComponentModel.IContainer components = null;
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;
        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;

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

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.userControlCredentials1);
            this.gbSettings.Controls.Add(this.ucHostNameList1);
            this.gbSettings.Size = new System.Drawing.Size(375, 116);
            // 
            // btnOk
            // 
            this.btnOk.Location = new System.Drawing.Point(313, 3);
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(233, 3);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.ActivityDescription = "Returns the system's uptime in seconds.";
            this.userControlGeneral1.Size = new System.Drawing.Size(389, 105);
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new System.Drawing.Point(6, 19);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new System.Drawing.Size(210, 24);
            this.ucHostNameList1.TabIndex = 0;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new System.Drawing.Point(6, 43);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "";
            this.userControlCredentials1.Size = new System.Drawing.Size(210, 60);
            this.userControlCredentials1.TabIndex = 1;
            this.userControlCredentials1.UserName = "";
            // 
            // FormSystemUptime
            // 
            this.ActivityDescription = "Returns the system's uptime in seconds.";
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(390, 254);
            this.Name = "FormSystemUptime";
            this.Text = "FormSystemUptime";
            this.Load += new System.EventHandler(this.FormSystemUptime_Load);
            this.gbSettings.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion

    }
}
