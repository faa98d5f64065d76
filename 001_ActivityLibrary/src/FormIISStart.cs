/*
 * Edits the host name and credentials of an IISStart activity in a dialog. The caller sets the
 * public selected fields before the form loads, and Load copies them into the controls. OK checks
 * that a host name is present, writes the host name, user name, password and IsValid back to the
 * activity, then repaints the designer and closes.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    public partial class FormIISStart : FormBase, Interfaces.IValidatble
    {
        private IISStart _sender;
        private IISStartDesigner _senderTheme;

        public FormIISStart()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Only this constructor sets the activity and designer that OK writes to and repaints.
        /// </summary>
        public FormIISStart(IISStart sender, IISStartDesigner senderTheme)
        {
            InitializeComponent();
            _sender = sender;
            _senderTheme = senderTheme;
        }

        public string selectedHostName;
        public string selectedUserName;
        public string selectedPassword;

        #region Method
        private void btnOk_Click(object sender, EventArgs e)
        {
            bool valid = false;
            try
            {
                // If this throws, valid stays false, nothing is written to the activity, and the
                // finally block leaves the dialog open after the error is shown.
                valid = Validate();
                _sender.HostName = this.ucHostNameList1.HostName;
                _sender.UserName = this.userControlCredentials1.UserName;
                _sender.Password = this.userControlCredentials1.Password;
                _sender.IsValid = valid;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (valid)
                {
                    _senderTheme.Invalidate();
                    this.Close();
                }
            }
        }

        private void FormIISStart_Load(object sender, EventArgs e)
        {
            // An empty value keeps the control's own default host name instead of blanking it.
            if (!string.IsNullOrEmpty(selectedHostName))
            {
                this.ucHostNameList1.HostName = selectedHostName;
            }
            this.userControlCredentials1.UserName = selectedUserName;
            this.userControlCredentials1.Password = selectedPassword;
        }

        private bool Validate()
        {
            if (string.IsNullOrEmpty(this.ucHostNameList1.HostName))
            {
                throw new NotImplementedException("Host name cannot be empty");
            }

            return true;
        }
        #endregion

        /// <summary>
        /// Calls the base class's Validate, not the host-name check of this form.
        /// </summary>
        bool Interfaces.IValidatble.Validate()
        {
            return base.Validate();
        }
    }
}
