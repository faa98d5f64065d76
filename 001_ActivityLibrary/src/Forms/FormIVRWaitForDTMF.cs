/*
 * Edits a WaitForDTMF activity. The user picks the valid digits, whether input ends after a digit
 * count or on a terminating digit, and whether playing audio stops on the first valid digit. The
 * two radio buttons keep m_TerminationType current through their CheckedChanged handlers, and each
 * change to the valid digits is passed to the terminating-digit control. OK validates, copies
 * every setting into the activity and closes, while Load restores the call-session name.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary.Forms
{
    public partial class FormIVRWaitForDTMF : FormBaseWithTimeout, IValidatble
    {
        private WaitForDTMF m_activity = null;
        /// <summary>
        /// Mirrors which wait-for radio button is checked; it starts as NumOfDigits to match
        /// rbNumDigits being checked in the designer and changes only in the two CheckedChanged
        /// handlers.
        /// </summary>
        private DTMFTerminationType m_TerminationType = DTMFTerminationType.NumOfDigits;
        public FormIVRWaitForDTMF(WaitForDTMF activity)
        {
            InitializeComponent();
            // Wired here after InitializeComponent, so the designer's initial digit assignments
            // cannot reach the handler.
            ucValidDigits.DigitsSelectionChanged += new EventHandler(ucValidDigits_DigitsSelectionChanged);
            m_activity = activity;
        }

        void ucValidDigits_DigitsSelectionChanged(object sender, EventArgs e)
        {
            ucTerminatingDigits.EnableDigits(ucValidDigits.SelectedDigits);
        }
        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // Validate throws on missing digits, so for those failures the catch, not this
                // assignment, marks the activity invalid and keeps the form open.
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    m_activity.Timeout = ActivityTimeout;
                    m_activity.TimeInSeconds = ActivityTimeout.TotalSeconds;
                    m_activity.ValidDigits = ucValidDigits.SelectedDigits;
                    m_activity.TerminationType = TerminationType;
                    m_activity.StopPlayingAudio = StopPlayingAudio;
                    m_activity.NumberOfDigits = NumberOfDigits;
                    m_activity.TerminatingDigits = TerminatingDigits;
                    m_activity.SelectedCallSessionName = ucivrCallSessionSelector1.SelectedCallSessionName;
                    Close();
                }
            }
            catch (Exception ex)
            {
                m_activity.IsValid = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void FormIVRWaitForDTMF_Load(object sender, EventArgs e)
        {
            ucivrCallSessionSelector1.SelectedCallSessionName = m_activity.SelectedCallSessionName;
        }

        public string ValidDigits
        {
            get
            {
                return ucValidDigits.SelectedDigits;
            }
            set
            {
                ucValidDigits.SelectedDigits = value;
            }
        }
        public DTMFTerminationType TerminationType
        {
            get
            {
                return m_TerminationType;
            }
            set
            {
                // Checking one button unchecks its partner in the same group box, and the
                // resulting CheckedChanged updates m_TerminationType; the field is not written
                // here.
                if(value == DTMFTerminationType.TerminatingDigit)
                    rbTerminatingDigits.Checked = true;
                else
                    rbNumDigits.Checked = true;
            }
        }
        public int NumberOfDigits
        {
            get
            {
                return (int)numNumberOfDigits.Value;
            }
            set
            {
                // The control accepts only 1 to 99, so a value outside that range, such as 0,
                // throws from NumericUpDown.
                numNumberOfDigits.Value = value;
            }
        }
        public string TerminatingDigits
        {
            get
            {
                return ucTerminatingDigits.SelectedDigits;
            }
            set
            {
                ucTerminatingDigits.SelectedDigits = value;
            }
        }
        public bool StopPlayingAudio
        {
            get
            {
                return cbStopPlaying.Checked;
            }
            set
            {
                cbStopPlaying.Checked = value;
            }
        }

        bool IValidatble.Validate()
        {
            if (string.IsNullOrEmpty(ValidDigits))
                throw new Exception("No valid digits selected. Please allow at least one digit");
            // Terminating digits are required only in TerminatingDigit mode; count mode needs no
            // check because numNumberOfDigits cannot go below 1.
            if (TerminationType == DTMFTerminationType.TerminatingDigit && string.IsNullOrEmpty(TerminatingDigits))
                throw new Exception("No Terminating digits selected. Please allow at least one digit");
            // An unverified call session only warns and does not fail validation.
            if (!ucivrCallSessionSelector1.IsSelectedCallSessionFromList)
            {
                MessageBox.Show("Call Session selected cannot be verified.\nFor this activity to function properly during a workflow run, the related Call Session must be valid.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            return true;
        }

        internal void SetCurrentMakeCallsList(List<string> list)
        {
            ucivrCallSessionSelector1.BindMakeCallsList(list);
        }

        private void rbNumDigits_CheckedChanged(object sender, EventArgs e)
        {
            // Both handlers fire on a switch, once for the button turning off and once for the one
            // turning on; only the checked one writes the field.
            RadioButton rb = sender as RadioButton;
            if(rb.Checked)
                m_TerminationType = DTMFTerminationType.NumOfDigits;
        }

        private void rbTerminatingDigits_CheckedChanged(object sender, EventArgs e)
        {
            RadioButton rb = sender as RadioButton;
            if (rb.Checked)
                m_TerminationType = DTMFTerminationType.TerminatingDigit;
        }
    }
}
