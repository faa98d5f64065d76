/*
 * Load copies the public fields into the controls, and OK checks the pool and host names, writes
 * the control values to the activity and closes. If a check fails, a message box shows the error,
 * the form stays open and the activity is left unchanged.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    public partial class FormApplicationPoolRecycle : FormBase, ActivityLibrary.Interfaces.IValidatble
    {
        #region Properties

        /// <summary>
        /// Load reads these fields, so set them before the form is shown; OK does not write back to
        /// them.
        /// </summary>
        public string selectedHost;
        public string password;
        public string username;
        public string poolName;

        private ApplicationPoolRecycleDesigner poolDesigner;

        private ApplicationPoolRecycle m_activity;

        #endregion Properties

        public FormApplicationPoolRecycle()
        {
            InitializeComponent();
        }

        public FormApplicationPoolRecycle(ApplicationPoolRecycle sender)
        {
            InitializeComponent();
            m_activity = sender;
        }

        private void FormApplicationPoolRecycle_Load(object sender, EventArgs e)
        {
            AppNameText.Text = poolName;
            ucHostNameList1.HostName = selectedHost;
            userControlCredentials1.Password = password;
            userControlCredentials1.UserName = username;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            bool valid = false;
            try
            {
                // Validate throws instead of returning false, so none of the assignments below run
                // on failure, and valid is always true here.
                valid = Validate();
                m_activity.HostName = ucHostNameList1.HostName;
                m_activity.Password = userControlCredentials1.Password;
                m_activity.UserName = userControlCredentials1.UserName;
                m_activity.ApplicationPoolName = AppNameText.Text;
                m_activity.IsValid = valid;
                Close();
            }
            catch (Exception exception)
            {
                MessageBox.Show(exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private bool Validate()
        {
            // Pool name is checked first, so when both are empty the message names the pool.
            if(string.IsNullOrEmpty(AppNameText.Text))
            {
                throw new Exception("Application pool name cannot be empty");
            }

            if (string.IsNullOrEmpty(ucHostNameList1.HostName))
            {
                throw new Exception("Host name cannot be empty");
            }
            return true;
        }
    }
}
