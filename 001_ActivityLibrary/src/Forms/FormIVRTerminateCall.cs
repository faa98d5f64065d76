/*
 * A dialog that edits a TerminateCall activity. On load it copies the activity's timeout and call
 * session name into the form. On OK it validates, writes both values back to the same activity
 * object and closes. A caller can fill the session picker through SetCurrentMakeCallsList.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using ActivityLibrary.Interfaces;

namespace ActivityLibrary.Forms
{
    public partial class FormIVRTerminateCall : FormBaseWithTimeout, IValidatble
    {
        private TerminateCall m_activity;

        public FormIVRTerminateCall(TerminateCall activity)
        {
            InitializeComponent();
            this.m_activity = activity;
        }

        private void FormIVRTerminateCall_Load(object sender, EventArgs e)
        {
            this.ActivityTimeout = m_activity.Timeout;
            //Set up values internally from activity
            this.ucivrCallSessionSelector1.SelectedCallSessionName = m_activity.SelectedCallSessionName;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    m_activity.Timeout = this.ActivityTimeout;
                    // TimeInSeconds holds the same timeout as a double, so a 1.5-minute timeout is
                    // stored as 90.
                    m_activity.TimeInSeconds = this.ActivityTimeout.TotalSeconds;
                    m_activity.SelectedCallSessionName = this.ucivrCallSessionSelector1.SelectedCallSessionName;
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                // After any exception the activity stays marked invalid and the form stays open.
                m_activity.IsValid = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        bool IValidatble.Validate()
        {
            // This only warns and returns true, so a session name not picked from the list is
            // still saved.
            if (!this.ucivrCallSessionSelector1.IsSelectedCallSessionFromList)
            {
                MessageBox.Show("Call Session selected cannot be verified.\nFor this activity to function properly during a workflow run, the related Call Session must be valid.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            return true;
        }


        internal void SetCurrentMakeCallsList(List<string> list)
        {
            // The list is passed straight to the selector for binding.
            this.ucivrCallSessionSelector1.BindMakeCallsList(list);
        }
    }
}
