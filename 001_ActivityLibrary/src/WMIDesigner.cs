/*
 * Draws the designer box for a WMI activity and opens its settings dialog. Initialize only keeps
 * the activity, and the _FormWMI property builds the dialog on first use and again after it is
 * disposed. OnPaint draws a purple gradient frame, the title and the WMI namespace. ShowForm loads
 * the name, description, timeout, host, credentials, namespace and query into the dialog and shows
 * it modally.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Drawing.Drawing2D;


namespace ActivityLibrary
{
    internal class WMIDesigner : BaseDesigner
    {
        private WMI  parentActivity;
        FormWMI _formWMI = null;
        protected override void Initialize(System.Workflow.ComponentModel.Activity activity)
        {
            parentActivity = (WMI)activity;
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            base.OnPaint(e);

            Rectangle rc = new Rectangle(Location.X, Location.Y, Size.Width, Size.Height);
            Rectangle rcInner = new Rectangle(rc.X + 1, rc.Y + 18, rc.Width - 2, rc.Height - 19);
            Rectangle rcFolder = new Rectangle(rc.X + 5, rc.Y + 3, rc.Width - 5, 20);

            Brush b = new LinearGradientBrush(rc, ColorTranslator.FromHtml("#D300AE"), ColorTranslator.FromHtml("#C879BA"), 45);
            e.Graphics.FillPath(b, RoundedRect(rc));
            e.Graphics.FillPath(Brushes.White, RoundedRect(rcInner));

            string constString = StaticFunctions.FitToSizedString(e, "WMI - " + parentActivity.Name, rc.Width, 7, new Font("Arial", 8));
            e.Graphics.DrawString(constString, new Font("Arial", 8), Brushes.White, rcFolder);
            rc.Inflate(20, 20);

            // The namespace line is trimmed to the inner panel width before it is drawn.
            string str = StaticFunctions.FitToSizedString(e, string.Format("Get WMI Property in : {0}\r\n", parentActivity.WmiNamespace)
                    , rcInner.Width, 7, new Font("Arial", 7));
            e.Graphics.DrawString(str, new Font("Arial", 7), Brushes.Black, rcInner.X + 5, rcInner.Y + 5);

        }
        protected override void ShowForm(int x, int y)
        {

            _FormWMI.Text = parentActivity.Name;
            _FormWMI.ActivityDescription = parentActivity.Description;
            // The timeout is passed to the dialog along with the connection settings.
            _FormWMI.ActivityTimeout = parentActivity.Timeout;
            _FormWMI.selectedHostname = parentActivity.HostName;
            _FormWMI.userName = parentActivity.UserName;
            _FormWMI.password = parentActivity.Password;
            _FormWMI.selectedNamespace = parentActivity.WmiNamespace;
            _FormWMI.selectedQuery = parentActivity.Query;
            
            _FormWMI.ShowDialog();

        }

        protected FormWMI _FormWMI
        {

            get
            {
                // Made on first open and again after a close disposes it; parentActivity must
                // already be set by Initialize.
                if (_formWMI == null || _formWMI.IsDisposed)
                {

                    _formWMI = new FormWMI(parentActivity, this);
                }

                return _formWMI;
            }
        }
    }
}
