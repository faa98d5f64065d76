namespace ActivityLibrary
{
    #region

    using System;
    using System.Windows.Forms;

    #endregion

    /// <summary>
    /// The form application pool start.
    /// </summary>
    public partial class FormApplicationPoolStart : FormBase, Interfaces.IValidatble
    {
        #region Constructors and Destructors

        /// <summary>
        /// Initializes a new instance of the <see cref="FormApplicationPoolStart"/> class.
        /// </summary>
        public FormApplicationPoolStart()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="FormApplicationPoolStart"/> class.
        /// </summary>
        /// <param name="sender">
        /// The sender.
        /// </param>
        public FormApplicationPoolStart(ApplicationPoolStart sender)
        {
            // Without a step, OK fails on its first write to m_activity.
            this.InitializeComponent();
            this.m_activity = sender;
        }

        #endregion

        #region Methods

        /// <summary>
        /// The form application pool start_ load.
        /// </summary>
        /// <param name="sender">
        /// The sender.
        /// </param>
        /// <param name="e">
        /// The e.
        /// </param>
        private void FormApplicationPoolStart_Load(object sender, EventArgs e)
        {
            // The fields must be assigned before the form is shown; null values replace the
            // designer defaults.
            this.AppNameText.Text = this.poolName;
            this.ucHostNameList1.HostName = this.selectedHost;
            this.userControlCredentials1.Password = this.password;
            this.userControlCredentials1.UserName = this.username;
        }

        #endregion

        /// <summary>
        /// The btn ok_ click.
        /// </summary>
        /// <param name="sender">
        /// The sender.
        /// </param>
        /// <param name="e">
        /// The e.
        /// </param>
        private void btnOk_Click(object sender, EventArgs e)
        {
            bool valid = false;
            try
            {
                // A missing pool name or host name throws here, before any step property changes,
                // so the step keeps its earlier values.
                valid = this.Validate();
                this.m_activity.HostName = this.ucHostNameList1.HostName;
                this.m_activity.Password = this.userControlCredentials1.Password;
                this.m_activity.UserName = this.userControlCredentials1.UserName;
                m_activity.ApplicationPoolName = AppNameText.Text;
                // IsValid is only ever set to true, since the failure path skips this assignment.
                this.m_activity.IsValid = valid;
                this.Close();
            }
            catch (Exception ex)
            {
                // The dialog stays open so the user can fill in the missing field.
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// The validate.
        /// </summary>
        /// <returns>
        /// The validate.
        /// </returns>
        private bool Validate()
        {
            // The pool name is checked before the host name, so with both empty only the pool name
            // message appears.
            if (string.IsNullOrEmpty(AppNameText.Text))
            {
                throw new Exception("Application pool name cannot be empty");
            }

            if (string.IsNullOrEmpty(this.ucHostNameList1.HostName))
            {
                throw new Exception("Host name cannot be empty");
            }

            return true;
        }

        /// <summary>
        /// The m_activity.
        /// </summary>
        private ApplicationPoolStart m_activity;
        #region IValidatble Members

        /// <summary>
        /// The interface receives the inherited control validation, not the required-field checks.
        /// </summary>
        bool Interfaces.IValidatble.Validate()
        {
            return base.Validate();
        }

        #endregion
    }
}
