/*
 * Edits the problem chosen for a ProblemStatus activity. Load shows selectedProblemId in the
 * problem list. OK needs a selection whose text parses to a non-zero integer, stores that integer
 * as the activity's ProblemId with IsValid, then repaints the designer and closes. If the check
 * fails, the message is shown and the dialog stays open.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    public partial class FormProblemStatus : FormBase, Interfaces.IValidatble
    {
        public FormProblemStatus()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Only this constructor sets the activity and designer used by OK.
        /// </summary>
        public FormProblemStatus(ProblemStatus sender, ProblemStatusDesigner senderTheme)
        {
            InitializeComponent();
            _sender = sender;
            _senderTheme = senderTheme;
        }

        public object selectedProblemId;
        private ProblemStatus _sender;
        private ProblemStatusDesigner _senderTheme;

        private void btnOk_Click(object sender, EventArgs e)
        {
            bool valid = false;
            try
            {
                valid = Validate();
                // Validate has already rejected null and zero, so this parse gives the same
                // integer: for example, "42" gives 42.
                int res = 0;
                if (this.ucProblemList1.ProblemId != null)
                {
                    int.TryParse(this.ucProblemList1.ProblemId.ToString(), out res);
                }
                _sender.ProblemId = res;
                _sender.IsValid = valid;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (valid)
                {
                    _senderTheme.Invalidate();
                    this.Close();
                }
            }
        }

        private void FormProblemStatus_Load(object sender, EventArgs e)
        {
            this.ucProblemList1.ProblemId = selectedProblemId;
        }

        protected bool Validate()
        {
            int value = 0;
            if (this.ucProblemList1.ProblemId == null)
                throw new Exception("eyeShare service name cannot be empty");
            // TryParse sets value to 0 when it fails, so text such as "abc" is reported as not
            // existing, the same as an id of 0.
            int.TryParse(this.ucProblemList1.ProblemId.ToString(), out value);

            if (value == 0)
                throw new Exception("eyeShare service name does not exist");

            return true;
        }

        /// <summary>
        /// Uses the base class's Validate instead of the problem check above.
        /// </summary>
        bool Interfaces.IValidatble.Validate()
        {
            return base.Validate();
        }
    }
}
