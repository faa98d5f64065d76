/*
 * Edits a user-authentication activity, which holds a host name, a user name and a password.
 * Before showing the form, the caller fills selectedHostName, userName and password. On Load,
 * those values are pushed into the host-name list control and the credentials control. When OK is
 * pressed, only the host name is required. All three values are copied to the activity, which is
 * marked valid. The form then closes and the activity's designer is redrawn. Any exception is
 * shown in a message box and keeps the form open.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    /// <summary>
    /// The form used for a new activity to select the desired host name
    /// </summary>
    public class FormUserAuthentication : FormBase, Interfaces.IValidatble
    {
        /// <summary>
        /// The activity that has been dragged on the workflow form and is opening this form
        /// </summary>
        private UserAuthentication _sender;
        /// <summary>
        /// The user designer interface of the activity
        /// </summary>
        private UserAuthenticationDesigner _senderTheme;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;
        public string password;
        public string userName;
        public string selectedHostName;
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;

        public FormUserAuthentication()
        {
            InitializeComponent();
        }

        public FormUserAuthentication(UserAuthentication sender, UserAuthenticationDesigner senderTheme)
        {
            InitializeComponent();
            _sender = sender;
            _senderTheme = senderTheme;
        }


        private void FormUserAuthentication_Load(object sender, EventArgs e)
        {
            // Load runs after InitializeComponent, so these assignments replace the designer
            // defaults. Those defaults are the %Hostname% text and an empty user name.
            ucHostNameList1.HostName = selectedHostName;
            userControlCredentials1.Password = password;
            userControlCredentials1.UserName = userName;
        }

        private void btnOk_Click(object sender, System.EventArgs e)
        {
            bool success = false;
            try
            {
                // Only the host name is checked here, so an empty user name or password is still
                // saved.
                success = Validate();
                _sender.HostName = ucHostNameList1.HostName;
                _sender.Password = userControlCredentials1.Password;
                _sender.UserName = userControlCredentials1.UserName;
                _sender.IsValid = success;
            }
            catch (System.Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (success)
                {
                    // Unlike the memory-clean form, this form closes before the designer is
                    // invalidated.
                    this.Close();
                    _senderTheme.Invalidate();
                }
            }

        }

        /// <summary>
        /// Throws instead of returning false, so btnOk_Click's catch can show the text as the error
        /// message.
        /// </summary>
        protected bool Validate()
        {
            if (string.IsNullOrEmpty(ucHostNameList1.HostName))
            {
                throw new System.Exception("Host name cannot be empty");
            }
            else
            {
                return true;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.ucHostNameList1);
            this.gbSettings.Controls.Add(this.userControlCredentials1);
            this.gbSettings.Size = new System.Drawing.Size(375, 106);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(389, 105);
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new System.Drawing.Point(6, 44);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "ENCRYPTED_PASSWORD_PLACEHOLDER";
            this.userControlCredentials1.Size = new System.Drawing.Size(210, 60);
            this.userControlCredentials1.TabIndex = 0;
            this.userControlCredentials1.UserName = "";
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new System.Drawing.Point(6, 20);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new System.Drawing.Size(212, 24);
            this.ucHostNameList1.TabIndex = 2;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // FormUserAuthentication
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(390, 244);
            this.Name = "FormUserAuthentication";
            this.Text = "FormLoginCheck";
            this.Load += new System.EventHandler(this.FormUserAuthentication_Load);
            this.gbSettings.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion
    }
}
