namespace ActivityLibrary
{
    using System;
    using ActivityLibrary.Interfaces;

    /// <summary>
    /// The form class.
    /// </summary>
    public partial class FormExecutor : FormBaseWithTimeout, IValidatble
    {
        /// <summary>
        /// Instance of Executor class.
        /// </summary>
        private Executor _sender;

        /// <summary>
        /// Instance of ExecutorDesigner class.
        /// </summary>
        private ExecutorDesigner _senderTheme;

        /// <summary>
        /// The default constructor of the form class.
        /// </summary>
        public FormExecutor()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Constructor of the form class.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="senderTheme">The designer class.</param>
        public FormExecutor(Executor sender, ExecutorDesigner senderTheme)
        {
            this.InitializeComponent();
            this._sender = sender;
            this._senderTheme = senderTheme;

            // The command list is bound once at construction; each item shows its Name and carries
            // its Number as value.
            DAL dal = new DAL(1);
            this.cbCommand.DataSource = dal.GetCommands();
            this.cbCommand.DisplayMember = "Name";
            this.cbCommand.ValueMember = "Number";
        }

        /// <summary>
        /// The event that fires when the form loads.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The arguments of the event.</param>
        private void FormExecutor_Load(object sender, EventArgs e)
        {
            this.cbCommand.Text = this.selectedCommand;
            // The host is replaced only when one was saved, so a new step keeps the designer
            // default %Hostname%.
            if (!string.IsNullOrEmpty(this.selectedHost))
            {
                this.ucHostNameList1.HostName = this.selectedHost;
            }

            this.userControlCredentials1.UserName = this.selectedUser;
            this.userControlCredentials1.Password = this.selectedPassword;
        }

        /// <summary>
        /// Method for validation.
        /// </summary>
        /// <returns>A boolean value that represents is validatin past or not.</returns>
        public bool Validate()
        {
            // The text is empty when the bound list has no commands or none is selected; the
            // drop-down list style allows no free text.
            if (string.IsNullOrEmpty(cbCommand.Text))
            {
                throw new Exception("You must select a valid and existing command");
            }

            return true;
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
                // Validate throws instead of returning false, so on failure nothing below runs and
                // isValidationPast stays false.
                isValidationPast = this.Validate();

                this._sender.Timeout = this.ActivityTimeout;
                this._sender.TimeInSeconds = this.ActivityTimeout.TotalSeconds;
                this._sender.Continue = this.cbContinue.Checked;
                // The command is saved by its displayed Name, not by its Number value.
                this._sender.Command = this.cbCommand.Text;
                this._sender.Arguments = this.tbArguments.Text;
                this._sender.HostName = this.ucHostNameList1.HostName;
                this._sender.UserName = this.userControlCredentials1.UserName;
                this._sender.Password = this.userControlCredentials1.Password;
                this._sender.IsValid = isValidationPast;
            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
            finally
            {
                // The form closes only after validation passed, so the user can correct the input
                // after an error.
                if (isValidationPast)
                {
                    this._senderTheme.Invalidate();
                    this.Close();
                }
            }
        }
    }
}
