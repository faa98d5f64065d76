/*
 * Edits a RecordAudio activity in a dialog. On load it copies the activity's timeout and call
 * session name into the controls. On OK it validates, writes the timeout, seconds, stop digits and
 * call session back, then closes. Validation only warns when the session is not from the bound
 * list.
 */
using System;
using System.Windows.Forms;
using ActivityLibrary.Interfaces;
using System.Collections.Generic;

namespace ActivityLibrary.Forms
{
    public partial class FormIVRRecordAudio : FormBaseWithTimeout, IValidatble
    {
        private RecordAudio m_activity;

        public FormIVRRecordAudio(RecordAudio activity)
        {
            InitializeComponent();
            // The activity is read on Load and written on OK, so it must be non-null.
            m_activity = activity;
        }

        private void FormIVRRecordAudio_Load(object sender, EventArgs e)
        {
            ActivityTimeout = m_activity.Timeout;

            ucivrCallSessionSelector1.SelectedCallSessionName = m_activity.SelectedCallSessionName;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // Validate can show a warning but always returns true, so an unverified session is
                // still saved.
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    m_activity.Timeout = ActivityTimeout;
                    // Derived from the same TimeSpan: 1 minute 30 seconds gives 90.
                    m_activity.TimeInSeconds = ActivityTimeout.TotalSeconds;
                    m_activity.DigitsToStop = DigitsToStop;
                    m_activity.SelectedCallSessionName = ucivrCallSessionSelector1.SelectedCallSessionName;

                    Close();
                }
            }
            catch (Exception ex)
            {
                // Close is skipped here, so the dialog stays open with the activity marked
                // invalid.
                m_activity.IsValid = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        bool IValidatble.Validate()
        {
            bool blnReturn = false;
            if (!ucivrCallSessionSelector1.IsSelectedCallSessionFromList)
            {
                MessageBox.Show("Call Session selected cannot be verified.\n" +
                    "For this activity to function properly during a workflow run, the related Call Session must be valid.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            blnReturn = true;
            return blnReturn;
        }

        internal void SetCurrentMakeCallsList(List<string> list)
        {
            // Validate relies on this bound list to decide whether the selected session is
            // verified.
            ucivrCallSessionSelector1.BindMakeCallsList(list);
        }

        public string DigitsToStop
        {
            // Passes straight through to the digit control; the form keeps no copy of its own.
            get { return ucSelectedDTMFDigits1.SelectedDigits; }
            set { ucSelectedDTMFDigits1.SelectedDigits = value; }
        }

    }
}
