/*
 * Edits the settings of a RegistryAction in a dialog. The caller fills the public selected fields,
 * which the Load handler copies into the path box, key list, host control and credential control.
 * On OK the values are validated, written back onto the sender action together with the validity
 * flag, and the sender's designer is invalidated before the form closes.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    public partial class FormRegistryAction : FormBase, ActivityLibrary.Interfaces.IValidatble
    {
        public FormRegistryAction()
        {
            InitializeComponent();
        }

        private RegistryAction _sender;
        private RegistryActionDesigner _senderTheme;

        /// <summary>
        /// Both references are used by btnOk_Click, which writes the edited values onto the action
        /// and invalidates its designer.
        /// </summary>
        public FormRegistryAction(RegistryAction sender, RegistryActionDesigner senderTheme) : this()
        {
            _sender = sender;
            _senderTheme = senderTheme;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            bool isValid = false;
            try
            {

                // Validate throws instead of returning false, so an empty field skips every
                // assignment below, shows its message and leaves the form open.
                isValid = Validate();
                _sender.Path = txtPath.Text;
                _sender.RegistryKey = cbRegistryKey.Text;
                _sender.UserName = userControlCredentials1.UserName;
                _sender.Password = userControlCredentials1.Password;
                _sender.HostName = ucHostNameList1.HostName;
                _sender.IsValid = isValid;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, @"Error", MessageBoxButtons.OK, MessageBoxIcon.Error);

            }
            finally
            {

                // The designer is invalidated and the form closed only after a save that passed
                // validation.
                if (isValid)
                {
                    _senderTheme.Invalidate();
                    Close();
                }
            }
        }

        /// <summary>
        /// Set these before the form is shown, because FormRegistry_Load reads them when the form
        /// loads.
        /// </summary>
        public string selectedKey = "";
        public string selectedPath = "";
        public string selectedHost = "";
        public string password = "";
        public string userName = "";

        private void FormRegistry_Load(object sender, EventArgs e)
        {
            txtPath.Text = selectedPath;
            cbRegistryKey.Text = selectedKey;
            ucHostNameList1.HostName = selectedHost;
            userControlCredentials1.UserName = userName;
            userControlCredentials1.Password = password;

        }

        /// <summary>
        /// Checks run in order of path, registry key and host, and the first empty one throws. User
        /// name and password are not checked.
        /// </summary>
        public bool Validate()
        {
            if (String.IsNullOrEmpty(txtPath.Text))
            {
                throw new Exception("Path can not be empty");
            }

            if (String.IsNullOrEmpty(cbRegistryKey.Text))
            {
                throw new Exception("Registry key can not be empty");
            }

            if (String.IsNullOrEmpty(ucHostNameList1.HostName))
            {
                throw new Exception("Host name can not be empty");
            }

            return true;
        }

    }
}
