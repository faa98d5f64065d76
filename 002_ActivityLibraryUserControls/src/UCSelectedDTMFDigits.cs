/*
 * A WinForms control with one checkbox per DTMF key (0–9, *, #), each tagged with its character,
 * that turns the user's choice into a digit string and back. SelectedDigits reads the enabled,
 * checked boxes in panel order, and setting it clears every box before checking those whose tag
 * appears in the string. EnableDigits limits which keys may be chosen, and the two links check or
 * clear boxes in bulk. Every box's CheckedChanged is relayed through DigitsSelectionChanged, so
 * each box whose state changes raises the event once.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    public partial class UCSelectedDTMFDigits : UserControl
    {
        #region Member Variables

        /// <summary>
        /// Filled on first use by DigitsBoxes with a deferred OfType query, so each enumeration
        /// reads pnlDigits.Controls again.
        /// </summary>
        private IEnumerable<CheckBox> m_DigitsBoxes;
        /// <summary>
        /// Backing delegate for DigitsSelectionChanged, replaced by the accessors and invoked by
        /// Digit_CheckedChanged.
        /// </summary>
        private EventHandler h;

        #endregion

        #region Properties

        /// <summary>
        /// Gets the check boxes of the key digits.
        /// </summary>
        /// <value>The digit check boxes.</value>
        public IEnumerable<CheckBox> DigitsBoxes
        {
            get
            {
                // Works only after InitializeComponent has created pnlDigits, which the
                // constructor does first.
                if (m_DigitsBoxes == null)
                    m_DigitsBoxes = pnlDigits.Controls.OfType<CheckBox>();

                return m_DigitsBoxes;
            }
        }
        /// <summary>
        /// Gets/Sets the key digits which need to be processed.
        /// </summary>
        /// <value>The key digits to process.</value>
        public string SelectedDigits
        {
            get
            {
                StringBuilder strBuilder = new StringBuilder();
                // Order follows the panel: 0–9, then *, then #; checking #, 3 and 1 yields "13#".
                foreach (CheckBox dialDigitBox in DigitsBoxes)
                {
                    if (dialDigitBox.Enabled && dialDigitBox.Checked)
                    {
                        // Each Tag is a boxed char set by the designer, so this is an unboxing
                        // cast.
                        strBuilder.Append((char)dialDigitBox.Tag);
                    }
                }
                
                return strBuilder.ToString();
            }
            set
            {
                // Null is treated as empty, which leaves every box unchecked.
                if (value == null)
                {
                    value = string.Empty;
                }

                // Clearing first makes keys absent from value end up unchecked.
                UnCheckAllDigits();

                IEnumerable<char> digits = value.ToCharArray().AsEnumerable();

                // Duplicates and characters without a box are ignored: "1#1x" checks only 1 and #.
                // Disabled boxes may be checked here, but the getter skips them.
                IEnumerable<CheckBox> selectedBoxes = DigitsBoxes.Where(cb => digits.Contains((char)cb.Tag));
                foreach (CheckBox digitBox in selectedBoxes)
                {
                    digitBox.Checked = true;
                }
            }
        }

        #endregion

        #region Events

        public event EventHandler DigitsSelectionChanged
        {
            add 
            {
                EventHandler handler = h;
                EventHandler tempHandler;
                do
                {
                    tempHandler = handler;
                    EventHandler newHandler = (EventHandler)Delegate.Combine(tempHandler, value);
                    // CompareExchange returns h's prior value; if that differs from the snapshot,
                    // another change won and the loop retries with it.
                    handler = Interlocked.CompareExchange( ref h, newHandler, tempHandler );
                }
                while (handler != tempHandler);  
            }
            remove
            {
                EventHandler handler = h;
                EventHandler tempHandler;
                do
                {
                    tempHandler = handler;
                    EventHandler newHandler = (EventHandler)Delegate.Remove(tempHandler, value);
                    handler = Interlocked.CompareExchange( ref h, newHandler, tempHandler );
                }
                while (handler != tempHandler);
            }
        }

        #endregion

        #region Constructor
        public UCSelectedDTMFDigits()
        {
            InitializeComponent();
        }

        #endregion

        #region Public Methods

        #endregion

        #region Private Methods

        /// <summary>
        /// With "123", keys 1–3 become enabled with their checked state kept, and every other key
        /// is disabled and unchecked.
        /// </summary>
        public void EnableDigits(String digits)
        {
            char[] digitsChars = digits.ToCharArray();
            foreach (CheckBox digitBox in DigitsBoxes)
            {
                if (digitsChars.Contains((char)digitBox.Tag))
                {
                    digitBox.Enabled = true;
                }
                else
                {
                    digitBox.Enabled = false;
                    digitBox.Checked = false;
                }
            }
        }
 
        /// <summary>
        /// Unchecks all the digits checkboxes.
        /// </summary>
        private void UnCheckAllDigits()
        {
            foreach (CheckBox digitBox in DigitsBoxes)
            {
                digitBox.Checked = false;
            }
        }

        /// <summary>
        /// CheckAll the digits checkboxes.
        /// </summary>
        private void CheckAllEnabledBoxes()
        {
            foreach (CheckBox digitBox in DigitsBoxes)
            {
                if (digitBox.Enabled)
                    digitBox.Checked = true;
            }
        }

        #endregion

        #region Event Handlers
        void Digit_CheckedChanged( object sender, EventArgs e )
        {
            if (h != null)
            {
                // The sender is the checkbox whose state changed.
                h( sender, e );
            }
        }

        void lnkSelectAll_LinkClicked( object sender, LinkLabelLinkClickedEventArgs e )
        {
            // Disabled keys stay unchecked.
            CheckAllEnabledBoxes();
            
        }

        void lnkUnselectAll_LinkClicked( object sender, LinkLabelLinkClickedEventArgs e )
        {
            UnCheckAllDigits();
        }

        #endregion
    }
}
