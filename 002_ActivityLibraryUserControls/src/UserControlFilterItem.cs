/*
 * A filter row made of a check box labelled by DisplayValue and a text box holding Value. The
 * IsEnabled setter keeps the check state, the text box's enabled state and its clearing in step.
 * Checking the box enables typing, unchecking disables and empties it, a non-empty Value checks
 * it, and leaving with an empty box unchecks it.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    public partial class UserControlFilterItem : UserControl
    {
        public UserControlFilterItem()
        {
            InitializeComponent();
        }

        public string DisplayValue
        {
            get
            {
                return cbDisplay.Text;
            }
            set
            {
                cbDisplay.Text = value;
            }
        }

        public string Value
        {
            get
            {
                // Trimmed only on read: "  abc " is stored as typed but returned as "abc".
                return txtValue.Text.Trim();
            }
            set
            {
                txtValue.Text = value;

                // A null or empty value leaves the check state as it was.
                if (!string.IsNullOrEmpty(value))
                    IsEnabled = true;
            }
        }

        public bool IsEnabled
        {
            get
            {
                return cbDisplay.Checked;
            }
            set
            {
                cbDisplay.Checked = value;

                txtValue.Enabled = value;
                // Clearing means a disabled filter always reports an empty Value.
                if (value == false)
                    txtValue.Text = string.Empty;
            }
        }

        private void cbDisplay_AfterCheckStateChanged(object sender, EventArgs e)
        {
            // Routes user toggles through the setter so the text box follows the check box.
            IsEnabled = cbDisplay.Checked;
        }

        private void UserControlFilterItem_Leave(object sender, EventArgs e)
        {
            // Tests the raw text, so whitespace-only text keeps the row enabled even though Value
            // returns "".
            if (string.IsNullOrEmpty(txtValue.Text))
            {
                IsEnabled = false;
            }
        }
    }
}
