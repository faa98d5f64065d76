namespace ActivityLibrary
{
    using ActivityLibrary.Interfaces;
    using System;

    /// <summary>
    /// The form class.
    /// </summary>
    public partial class FormGetOS : FormBase, IValidatble
    {
        /// <summary>
        /// Instance of GetOperatingSystem class.
        /// </summary>
        private GetOperatingSystem _sender;

        /// <summary>
        /// Instance of GetOperatingSystemDesigner class.
        /// </summary>
        private GetOperatingSystemDesigner _senderTheme;

        /// <summary>
        /// String instance representing the selected host.
        /// </summary>
        public string selectedHost;

        /// <summary>
        /// String instance representing the password.
        /// </summary>
        public string password;

        /// <summary>
        /// String instance representing the username.
        /// </summary>
        public string username;

        /// <summary>
        /// Default constructor of the form class.
        /// </summary>
        public FormGetOS()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Constructor of the form class.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="senderTheme">The designer class.</param>
        public FormGetOS(GetOperatingSystem sender, GetOperatingSystemDesigner senderTheme)
        {
            this.InitializeComponent();
            // The sender receives the settings; the designer is only used to call Invalidate after
            // saving.
            this._sender = sender;
            this._senderTheme = senderTheme;
        }

        /// <summary>
        /// The event that fires when the form loads.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The arguments of the event.</param>
        private void FormGetOS_Load(object sender, EventArgs e)
        {
            // Initial values come from the public fields, not from _sender, so the caller must set
            // them before showing the form.
            this.ucHostNameList1.HostName = this.selectedHost;
            this.userControlCredentials1.Password = this.password;
            this.userControlCredentials1.UserName = this.username;
        }

        /// <summary>
        /// The event that fires when clicked on Ok button.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The arguments of the event.</param>
        private void btnOk_Click(object sender, EventArgs e)
        {
            bool isValidationPast = false;
            try
            {
                // This calls the private Validate below; if it throws, the copy to _sender is
                // skipped and isValidationPast stays false.
                isValidationPast = this.Validate();
                this._sender.HostName = this.ucHostNameList1.HostName;
                this._sender.Password = this.userControlCredentials1.Password;
                this._sender.UserName = this.userControlCredentials1.UserName;
                this._sender.IsValid = isValidationPast;
            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
            finally
            {
                // This runs after the catch too, but the form closes and the designer is
                // invalidated only when validation passed, so an error leaves the dialog open.
                if (isValidationPast)
                {
                    this._senderTheme.Invalidate();
                    this.Close();
                }
            }
        }

        /// <summary>
        /// Method for validation.
        /// </summary>
        /// <returns>A boolean value that represents is validatin past or not.</returns>
        private bool Validate()
        {
            if (string.IsNullOrEmpty(this.ucHostNameList1.HostName))
            {
                throw new Exception("Host name cannot be empty");
            }

            return true;
        }

        /// <summary>
        /// Method for validation.
        /// </summary>
        /// <returns>A boolean value that represents is validatin past or not.</returns>
        bool IValidatble.Validate()
        {
            // The interface call goes to the Form's own Validate, not to the host name check
            // above, so callers through IValidatble do not get that check.
            return base.Validate();
        }
    }
}
