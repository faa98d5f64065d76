/*
 * Edits the settings of a GetWindowEventLogs activity. On load, the activity's host, log name,
 * credentials, maximum age and seven filter values are copied into the controls. On OK, the form
 * validates and, if validation passes, writes the control values back and closes. Validation
 * throws on the first failing rule, and the click handler shows that message in an error box while
 * the form stays open. The activity is assigned only by the second constructor and is then read in
 * Load and written in the OK handler.
 */
namespace ActivityLibrary
{
    using ActivityLibrary.Interfaces;
    using System;

    /// <summary>
    /// The form class.
    /// </summary>
    public partial class FormGetWindowEventLogs : FormBaseWithTimeout, IValidatble
    {
        /// <summary>
        /// Instance of GetWindowEventLogs class.
        /// </summary>
        private GetWindowEventLogs _sender;

        /// <summary>
        /// Empty constructor of the form class.
        /// </summary>
        public FormGetWindowEventLogs()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Constructor of the form class.
        /// </summary>
        /// <param name="sender">The sender.</param>
        public FormGetWindowEventLogs(GetWindowEventLogs sender)
        {
            this.InitializeComponent();
            // Both FormGetWindowEventLogs_Load and btnOk_Click dereference this field, so the form
            // depends on this constructor having been used.
            this._sender = sender;
        }

        /// <summary>
        /// Method for validation.
        /// </summary>
        /// <returns>A boolean value that represents is validatin past or not.</returns>
        bool IValidatble.Validate()
        {
            // The checks run in order and stop at the first failure; the catch in btnOk_Click
            // shows the exception message and leaves the form open.
            if (string.IsNullOrEmpty(cbEventType.Text))
            {
                throw new Exception("Event type can not be empty");
            }

            if (string.IsNullOrEmpty(ucHostNameList1.HostName))
            {
                throw new Exception("Host name cannot be empty");
            }

            // Only exactly zero is rejected here; the designer starts DurationInSeconds at 0,
            // while Load sets Duration from the activity's MaxAge.
            if (this.userControlTimeout1.DurationInSeconds == 0)
            {
                throw new Exception("Maximum age is not positive");
            }

            return true;
        }

        /// <summary>
        /// The event that fires when the form loads.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The arguments of the event.</param>
        private void FormGetWindowEventLogs_Load(object sender, EventArgs e)
        {
            this.ucHostNameList1.HostName = this._sender.HostName;
            // A null or empty stored log name falls back to the first list item, so a new activity
            // starts with a log selected.
            if (!string.IsNullOrEmpty(this._sender.EventType))
            {
                this.cbEventType.Text = this._sender.EventType;
            }
            else
            {
                // Index 0 is "Application", the first of the three items the designer adds.
                this.cbEventType.SelectedIndex = 0;
            }

            this.userControlCredentials1.Password = this._sender.Password;
            this.userControlCredentials1.UserName = this._sender.UserName;
            this.userControlTimeout1.Duration = this._sender.MaxAge;

            this.fiCategory.Value = this._sender.FilterCategory;
            this.fiComputer.Value = this._sender.FilterComputer;
            this.fiDescription.Value = this._sender.FilterDescription;
            this.fiEventCode.Value = this._sender.FilterEventCode;
            this.fiSource.Value = this._sender.FilterSource;
            this.fiType.Value = this._sender.FilterType;
            this.fiUser.Value = this._sender.FilterUser;
        }

        /// <summary>
        /// The event that fires when clicked on Ok button.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The arguments of the event.</param>
        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // If Validate throws, this assignment never happens, so IsValid keeps whatever
                // value the activity already had.
                this._sender.IsValid = ((IValidatble)this).Validate();
                if (this._sender.IsValid)
                {
                    // Both timeout fields come from ActivityTimeout; for example, 2 minutes gives
                    // TimeInSeconds 120.
                    this._sender.Timeout = this.ActivityTimeout;
                    this._sender.TimeInSeconds = this.ActivityTimeout.TotalSeconds;
                    this._sender.HostName = this.ucHostNameList1.HostName;
                    this._sender.EventType = this.cbEventType.Text;
                    this._sender.UserName = userControlCredentials1.UserName;
                    this._sender.Password = userControlCredentials1.Password;
                    this._sender.EventType = this.cbEventType.Text;
                    this._sender.MaxAge = this.userControlTimeout1.Duration;
                    this._sender.FilterCategory = this.fiCategory.Value;
                    this._sender.FilterComputer = this.fiComputer.Value;
                    this._sender.FilterDescription = this.fiDescription.Value;
                    this._sender.FilterEventCode = this.fiEventCode.Value;
                    this._sender.FilterSource = this.fiSource.Value;
                    this._sender.FilterType = this.fiType.Value;
                    this._sender.FilterUser = this.fiUser.Value;
                    // Reached only after every value has been copied back, so a failed validation
                    // never closes the form.
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
        }
    }
}
