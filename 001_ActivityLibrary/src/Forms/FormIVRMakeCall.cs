/*
 * Edits a StartIVRSession activity. Load copies its timeout, destination, recording flag and
 * maximum session time into the controls, and OK validates them, writes them back and closes. The
 * session-time field is a masked TimeSpan box whose TypeValidationCompleted handler stores the
 * parse result in m_TTLValid and tints the box. Validate reads that flag right after calling
 * ValidateText. Errors appear in a message box and leave IsValid false.
 */
using System;
using System.Data.Sql;
using System.Windows.Forms;
using ActivityLibrary.BuilderResources;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;
using ActivityLibraryUserControls;

namespace ActivityLibrary.Forms
{
    public partial class FormIVRMakeCall : FormBaseWithTimeout, IValidatble
    {
        private StartIVRSession m_activity;
        private static readonly TimeSpan tsTimeoutMin = new TimeSpan(0, 0, 10);
        private bool m_TTLValid;
        private static readonly TimeSpan tsMax = new TimeSpan(1, 0, 0);

        public FormIVRMakeCall(StartIVRSession activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    // The timeout is stored on the activity before the ten-second check, so a
                    // rejected value stays on it, with IsValid reset to false by the catch.
                    m_activity.Timeout = ActivityTimeout;
                    m_activity.TimeInSeconds = ActivityTimeout.TotalSeconds;

                    if (m_activity.Timeout < tsTimeoutMin)
                    {
                        throw new Exception("Please allow at least 10 seconds timeout for this activity");
                    }

                    m_activity.Continue = false;
                    m_activity.DestinationType = ucCommunicationDestination.DestinationType;
                    m_activity.To = ucCommunicationDestination.RecipientName;

                    // Stays 0 when the recipient id does not parse as an int.
                    int destinationId = 0;
                    if (ucCommunicationDestination.RecipientId != null)
                    {
                        int.TryParse(ucCommunicationDestination.RecipientId.ToString(), out destinationId);
                    }
                    m_activity.DestinationNumber = destinationId;

                    m_activity.RecordSession = cbRecordSession.Checked;
                    m_activity.ShiftLevel = ucCommunicationDestination.ShiftLevel;

                    // Validate has already confirmed that the text parses as a TimeSpan, so the
                    // cast of ValidateText's result succeeds.
                    m_activity.MaxSessionTime = (TimeSpan)txtTTL.ValidateText();
                    Close();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                m_activity.IsValid = false;
            }
        }

        private void FormIVRMakeCall_Load(object sender, EventArgs e)
        {

            ActivityTimeout = m_activity.Timeout;

            ucCommunicationDestination.EnableGroupSelect = false;
            ucCommunicationDestination.DestinationType = m_activity.DestinationType;
            ucCommunicationDestination.RecipientName = m_activity.To;
            ucCommunicationDestination.ShiftLevel = m_activity.ShiftLevel;

            // Makes ValidateText parse the masked text as a TimeSpan; a MaxSessionTime of 00:05:00
            // fills the 00:00:00 mask directly.
            txtTTL.ValidatingType = typeof(TimeSpan);
            txtTTL.Text = m_activity.MaxSessionTime.ToString();
            cbRecordSession.Checked = m_activity.RecordSession;
        }

        bool IValidatble.Validate()
        {
            bool retVal = false;

            try
            {
                retVal = ucCommunicationDestination.ValidateData();
                if (retVal)
                {
                    // ValidateText raises TypeValidationCompleted synchronously, so m_TTLValid is
                    // current on the next line.
                    var o = txtTTL.ValidateText();
                    retVal = m_TTLValid;

                    if (retVal)
                    {
                        TimeSpan ts = (TimeSpan)o;
                        TimeSpan tsMin = ActivityTimeout;

                        // The lower bound is the inherited ActivityTimeout. With a 00:00:30
                        // timeout, 00:00:20 and 01:00:01 fail while 00:45:00 passes.
                        if (ts < tsMin || ts > tsMax)
                        {
                            throw new Exception("Please insert a Session Maximum Time value between the ativity Timeout " + tsMin +
                                                " and 01:00:00 (1 hour)");
                        }
                    }
                    if (!retVal)
                    {
                        throw new Exception("Please insert a valid time (hours:minutes:seconds) in Session Maximum Time field");
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are shown here and turned into a false return, so btnOk_Click's catch
                // only sees errors raised after validation.
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                retVal = false;
            }

            return retVal;
        }

        private void txtTTL_TypeValidationCompleted(object sender, TypeValidationEventArgs e)
        {
            // Light red for an unparsable time, and the normal window color once it parses.
            m_TTLValid = e.IsValidInput;
            if (!m_TTLValid)
            {
                txtTTL.BackColor = System.Drawing.Color.FromArgb(255, 128, 128);
                return;
            }

            txtTTL.BackColor = System.Drawing.SystemColors.Window;
        }
    }
}
