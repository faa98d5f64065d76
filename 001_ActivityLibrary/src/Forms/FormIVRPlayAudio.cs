/*
 * Edits a PlayAudio activity. Load copies the activity's timeout, call session, message settings
 * and play options into the controls, and OK validates them and, if they are valid, writes them
 * back and closes. Choosing infinite playback clears and disables the wait-for-playback box, and
 * the saved wait flag counts only while the box is enabled.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary.Forms
{
    public partial class FormIVRPlayAudio : FormBaseWithTimeout, IValidatble
    {
        private PlayAudio m_activity = null;

        public FormIVRPlayAudio(PlayAudio activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // Validate shows its own error and returns false instead of throwing, so an
                // invalid form simply stays open.
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    m_activity.Timeout = ActivityTimeout;
                    m_activity.TimeInSeconds = ActivityTimeout.TotalSeconds;
                    m_activity.SelectedCallSessionName = ucivrCallSessionSelector1.SelectedCallSessionName;
                    m_activity.MessageType = ucBaseCommunicateMessage1.MessageType;
                    m_activity.Body = ucBaseCommunicateMessage1.MsgBody;
                    // Reading Enabled as well makes a disabled box, as with infinite play, store
                    // false.
                    m_activity.WaitForPlaybackToEnd = cbWaitForPlaybackToEnd.Checked && cbWaitForPlaybackToEnd.Enabled;
                    m_activity.PlayInfinite = PlayInfinite;
                    int msgTemplateId = 0;
                    // A null or non-numeric template id leaves msgTemplateId at 0; for example
                    // "12" stores 12 but "x" stores 0.
                    if (ucBaseCommunicateMessage1.MsgTemplateId != null) int.TryParse(ucBaseCommunicateMessage1.MsgTemplateId.ToString(), out msgTemplateId);
                    m_activity.TemplateNumber = msgTemplateId;
                    Close();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void FormIVRPlayAudio_Load(object sender, EventArgs e)
        {
            ActivityTimeout = m_activity.Timeout;
            ucivrCallSessionSelector1.SelectedCallSessionName = m_activity.SelectedCallSessionName;
            ucBaseCommunicateMessage1.MessageType = m_activity.MessageType;
            ucBaseCommunicateMessage1.MsgBody = m_activity.Body;
            ucBaseCommunicateMessage1.MsgTemplateName = m_activity.TemplateName;
            cbWaitForPlaybackToEnd.Checked = m_activity.WaitForPlaybackToEnd;
            // Set last because its setter runs rbInfine_CheckedChanged, which clears the wait box
            // restored just above whenever infinite play is on.
            PlayInfinite = m_activity.PlayInfinite;
        }

        public bool PlayInfinite
        {
            get
            {
                return rbInfine.Checked;
            }
            set
            {
                // Both buttons are set explicitly and the handler is called directly, because
                // assigning Checked its current value raises no CheckedChanged, and the designer
                // already starts rbInfine checked.
                rbInfine.Checked = value;
                rbOnce.Checked = !value;
                rbInfine_CheckedChanged(this, EventArgs.Empty);

            }
        }

        internal void SetCurrentMakeCallsList(List<string> list)
        {
            ucivrCallSessionSelector1.BindMakeCallsList(list);
        }


        bool IValidatble.Validate()
        {
            bool isValid = true;
            try
            {
                // Only a template message needs a template name; any exception from the message
                // control's own Validate lands in the same catch and turns into false.
                if (ucBaseCommunicateMessage1.MessageType == MessageTypes.TemplateMessage && string.IsNullOrEmpty(ucBaseCommunicateMessage1.MsgTemplateName))
                    throw new Exception("Template name can not be empty");
                ucBaseCommunicateMessage1.Validate();

                // An unverified call session only warns; validation still succeeds.
                if (!ucivrCallSessionSelector1.IsSelectedCallSessionFromList)
                {
                    MessageBox.Show("Call Session selected cannot be verified.\nFor this activity to function properly during a workflow run, the related Call Session must be valid.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                isValid = false;
            }
            return isValid;
        }

        private void rbInfine_CheckedChanged(object sender, EventArgs e)
        {
            if (rbInfine.Checked)
            {
                cbWaitForPlaybackToEnd.Checked = false;
                cbWaitForPlaybackToEnd.Enabled = false;
            }
            else
            {
                // Switching to one-time play re-enables the box but leaves it unchecked.
                cbWaitForPlaybackToEnd.Enabled = true;
            }
        }
    }
}
