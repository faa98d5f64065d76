/*
 * Designer for Wait activities. It paints a rounded yellow box with the activity name in a header
 * strip and the timeout in a white body. It also opens FormWait to edit the activity. Initialize
 * must run before painting or showing the form, because both read parentActivity.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    class WaitDesigner : BaseDesigner
    {
        #region "Variables"

        private Wait parentActivity;
        private FormWait _formWait;

        #endregion

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (Wait)activity;
            // Created up front, but _FormWait creates a new one if this form has been closed and
            // disposed.
            _formWait = new FormWait(parentActivity as Wait, this);
        }

        protected override void OnPaint(System.Workflow.ComponentModel.Design.ActivityDesignerPaintEventArgs e)
        {
            // For example, a 100x60 box at (10,20) gives a body of (11,38,98,41) below an 18-pixel
            // header, and a title strip of (15,23,95,20).
            Rectangle rect = new Rectangle(Location.X, Location.Y, Size.Width, Size.Height);
            Rectangle textRect = new Rectangle(rect.X + 1, rect.Y + 18, rect.Width - 2, rect.Height - 19);
            Rectangle stringRect = new Rectangle(rect.X + 5, rect.Y + 3, rect.Width - 5, 20);

            // Both gradient stops have the same colour, so the fill is solid.
            Brush brush = new LinearGradientBrush(rect, ColorTranslator.FromHtml("#F7D960"), ColorTranslator.FromHtml("#F7D960"), 45);
            e.Graphics.FillPath(brush, RoundedRect(rect));
            e.Graphics.FillPath(Brushes.White, RoundedRect(textRect));

            // The title is fitted to the box width before drawing, so long names do not spill past
            // the shape.
            String drawString = StaticFunctions.FitToSizedString(e, "Wait - " + parentActivity.Name, rect.Width, 7, new Font("Arial", 8));
            e.Graphics.DrawString(drawString, new Font("Arial", 8), Brushes.Gray, stringRect);

            rect.Inflate(20, 20);

            // TimeSpan formatting gives text such as "Timeout: 00:01:00".
            drawString = String.Format("Timeout: {0}\r\n", parentActivity.Timeout);

            drawString = StaticFunctions.FitToSizedString(e, drawString, textRect.Width, 7, new Font("Arial", 7));
            e.Graphics.DrawString(drawString, new Font("Arial", 7), Brushes.Black, textRect.X + 5, textRect.Y + 5);

        }

        /// <summary>
        /// The form is filled from the activity each time it opens, so it always shows the current
        /// values.
        /// </summary>
        protected override void ShowForm(int x, int y)
        {
            _FormWait.Text = parentActivity.Name;
            _FormWait.ActivityTimeout = parentActivity.Timeout;;
            _FormWait.ActivityDescription = parentActivity.Description;
            _FormWait.ActivityType = parentActivity.TypeName;

            _FormWait.ShowDialog();
        }

        protected FormWait _FormWait
        {
            get
            {
                // After ShowDialog closes a form it can be disposed, and a disposed form can't be
                // shown again, so a fresh one is created.
                if (_formWait == null || _formWait.IsDisposed)
                {
                    _formWait = new FormWait(parentActivity as Wait, this);
                }
                return _formWait;
            }
        }

    }
}
