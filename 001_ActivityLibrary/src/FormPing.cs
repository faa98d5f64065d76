/*
 * Edits a Ping activity's host name and timeout in a dialog. On load it shows a preset host, and
 * OK checks the host, copies host, timeout and validity onto the activity, then repaints the
 * designer and closes.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    /// <summary>
    /// Form for editing HostName property.
    /// </summary>
    public partial class FormPing : FormBaseWithTimeout, Interfaces.IValidatble
    {
        public FormPing()
        {
            InitializeComponent();
        }

        /// <summary>
        /// OK writes to the activity and designer passed here.
        /// </summary>
        public FormPing(Ping sender, PingDesigner senderTheme)
        {
            InitializeComponent();

            _sender = sender;
            _senderTheme = senderTheme;
        }

        /// <summary>
        /// Must be set before the form loads; Load copies it into the host list only when
        /// non-empty, otherwise the list keeps "%Hostname%".
        /// </summary>
        public string selectedHost;
        Ping _sender;
        PingDesigner _senderTheme;

        private void btnOk_Click(object sender, EventArgs e)
        {
            bool isValid = false;
            try
            {
                //Validate forms and thrown exceptions
                isValid = Validate();

                _sender.HostName = ucHostNameList1.HostName;
                _sender.Timeout = ActivityTimeout;
                // Stores the timeout as seconds as well, e.g. 1.5 minutes gives 90.
                _sender.TimeInSeconds = ActivityTimeout.TotalSeconds;
                _sender.IsValid = isValid;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            // When Validate throws, isValid stays false, so the error box shows and the form stays
            // open.
            if (isValid)
            {
                _senderTheme.Invalidate();
                Close();
            }
        }

        private void FormPing_Load(object sender, EventArgs e)
        {
            if (!string.IsNullOrEmpty(selectedHost))
            {
                ucHostNameList1.HostName = selectedHost;
            }
        }

        private bool Validate()
        {
            if (string.IsNullOrEmpty(ucHostNameList1.HostName))
                throw new Exception("Host name cannot be empty");

            return true;
        }

        /// <summary>
        /// Goes to the base form's Validate, not to the host-name check above.
        /// </summary>
        bool Interfaces.IValidatble.Validate()
        {
            return base.Validate();
        }
    }
}
