/*
 * Draws and edits a ConvertToPlainText activity on the workflow design surface. Initialize stores
 * the activity and builds its settings form. OnPaint draws a blue gradient rounded frame with a
 * white content panel, a title of type and name, and one line of text that is either the
 * description or the value to convert. ShowForm copies the activity's fields into the form, shows
 * it modally and then repaints.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Workflow.ComponentModel.Design;

using System.Xml.Serialization;
using System.Workflow.ComponentModel;

using ActivityLibrary.Forms;

namespace ActivityLibrary
{
    class ConvertToPlainTextTheme : BaseDesigner
    {
        private ConvertToPlainText parentActivity;
        private FormConvertResultSet _formConvertResultSet;
        /// <summary>
        /// The cast has no check, so this designer must only be attached to a ConvertToPlainText
        /// activity. The form built here is the first instance, and the _FormConvertResultSet
        /// getter replaces it later if it has been disposed.
        /// </summary>
        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ConvertToPlainText)activity;
            _formConvertResultSet = new FormConvertResultSet(parentActivity);
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            Rectangle frame, content, title_bar;
            Brush brush;
            string text_to_paint, message_content;

            Point location = this.Location;
            frame = new Rectangle(location.X, this.Location.Y, this.Size.Width, this.Size.Height);
            // The panel starts 18 pixels below the frame top and 1 pixel in from each side. For
            // example, a 200x80 frame at (10,10) gives a content area at (11,28) sized 198x61.
            content = new Rectangle(frame.X + 1, frame.Y + (18), frame.Width - 2, frame.Height - (19));
            title_bar = new Rectangle(frame.X + 5, frame.Y + 3, frame.Width - 5, 20);

            brush = new LinearGradientBrush(frame,
                  ColorTranslator.FromHtml("#005B9A"),
                  ColorTranslator.FromHtml("#74C2E1"),
                  45.0F);

            e.Graphics.FillPath(brush, RoundedRect(frame));
            e.Graphics.FillPath(Brushes.White, RoundedRect(content));

            // The 8-point font passed to FitToSizedString matches the font used to draw the title,
            // so change both sizes together.
            text_to_paint = ActivityLibrary.StaticFunctions.FitToSizedString(e, string.Format("{0} - {1}", parentActivity.GetType().Name, parentActivity.Name), frame.Width, 7, new System.Drawing.Font("Arial", (float)8));
            e.Graphics.DrawString(text_to_paint, new System.Drawing.Font("Arial", (float)8), Brushes.White, title_bar);

            //Change the frame for content:
            frame.Inflate(20, 20);

            message_content = parentActivity.Description;
            // A non-empty Value replaces the description. For example, a Value of abc makes the
            // panel read "Convert abc".
            if (!string.IsNullOrEmpty(parentActivity.Value))
            {
                message_content = "Convert " + parentActivity.Value;
            }
            message_content = ActivityLibrary.StaticFunctions.FitToSizedString(e, message_content, content.Width, 7, new System.Drawing.Font("Arial", (float)7));
            e.Graphics.DrawString(message_content, new System.Drawing.Font("Arial", (float)7), Brushes.Black, content.X + 5, content.Y + 5);
        }

        protected override void ShowForm(int x, int y)
        {
            _FormConvertResultSet.Text = this.parentActivity.Name;
            this._FormConvertResultSet.ActivityDescription = this.parentActivity.Description;
            this._FormConvertResultSet.ActivityType = this.parentActivity.GetType().Name;
            this._FormConvertResultSet.Value = parentActivity.Value;
            this._FormConvertResultSet.ShowDialog();
            // This runs after the modal dialog closes, so the panel repaints with whatever the
            // activity now holds.
            Invalidate();
        }

        protected FormConvertResultSet _FormConvertResultSet
        {
            get
            {
                // A form closed after ShowDialog is hidden rather than disposed, so one instance
                // is reused across openings. A new one is built only when none exists or the old
                // one was disposed.
                if (_formConvertResultSet == null || _formConvertResultSet.IsDisposed)
                {
                    _formConvertResultSet = new FormConvertResultSet(parentActivity);
                }
                return _formConvertResultSet;
            }
        }
    }
}
