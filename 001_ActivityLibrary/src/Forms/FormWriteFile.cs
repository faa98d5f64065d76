/*
 * Edits a WriteFile activity. Load copies its text, path, host, credentials and append flag into
 * the controls through wrapper properties, and OK validates them and copies them back before
 * closing. Validate throws on the first empty required field, and btnOk_Click turns that exception
 * into a message box and an invalid activity.
 */
using System;
using System.Windows.Forms;
using ActivityLibrary.BuilderResources;
using ActivityLibrary.Interfaces;

namespace ActivityLibrary.Forms
{
    public partial class FormWriteFile : FormBase, IValidatble
    {
        private WriteFile m_activity;

        public FormWriteFile(WriteFile activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        public string NewValue
        {
            get { return txtValue.Text; }
            set { txtValue.Text = value; }
        }

        public String SelectedPath
        {
            get { return txtPath.Text; }
            set { txtPath.Text = value; }
        }

        public String SelectedHost
        {
            get { return ucHostNameList1.HostName; }
            // Null or empty values are ignored, so an activity without a host keeps the control's
            // designer default of %Hostname%.
            set
            {
                if (!string.IsNullOrEmpty(value))
                {
                    ucHostNameList1.HostName = value;
                }
            }
        }

        public string Username
        {
            get { return userControlCredentials1.UserName; }
            set { userControlCredentials1.UserName = value; }
        }
        public string Password
        {
            get { return userControlCredentials1.Password; }
            set { userControlCredentials1.Password = value; }
        }

        public bool IsAppend
        {
            get { return cbAppend.Checked; }
            set { cbAppend.Checked = value; }
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // Validate returns true or throws, and any failure skips the copy-back, leaving
                // the activity's earlier settings in place.
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    m_activity.NewValue = NewValue;
                    m_activity.HostName = SelectedHost;
                    m_activity.Path = SelectedPath;
                    m_activity.UserName = Username;
                    m_activity.Password = Password;
                    m_activity.IsAppend = IsAppend;

                    Close();
                }
            }
            catch (Exception ex)
            {
                m_activity.IsValid = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void FormWriteFile_Load(object sender, EventArgs e)
        {
            // Goes through the property setters, so SelectedHost's rule for empty values applies
            // here.
            NewValue = m_activity.NewValue;
            SelectedPath = m_activity.Path;
            SelectedHost = m_activity.HostName;
            Username = m_activity.UserName;
            Password = m_activity.Password;
            IsAppend = m_activity.IsAppend;
        }

        /// <summary>
        /// Value, path and host must be non-empty. User name and password are not checked, so empty
        /// credentials pass.
        /// </summary>
        bool IValidatble.Validate()
        {
            if (string.IsNullOrEmpty(NewValue))
            {
                throw new Exception("Value to write can not be empty");
            }
            if (string.IsNullOrEmpty(txtPath.Text))
            {
                throw new Exception("Path can not be empty");
            }
            if (string.IsNullOrEmpty(ucHostNameList1.HostName))
            {
                throw new Exception("Host name can not be empty");
            }
            return true;
        }
    }
}
