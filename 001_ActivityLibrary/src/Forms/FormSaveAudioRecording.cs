/*
 * Dialog that edits a SaveAudioRecording activity. On Load it copies the activity's settings into
 * the controls. On OK it validates the controls and copies them back only if they pass. Validation
 * reports problems by throwing, and the OK handler turns any exception into an error box and an
 * invalid activity. The "save to file" checkbox enables or disables the panel holding path, host
 * and credentials.
 */
using System;
using ActivityLibrary.Interfaces;

namespace ActivityLibrary.Forms
{
    public partial class FormSaveAudioRecording : FormBase, IValidatble
    {
        /// <summary>
        /// The activity passed to the constructor; Load reads from it and OK writes to it.
        /// </summary>
        private SaveAudioRecording m_activity;

        #region "Properties"

        public bool SaveToLog 
        {
            get { return cbSaveToLog.Checked; }
            set { cbSaveToLog.Checked = value; }
        }

        public bool SaveToFile 
        {
            get { return cbSaveToFile.Checked; }
            set
            {
                cbSaveToFile.Checked = value;
                // Keeps the file options usable only while saving to a file is chosen.
                pnlSaveToFileOptions.Enabled = value;
            }
        }

        public string VariableName 
        {
            get { return txtValue.Text; }
            set { txtValue.Text = value; }
        }

        public string SelectedPath 
        {
            get { return txtPath.Text; }
            set { txtPath.Text = value; }
        }

        public string SelectedHost
        {
            get { return ucHostNameList1.HostName; }
            set
            {
                // Null or empty values are ignored, so the host list keeps its "%Hostname%"
                // default when the activity has no host.
                if (!String.IsNullOrEmpty(value))
                    ucHostNameList1.HostName = value;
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

        #endregion

        #region "Events"

        public FormSaveAudioRecording(SaveAudioRecording activity) 
        {
            InitializeComponent();
            m_activity = activity;
        }

        /// <summary>
        /// The activity's fields change only after validation succeeds, and the form closes only
        /// then; a failure leaves the dialog open for correction.
        /// </summary>
        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                //save the settings locally
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid) {
                    m_activity.VariableName = VariableName;
                    m_activity.SaveToLog = SaveToLog;
                    m_activity.SaveToFile = SaveToFile;
                    m_activity.HostName = SelectedHost;
                    m_activity.Path = SelectedPath;
                    m_activity.UserName = Username;
                    m_activity.Password = Password;
                    Close();
                }
            } 
            catch (Exception ex) 
            {
                // The message of whichever rule failed first is shown, for example "Path can not
                // be empty".
                m_activity.IsValid = false;
                System.Windows.Forms.MessageBox.Show(ex.Message, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }           
        }


        private void FormSaveAudioRecording_Load(object sender, EventArgs e)
        {
            // SaveToFile goes through its own setter, so the panel's enabled state matches the
            // stored choice when the dialog opens.
            VariableName = m_activity.VariableName;
            SaveToLog = m_activity.SaveToLog;
            SaveToFile = m_activity.SaveToFile;
            SelectedPath = m_activity.Path;
            SelectedHost = m_activity.HostName;
            Username = m_activity.UserName;
            Password = m_activity.Password;
        }

        #endregion

        #region "Methods"

        bool IValidatble.Validate()
        {
            // Rules are checked in this order and the first failure throws. At least one
            // destination must be chosen, a path is required only when saving to a file, and a
            // host is always required.
            if (string.IsNullOrEmpty(VariableName)) throw new Exception("Recording Variable Name can not be empty");
            if (!SaveToLog && !SaveToFile) throw new Exception("Recording must be save to Active Logs, File System or both");
            if (SaveToFile && string.IsNullOrEmpty(txtPath.Text)) throw new Exception("Path can not be empty");
            if (string.IsNullOrEmpty(ucHostNameList1.HostName)) throw new Exception("Host name can not be empty");

            return true;
        } 

        #endregion

        private void cbSaveToFile_CheckedChanged(object sender, EventArgs e)
        {
            // Re-applies the setter to update the panel; assigning Checked its current value
            // raises no further CheckedChanged event.
            SaveToFile = cbSaveToFile.Checked;
        }
    }
}
