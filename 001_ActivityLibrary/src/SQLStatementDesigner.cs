/*
 * Designer for SQLStatement activities. Initialize stores the activity and builds a
 * FormSQLStatement. OnPaint lets the base paint first and then draws a teal gradient rounded
 * frame, a title of TypeName and name, and the description in the white panel. ShowForm passes the
 * name, description, query and connection string to the form and shows it modally.
 */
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
    public class SQLStatementDesigner : BaseDesigner
    {
        private SQLStatement parentActivity;
        private FormSQLStatement _formSQLStatement;
        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            // The cast throws for any activity that is not an SQLStatement. The form is built
            // eagerly here and rebuilt by the getter only after disposal.
            parentActivity = (SQLStatement)activity;
            _formSQLStatement = new FormSQLStatement(parentActivity, this);
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            // Base painting runs first, so everything drawn below covers it.
            base.OnPaint(e);

            Rectangle frame, content, title_bar;
            Brush brush;
            string text_to_paint, message_content;

            Point location = this.Location;
            frame = new Rectangle(location.X, this.Location.Y, this.Size.Width, this.Size.Height);
            // Example: a 200x80 frame at (10,10) gives a panel at (11,28) sized 198x61.
            content = new Rectangle(frame.X + 1, frame.Y + (18), frame.Width - 2, frame.Height - (19));
            title_bar = new Rectangle(frame.X + 5, frame.Y + 3, frame.Width - 5, 20);

            brush = new LinearGradientBrush(frame,
                  ColorTranslator.FromHtml("#057B94"),
                  ColorTranslator.FromHtml("#96B5BC"),
                  45.0F);

            e.Graphics.FillPath(brush, RoundedRect(frame));
            e.Graphics.FillPath(Brushes.White, RoundedRect(content));

            // The title uses the activity's TypeName property rather than GetType().Name, so it
            // shows whatever value TypeName holds.
            text_to_paint = ActivityLibrary.StaticFunctions.FitToSizedString(e, string.Format("{0} - {1}", parentActivity.TypeName, parentActivity.Name), frame.Width, 7, new System.Drawing.Font("Arial", (float)8));
            e.Graphics.DrawString(text_to_paint, new System.Drawing.Font("Arial", (float)8), Brushes.White, title_bar);

            //Change the frame for content:
            frame.Inflate(20, 20);

            //Activity description:
            message_content = parentActivity.Description;
            // Only the description is shown. Query and connection string appear in the form, not
            // on the surface.
            message_content = ActivityLibrary.StaticFunctions.FitToSizedString(e, message_content, content.Width, 7, new System.Drawing.Font("Arial", (float)7));
            e.Graphics.DrawString(message_content, new System.Drawing.Font("Arial", (float)7), Brushes.Black, content.X + 5, content.Y + 5);
        }

        protected override void ShowForm(int x, int y)
        {
            _FormSQLStatement.Text = this.parentActivity.Name;
            this._FormSQLStatement.ActivityDescription = this.parentActivity.Description;
            this._FormSQLStatement.ActivityType = this.parentActivity.TypeName;
            this._FormSQLStatement.selectedSqlStatement = this.parentActivity.Query;
            this._FormSQLStatement.connectionString = this.parentActivity.ConnectionString;
            // The dialog is modal, and no repaint follows it in this method.
            this._FormSQLStatement.ShowDialog();
        }

        protected FormSQLStatement _FormSQLStatement
        {
            get
            {
                // The instance is reused across openings and rebuilt with the activity and this
                // designer once it has been disposed.
                if (_formSQLStatement == null || _formSQLStatement.IsDisposed)
                {
                    _formSQLStatement = new FormSQLStatement(parentActivity, this);
                }
                return _formSQLStatement;
            }
        }
    }
}
