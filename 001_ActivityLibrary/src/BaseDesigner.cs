using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    /// <summary>
    /// Base of the activity designers: a 200x60 rounded box with a "Type - Name" title over a
    /// white body that shows the description; a double click opens the activity's settings
    /// dialog (ShowForm).
    /// </summary>
    public class BaseDesigner : ActivityDesigner
    {
        protected override Size OnLayoutSize(ActivityDesignerLayoutEventArgs e)
        {
            return new Size(200, 60);
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            Rectangle frame = new Rectangle(Location.X, Location.Y, Size.Width, Size.Height);
            Rectangle content = new Rectangle(frame.X + 1, frame.Y + 18, frame.Width - 2, frame.Height - 19);
            Rectangle titleBar = new Rectangle(frame.X + 5, frame.Y + 3, frame.Width - 5, 20);
            using (Brush brush = new LinearGradientBrush(frame, ColorTranslator.FromHtml("#4F6228"), ColorTranslator.FromHtml("#9BBB59"), 45f))
            using (Font titleFont = new Font("Arial", 8f))
            using (Font bodyFont = new Font("Arial", 7f))
            {
                e.Graphics.FillPath(brush, RoundedRect(frame));
                e.Graphics.FillPath(Brushes.White, RoundedRect(content));
                string title = StaticFunctions.FitToSizedString(e, string.Format("{0} - {1}", Activity.GetType().Name, Activity.Name), frame.Width, 7, titleFont);
                e.Graphics.DrawString(title, titleFont, Brushes.White, titleBar);
                string body = StaticFunctions.FitToSizedString(e, Activity.Description ?? string.Empty, content.Width, 7, bodyFont);
                e.Graphics.DrawString(body, bodyFont, Brushes.Black, content.X + 5, content.Y + 5);
            }
        }

        protected GraphicsPath RoundedRect(Rectangle frame)
        {
            int diameter = 10;
            GraphicsPath path = new GraphicsPath();
            path.AddArc(frame.X, frame.Y, diameter, diameter, 180, 90);
            path.AddArc(frame.Right - diameter, frame.Y, diameter, diameter, 270, 90);
            path.AddArc(frame.Right - diameter, frame.Bottom - diameter, diameter, diameter, 0, 90);
            path.AddArc(frame.X, frame.Bottom - diameter, diameter, diameter, 90, 90);
            path.CloseFigure();
            return path;
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            ShowForm(e.X, e.Y);
        }

        /// <summary>
        /// Opens the activity's settings dialog; an activity without a dialog of its own gets its
        /// properties in a grid.
        /// </summary>
        protected virtual void ShowForm(int x, int y)
        {
            using (Form form = new Form { Text = Activity.Name, StartPosition = FormStartPosition.CenterParent, Size = new Size(360, 420) })
            {
                form.Controls.Add(new PropertyGrid { Dock = DockStyle.Fill, SelectedObject = Activity });
                form.ShowDialog();
            }
            Invalidate();
        }

        /// <summary>
        /// Shows a settings dialog filled with the activity's name, description, type and timeout.
        /// </summary>
        protected void ShowForm(FormBase form)
        {
            form.Text = Activity.Name;
            form.ActivityDescription = Activity.Description;
            form.ActivityType = Activity.GetType().Name;
            FormBaseWithTimeout timeoutForm = form as FormBaseWithTimeout;
            BaseActivityWithTimeout timeoutActivity = Activity as BaseActivityWithTimeout;
            if (timeoutForm != null && timeoutActivity != null)
                timeoutForm.ActivityTimeout = timeoutActivity.Timeout;
            form.ShowDialog();
        }
    }
}
