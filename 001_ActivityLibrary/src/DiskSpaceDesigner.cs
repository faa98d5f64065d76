/*
 * Designer for DiskSpace activities, following the same pattern as DeviceDesigner but overriding
 * every member. It keeps its own parentActivity typed as DiskSpace so that Path can be read
 * without a cast. OnPaint draws the same magenta frame and "type:status on host" panel. ShowForm
 * additionally passes the selected path to a lazily built FormDiskSpace before showing it modally.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

using ActivityLibrary.Forms;

namespace ActivityLibrary
{
    public class DiskSpaceDesigner : DeviceDesigner
    {
        private DiskSpace parentActivity;
        private FormDiskSpace _formDiskSpace;
        protected override void Initialize(Activity activity)
        {
            // The cast throws if the designer is attached to anything other than a DiskSpace. This
            // field, not the one in DeviceDesigner, is the one read by the overrides below.
            parentActivity = (DiskSpace)activity;
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            Rectangle frame, content, title_bar;
            Brush brush;
            string text_to_paint, message_content;

            Point location = this.Location;
            frame = new Rectangle(location.X, this.Location.Y, this.Size.Width, this.Size.Height);
            // Example: a frame at (0,0) sized 150x60 gives a content area at (1,18) sized 148x41,
            // and a title bar at (5,3) sized 145x20.
            content = new Rectangle(frame.X + 1, frame.Y + (18), frame.Width - 2, frame.Height - (19));
            title_bar = new Rectangle(frame.X + 5, frame.Y + 3, frame.Width - 5, 20);

            brush = new LinearGradientBrush(frame,
                  ColorTranslator.FromHtml("#D300AE"),
                  ColorTranslator.FromHtml("#C879BA"),
                  45.0F);

            e.Graphics.FillPath(brush, RoundedRect(frame));
            e.Graphics.FillPath(Brushes.White, RoundedRect(content));

            text_to_paint = ActivityLibrary.StaticFunctions.FitToSizedString(e, string.Format("{0} - {1}", parentActivity.GetType().Name, parentActivity.Name), frame.Width, 7, new System.Drawing.Font("Arial", (float)8));
            e.Graphics.DrawString(text_to_paint, new System.Drawing.Font("Arial", (float)8), Brushes.White, title_bar);

            //Change the frame for content:
            frame.Inflate(20, 20);
            // The panel text is built from type name, device status and host, then fitted to the
            // content width using the same 7-point font used to draw it.
            message_content = ActivityLibrary.StaticFunctions.FitToSizedString(e, string.Format("{0}:{1} on {2}", parentActivity.GetType().Name, parentActivity.SelectedDeviceStatus, parentActivity.HostName), content.Width, 7, new System.Drawing.Font("Arial", (float)7));
            e.Graphics.DrawString(message_content, new System.Drawing.Font("Arial", (float)7), Brushes.Black, content.X + 5, content.Y + 5);
        }

        protected override void ShowForm(int x, int y)
        {
            _FormDiskSpace.Text = this.parentActivity.Name;
            this._FormDiskSpace.ActivityDescription = this.parentActivity.Description;
            this._FormDiskSpace.ActivityType = string.Format("{0}", this.parentActivity.GetType().Name);
            this._FormDiskSpace.DeviceName = this.parentActivity.GetType().Name;
            this._FormDiskSpace.selectedDeviceStatus = this.parentActivity.SelectedDeviceStatus;
            this._FormDiskSpace.selectedHostName = this.parentActivity.HostName;
            this._FormDiskSpace.password = this.parentActivity.Password;
            this._FormDiskSpace.userName = this.parentActivity.UserName;
            // Path is the only field this form gets beyond the ones DeviceDesigner passes to
            // FormDevice.
            this._FormDiskSpace.selectedPath = this.parentActivity.Path;
            // The dialog is modal, and nothing is read back from the form here once it returns.
            this._FormDiskSpace.ShowDialog();
        }

        protected FormDiskSpace _FormDiskSpace
        {
            get
            {
                // A modal form closed by the user is hidden, not disposed, so the same
                // FormDiskSpace is reused until something disposes it.
                if (_formDiskSpace == null || _formDiskSpace.IsDisposed)
                {
                    _formDiskSpace = new FormDiskSpace(parentActivity, this);
                }
                return _formDiskSpace;
            }
        }
    }
}
