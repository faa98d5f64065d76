/*
 * Draws the designer box for a ChangeSeverity activity and opens its settings dialog. Initialize
 * calls the base, keeps the activity and builds the dialog at once. The property rebuilds the
 * dialog after it is disposed. OnPaint draws an orange gradient frame and a line that describes
 * the severity mode. ShowForm loads the name, description, type and severity number into the
 * dialog and shows it modally.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Drawing.Drawing2D;


namespace ActivityLibrary
{
    internal class ChangeSeverityDesigner : BaseDesigner
    {
        private ChangeSeverity parentActivity;
        private FormChangeSeverity _formChangeSeverity;
        protected override void Initialize(System.Workflow.ComponentModel.Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ChangeSeverity)activity;

            // Built here at once; the _FormChangeSeverity property replaces it once it is
            // disposed.
            _formChangeSeverity = new FormChangeSeverity(parentActivity, this);
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            base.OnPaint(e);

            Rectangle rc = new Rectangle(Location.X, Location.Y, Size.Width, Size.Height);
            Rectangle rcInner = new Rectangle(rc.X + 1, rc.Y + 18, rc.Width - 2, rc.Height - 19);
            Rectangle rcFolder = new Rectangle(rc.X + 5, rc.Y + 3, rc.Width - 5, 20);

            Brush b = new LinearGradientBrush(rc, ColorTranslator.FromHtml("#C54F00"), ColorTranslator.FromHtml("#FF802B"), 45);
            e.Graphics.FillPath(b, RoundedRect(rc));
            e.Graphics.FillPath(Brushes.White, RoundedRect(rcInner));

            string constString = StaticFunctions.FitToSizedString(e, "ChangeSeverity - " + parentActivity.Name, rc.Width, 7, new Font("Arial", 8));
            e.Graphics.DrawString(constString, new Font("Arial", 8), Brushes.White, rcFolder);

            rc.Inflate(20, 20);

            string str = "";

            // SeverityNumber doubles as a mode: -1 means increase and -2 means decrease, and any
            // other value, such as 3, is shown as a manual choice.
            if (parentActivity.SeverityNumber == -1)
            {
                str = "Increase severity";
            }
            else if (parentActivity.SeverityNumber == -2)
            {
                str = "Decrease severity";
            }
            else
            {
                str = "Manually selected severity";
            }

            // Trimmed to the inner panel width so the text stays inside the white area.
            str = StaticFunctions.FitToSizedString(e, str, rcInner.Width, 7, new Font("Arial", 7));
            e.Graphics.DrawString(str, new Font("Arial", 7), Brushes.Black, rcInner.X + 5, rcInner.Y + 5);

        }
        protected override void ShowForm(int x, int y)
        {

            _FormChangeSeverity.Text = parentActivity.Name;
            _FormChangeSeverity.ActivityDescription = parentActivity.Description;
            _FormChangeSeverity.ActivityType = parentActivity.TypeName;
            // Passes the raw number, -1 and -2 included, so the dialog can restore the chosen
            // mode.
            _FormChangeSeverity.severityNumber = parentActivity.SeverityNumber;

            _FormChangeSeverity.ShowDialog();
        }

        protected FormChangeSeverity _FormChangeSeverity
        {

            get
            {
                // Rebuilt when disposed, passing this designer so the dialog can refer back to it.
                if (_formChangeSeverity == null || _formChangeSeverity.IsDisposed)
                {

                    _formChangeSeverity = new FormChangeSeverity(parentActivity, this);
                }

                return _formChangeSeverity;
            }
        }

    }
}
