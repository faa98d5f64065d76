namespace ActivityLibrary
{
    #region

    using System;
    using System.Windows.Forms;

    #endregion

    /// <summary>
    /// The form application.
    /// </summary>
    public partial class FormApplicationPoolStop : FormBase, Interfaces.IValidatble
    {
        #region Constructors and Destructors

        /// <summary>
        /// Initializes a new instance of the <see cref="FormApplicationPoolStop"/> class.
        /// </summary>
        public FormApplicationPoolStop()
        {
            // Used without a step, m_activity stays null, so pressing OK fails when it writes to
            // the step.
            this.InitializeComponent();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="FormApplicationPoolStop"/> class.
        /// </summary>
        /// <param name="sender">
        /// The sender.
        /// </param>
        public FormApplicationPoolStop(ApplicationPoolStop sender)
        {
            // The step passed here is the one that OK writes the entered values into.
            this.InitializeComponent();
            this.m_activity = sender;
        }

        #endregion

        #region Methods

        /// <summary>
        /// The form application pool stop_ load.
        /// </summary>
        /// <param name="sender">
        /// The sender.
        /// </param>
        /// <param name="e">
        /// The e.
        /// </param>
        private void FormApplicationPoolStop_Load(object sender, EventArgs e)
        {
            // The public fields must be set before the form loads; any left null overwrite the
            // designer's default host name and credentials.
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
                // Validate throws on the first empty required field, so nothing is written to the
                // step and the form stays open.
                valid = this.Validate();
                this.m_activity.HostName = this.ucHostNameList1.HostName;
                this.m_activity.Password = this.userControlCredentials1.Password;
                this.m_activity.UserName = this.userControlCredentials1.UserName;
                m_activity.ApplicationPoolName = AppNameText.Text;
                // IsValid can only be set to true here, because a failed check throws before this
                // line.
                this.m_activity.IsValid = valid;
                this.Close();
            }
            catch (Exception ex)
            {
                // The validation message appears here and the dialog stays open for correction.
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
            // A name made only of spaces passes this check.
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
        private ApplicationPoolStop m_activity;
        #region IValidatble Members

        /// <summary>
        /// Calls the inherited Windows Forms Validate, not the required-field check above.
        /// </summary>
        bool Interfaces.IValidatble.Validate()
        {
            return base.Validate();
        }

        #endregion
    }
}
