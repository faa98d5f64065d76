/*
 * Designer for Device activities. Initialize keeps the activity cast to Device, and both OnPaint
 * and ShowForm read from that field, so it must have run first. OnPaint draws a magenta gradient
 * rounded frame with the type and name as the title and "type:status on host" in the white panel.
 * ShowForm copies the device status, host, user name and password into a lazily built FormDevice
 * and shows it modally.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Security.Principal;
using System.ServiceProcess;
using System.Windows.Forms;

using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

using System.Xml.Serialization;

using ActivityLibrary.Forms;

namespace ActivityLibrary
{
    public class DeviceDesigner : BaseDesigner
    {
        private Device parentActivity;
        private FormDevice _formDevice;
        protected override void Initialize(Activity activity)
        {
            // This is a hard cast: attaching the designer to an activity that is not a Device
            // throws InvalidCastException here.
            parentActivity = (Device)activity;
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            Rectangle frame, content, title_bar;
            Brush brush;
            string text_to_paint, message_content;

            Point location = this.Location;
            frame = new Rectangle(location.X, this.Location.Y, this.Size.Width, this.Size.Height);
            // Content geometry is the same as in the other designers: 1 pixel in from each side,
            // 18 down from the top, and 19 shorter than the frame.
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
            // For a DiskSpace activity with status S on host H, the panel reads "DiskSpace:S on H"
            // before fitting to the content width.
            message_content = ActivityLibrary.StaticFunctions.FitToSizedString(e, string.Format("{0}:{1} on {2}", parentActivity.GetType().Name, parentActivity.SelectedDeviceStatus, parentActivity.HostName), content.Width, 7, new System.Drawing.Font("Arial", (float)7));
            e.Graphics.DrawString(message_content, new System.Drawing.Font("Arial", (float)7), Brushes.Black, content.X + 5, content.Y + 5);
        }

        protected override void ShowForm(int x, int y)
        {
            _FormDevice.Text = this.parentActivity.Name;
            this._FormDevice.ActivityDescription = this.parentActivity.Description;
            this._FormDevice.ActivityType = string.Format("{0}", this.parentActivity.GetType().Name);
            // DeviceName is filled with the activity's runtime type name, not with a device
            // property.
            this._FormDevice.DeviceName = this.parentActivity.GetType().Name;
            this._FormDevice.selectedDeviceStatus = this.parentActivity.SelectedDeviceStatus;
            this._FormDevice.selectedHostName = this.parentActivity.HostName;
            this._FormDevice.password = this.parentActivity.Password;
            this._FormDevice.userName = this.parentActivity.UserName;
            // The dialog is modal, and this method reads nothing back from the form after it
            // closes.
            this._FormDevice.ShowDialog();
        }

        protected FormDevice _FormDevice
        {
            get
            {
                // The instance is reused while it is alive and rebuilt, with the activity and this
                // designer, once it is null or disposed.
                if (_formDevice == null || _formDevice.IsDisposed)
                {
                    _formDevice = new FormDevice(parentActivity, this);
                }
                return _formDevice;
            }
        }
    }
}
