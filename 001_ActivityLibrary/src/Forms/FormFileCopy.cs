/*
 * Provides the dialog that edits a FileCopy activity. On load it copies the activity's timeout,
 * host names, credentials and paths into the controls. On OK it validates the entries and, only if
 * they pass, writes them back to the activity and closes. Each property here is a thin wrapper
 * over one child control, so the same names read and write the form's fields in both directions.
 * Validation reports a missing field by throwing, and the OK handler turns that into a message box
 * and an invalid activity while leaving the form open.
 */
using System;
using System.Windows.Forms;
using ActivityLibrary.Interfaces;

namespace ActivityLibrary.Forms
{
    /// <summary>
    /// Form class of Copy File activity
    /// </summary>
    public partial class FormFileCopy : FormBaseWithTimeout,IValidatble
    {
        #region Fields

        /// <summary>
        /// The activity being edited, received from the constructor; its settings are written back
        /// only in btnOk_Click.
        /// </summary>
        private FileCopy m_activity;

        #endregion

        #region Ctor

        /// <summary>
        /// Ctor
        /// </summary>
        /// <param name="activity"></param>
        public FormFileCopy(FileCopy activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        #endregion

        #region Form events

        /// <summary>
        /// Form_Load event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void FormFileCopy_Load(object sender, EventArgs e)
        {
            //Iniit controls with the activity properties

            ActivityTimeout = m_activity.Timeout;

            // The host-name setters below ignore a null or empty name, so a new activity keeps the
            // %Hostname% default from the designer.
            SrcHostName = m_activity.SrcHostName;
            DstHostName = m_activity.DstHostName;

            SrcUserName = m_activity.SrcUserName;
            DstUserName = m_activity.DstUserName;

            SrcPassword = m_activity.SrcPassword;
            DstPassword = m_activity.DstPassword;

            SrcPath = m_activity.SrcPath;
            DstPath = m_activity.DstPath;
        }

        /// <summary>
        /// Btn_Click event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                //Assign the activity properties with the controls 

                m_activity.IsValid = (this as IValidatble).Validate();

                // Validate either returns true or throws, so this branch runs whenever it is
                // reached; a missing field jumps straight to the catch.
                if (m_activity.IsValid)
                {
                    m_activity.Timeout = ActivityTimeout;
                    // The whole-second count is stored alongside the timeout itself; a 2:30
                    // timeout gives TotalSeconds 150.
                    m_activity.TimeInSeconds = ActivityTimeout.TotalSeconds;

                    // Each host-name assignment makes FileCopy look up the matching host id
                    // through DAL. A failed lookup therefore lands in the catch after the timeout
                    // has already been stored.
                    m_activity.SrcHostName = SrcHostName;
                    m_activity.DstHostName = DstHostName;

                    m_activity.SrcUserName = SrcUserName;
                    m_activity.DstUserName = DstUserName;

                    m_activity.SrcPassword = SrcPassword;
                    m_activity.DstPassword = DstPassword;

                    m_activity.SrcPath = SrcPath;
                    m_activity.DstPath = DstPath;

                    // Closes only on success; after an error the form stays open for correction.
                    Close();
                }
            }
            catch (Exception ex)
            {
                // Any exception, from validation or from the writes above, leaves the activity
                // flagged invalid and shows its message to the user.
                m_activity.IsValid = false;

                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        #endregion

        #region Properties

        /// <summary>
        /// Host name of the source machine
        /// </summary>
        public string SrcHostName
        {
            get
            {
                return ucHostSource.HostName;
            }
            set
            {
                // Ignores null or empty values so the control keeps its current name, by default
                // %Hostname%.
                if (!string.IsNullOrEmpty(value))
                {
                    ucHostSource.HostName = value;
                }
            }
        }

        /// <summary>
        /// Host name of the destination machine
        /// </summary>
        public string DstHostName
        {
            get
            {
                return ucHostDest.HostName;
            }
            set
            {
                if (!string.IsNullOrEmpty(value))
                {
                    ucHostDest.HostName = value;
                }
            }
        }

        /// <summary>
        /// Source user name
        /// </summary>
        public string SrcUserName
        {
            get
            {
                return ucCredentialsSource.UserName;
            }
            set
            {
                ucCredentialsSource.UserName = value;
            }
        }

        /// <summary>
        /// Destination user name
        /// </summary>
        public string DstUserName
        {
            get
            {
                return ucCredentialsDest.UserName;
            }
            set
            {
                ucCredentialsDest.UserName = value;
            }
        }

        /// <summary>
        /// Source password
        /// </summary>
        public string SrcPassword
        {
            get
            {
                return ucCredentialsSource.Password;
            }
            set
            {
                ucCredentialsSource.Password = value;
            }
        }

        /// <summary>
        /// Destination password
        /// </summary>
        public string DstPassword
        {
            get
            {
                return ucCredentialsDest.Password;
            }
            set
            {
                ucCredentialsDest.Password = value;
            }
        }

        /// <summary>
        /// Source path
        /// </summary>
        public string SrcPath
        {
            get
            {
                return txtPathSource.Text;
            }
            set
            {
                txtPathSource.Text = value;
            }
        }

        /// <summary>
        /// Destination path
        /// </summary>
        public string DstPath
        {
            get
            {
                return txtPathDest.Text;
            }
            set
            {
                txtPathDest.Text = value;
            }
        }

        #endregion

        #region IValidatble Members

        /// <summary>
        /// IValidatble interface implementation
        /// Validates the input properties
        /// </summary>
        /// <returns></returns>
        bool IValidatble.Validate()
        {
            // Checks run in this order and stop at the first gap, whose message the OK handler
            // shows; credentials are not checked and may be empty.
            if (string.IsNullOrEmpty(SrcHostName))
            {
                throw new Exception("Source host name is missing.");
            }
            if (string.IsNullOrEmpty(DstHostName))
            {
                throw new Exception("Destination host name is missing.");
            }
            if (string.IsNullOrEmpty(SrcPath))
            {
                throw new Exception("Source path is missing.");
            }
            if (string.IsNullOrEmpty(DstPath))
            {
                throw new Exception("Destination path is missing.");
            }

            // Reached only when all four values are present.
            return true;
        } 

        #endregion
    }
}
