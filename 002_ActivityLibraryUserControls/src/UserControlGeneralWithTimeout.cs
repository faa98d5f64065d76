/*
 * Extends the general activity settings group with a timeout text box and a Continue check box,
 * and exposes the timeout as a TimeSpan parsed from that box's text. Reading ActivityTimeout
 * throws when the text does not parse, after putting focus back on the box. The Leave handler
 * catches that error and shows it in a message box. The Continue box is disabled for a zero
 * timeout and counts as checked only while it is visible.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibraryUserControls {
    public partial class UserControlGeneralWithTimeout : UserControlGeneral {
        public UserControlGeneralWithTimeout() {
            InitializeComponent();
        }

        #region Properties

        public TimeSpan ActivityTimeout {
            get {
                return GetTimeout();
            }
            set {
                // The setter only ever disables the Continue box; txtTimeout_Leave can enable it
                // again once a nonzero timeout is entered while the box is visible.
                txtTimeout.Text = value.ToString();

                if (value.TotalSeconds == 0)
                    cbContinue.Enabled = false;
            }
        }

        public bool WithContinue {
            get {
                return cbContinue.Visible;
            }
            set {
                cbContinue.Visible = value;
            }
        }

        public bool IsContine {
            get {
                // A hidden Continue box reads as unchecked even when Checked is true.
                return cbContinue.Visible && cbContinue.Checked;
            }
            set {
                cbContinue.Checked = value;
            }
        }

        #endregion

        #region Private Methods

        private TimeSpan GetTimeout() {
            TimeSpan timeout = new TimeSpan();
            try {
                // The default text "01:00" parses as hours and minutes, which gives one hour; text
                // such as "abc" fails and reaches the catch below.
                if (!TimeSpan.TryParse(txtTimeout.Text, out timeout))
                    throw new Exception("The time you have selected in the timeout field is invalid.");
            } catch (Exception ex) {
                txtTimeout.Focus();
                txtTimeout.SelectAll();
                throw new Exception(ex.Message);
            }
            
            return timeout;
        }

        private void txtTimeout_TextChanged(object sender, EventArgs e) {

        }

        private void txtTimeout_Leave(object sender, EventArgs e) {
            if (WithContinue) {
                try {
                    // Unparsable text makes ActivityTimeout throw, and the catch turns that into
                    // an error dialog.
                    cbContinue.Enabled = !(ActivityTimeout.TotalSeconds == 0);
                }
                catch (Exception ex) {
                    System.Windows.Forms.MessageBox.Show(ex.Message, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                }
            }
        }

        #endregion
    }
}
