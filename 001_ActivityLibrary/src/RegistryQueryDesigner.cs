/*
 * Draws the designer box for a RegistryQuery activity and opens its settings dialog. Initialize
 * runs the base RegistryActionDesigner setup, keeps the activity and builds FormRegistryAction at
 * once. The property rebuilds the form once it is disposed. OnPaint calls the base painting first
 * and then draws over it an orange gradient frame, a title and the queried registry key. ShowForm
 * loads the name, description, type, key, path, host and credentials into the dialog and shows it
 * modally.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Drawing.Drawing2D;


namespace ActivityLibrary
{
    internal class RegistryQueryDesigner : RegistryActionDesigner
    {
        private RegistryQuery parentActivity;
        FormRegistryAction _formRegistryAction = null;
        protected override void Initialize(System.Workflow.ComponentModel.Activity activity)
        {
            // The base designer is set up with the same activity before this class keeps its own
            // typed reference.
            base.Initialize(activity);
            parentActivity = (RegistryQuery)activity;

            // Built here at once and passed this designer, so the form can refer back to it.
            _formRegistryAction = new FormRegistryAction(parentActivity, this);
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

            string constString = StaticFunctions.FitToSizedString(e, "RegistyQuery - " + parentActivity.Name, rc.Width, 7, new Font("Arial", 8));
            e.Graphics.DrawString(constString, new Font("Arial", 8), Brushes.White, rcFolder);

            rc.Inflate(20, 20);

            // A key of "Software" gives "Query - Software", which is then trimmed to the inner
            // panel width.
            string str = string.Format("Query - {0}", parentActivity.RegistryKey); ;
            str = StaticFunctions.FitToSizedString(e, str, rcInner.Width, 7, new Font("Arial", 7));
            e.Graphics.DrawString(str, new Font("Arial", 7), Brushes.Black, rcInner.X + 5, rcInner.Y + 5);

        }
        protected override void ShowForm(int x, int y)
        {

            _FormRegistryAction.Text = parentActivity.Name;
            _FormRegistryAction.ActivityDescription = parentActivity.Description;
            _FormRegistryAction.ActivityType =  parentActivity.TypeName;
            // The key, path and host come straight from the activity, so the dialog opens with the
            // saved values.
            _FormRegistryAction.selectedKey = parentActivity.RegistryKey;
            _FormRegistryAction.selectedPath = parentActivity.Path;
            _FormRegistryAction.selectedHost = parentActivity.HostName;
            _FormRegistryAction.userName = parentActivity.UserName;
            _FormRegistryAction.password = parentActivity.Password;
            
            _FormRegistryAction.ShowDialog();

        }

        protected FormRegistryAction _FormRegistryAction
        {

            get
            {
                // A disposed form cannot be shown again, so a new one is made from the same
                // activity.
                if (_formRegistryAction == null || _formRegistryAction.IsDisposed)
                {
                    
                    _formRegistryAction = new FormRegistryAction(parentActivity, this);
                }

                return _formRegistryAction;
            }
        }

    }
}
