/*
 * Draws the workflow designer box for an ApplicationPoolStop activity and opens its settings
 * dialog. Initialize keeps the activity, and OnPaint then reads its type name, name and host name
 * to draw a purple gradient rounded frame with a white inner panel. ShowForm copies the activity's
 * settings into the dialog, shows it modally, then invalidates the box so it repaints with any
 * edited values. The dialog is made on first use and made again after it has been closed and
 * disposed.
 */
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Workflow.ComponentModel.Compiler;

using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;

namespace ActivityLibrary
{
    public class ApplicationPoolStopDesigner : BaseDesigner
    {
        private ApplicationPoolStop parentActivity;
        /// <summary>
        /// Left null until the _FormApplicationPoolStop property first builds it.
        /// </summary>
        private FormApplicationPoolStop _formApplicationPoolStop = null;
        protected override void Initialize(Activity activity)
        {
            parentActivity = (ApplicationPoolStop)activity;         
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            base.OnPaint(e);

            Rectangle rc = new Rectangle(Location.X, Location.Y, Size.Width, Size.Height);
            // The inner panel starts 18 px down to leave room for the title band; a 200x60 box at
            // (0,0) gives an inner panel of (1,18,198,41).
            Rectangle rcInner = new Rectangle(rc.X + 1, rc.Y + 18, rc.Width - 2, rc.Height - 19);
            Rectangle rcFolder = new Rectangle(rc.X + 5, rc.Y + 3, rc.Width - 5, 20);

            Brush b = new LinearGradientBrush(rc, ColorTranslator.FromHtml("#D300AE"), ColorTranslator.FromHtml("#C879BA"), 45);
            e.Graphics.FillPath(b, RoundedRect(rc));
            e.Graphics.FillPath(Brushes.White, RoundedRect(rcInner));

            // The title is trimmed to the outer width so a long activity name does not run past
            // the frame.
            string constString = StaticFunctions.FitToSizedString(e, string.Format("{0} - {1}", parentActivity.TypeName, parentActivity.Name), rc.Width, 7, new Font("Arial", 8));
            e.Graphics.DrawString(constString, new Font("Arial", 8), Brushes.White, rcFolder);

            rc.Inflate(20, 20);

            string str = StaticFunctions.FitToSizedString(e, string.Format("HostName:{0}", parentActivity.HostName), rcInner.Width, 7, new Font("Arial", 7));
            e.Graphics.DrawString(str, new Font("Arial", 7), Brushes.Black, rcInner.X + 5, rcInner.Y + 5);

        }
        protected override void ShowForm(int x, int y)
        {

            // Every open reloads the dialog from the activity, so it always starts from the stored
            // values.
            _FormApplicationPoolStop.Text = parentActivity.Name;
            _FormApplicationPoolStop.ActivityDescription = parentActivity.Description;
            _FormApplicationPoolStop.ActivityType = parentActivity.TypeName;
            _FormApplicationPoolStop.selectedHost = parentActivity.HostName;
            _FormApplicationPoolStop.password = parentActivity.Password;
            _FormApplicationPoolStop.username = parentActivity.UserName;
            _FormApplicationPoolStop.poolName = parentActivity.ApplicationPoolName;

            _FormApplicationPoolStop.ShowDialog();
            // Runs after the modal dialog returns, so the box redraws with any edited name or
            // host.
            this.Invalidate();

        }

        protected FormApplicationPoolStop _FormApplicationPoolStop
        {

            get
            {
                // A closed form is disposed and cannot be shown again, so a new one is built;
                // parentActivity must already be set by Initialize.
                if (_formApplicationPoolStop == null || _formApplicationPoolStop.IsDisposed)
                {                 

                    _formApplicationPoolStop = new FormApplicationPoolStop(parentActivity);                   
                }

                return _formApplicationPoolStop;
            }
        }

    }
}
