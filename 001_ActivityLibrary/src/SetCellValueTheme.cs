/*
 * Draws and configures SetCellValue activities in the workflow designer. Initialize binds the
 * designer to its activity and creates the settings form. OnPaint draws a rounded box with a
 * gradient title strip that names the activity type and name, above a white panel with a fixed
 * caption. ShowForm copies the activity's name, description, type, variable name, row, column and
 * new value into FormSetCellValue, shows the form modally and then calls Invalidate so the box is
 * repainted. The _FormSetCellValue property reuses one form and builds a new one when the previous
 * form has been disposed.
 */
using System;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Serialization;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel.Design;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Forms;

namespace ActivityLibrary
{
    class SetCellValueTheme : BaseDesigner
    {
        #region class members
        private SetCellValue parentActivity;
        private FormSetCellValue _formSetCellValue;
        #endregion

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            // The cast throws InvalidCastException if this designer is attached to any activity
            // other than SetCellValue.
            this.parentActivity = (SetCellValue)activity;
            _formSetCellValue = new FormSetCellValue(this.parentActivity);
        }

        #region painting

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            //Rectangle containing all
            System.Drawing.Rectangle containingRect;
            //Rectangle containing the lower part of Main Rectangle
            System.Drawing.Rectangle childRect;
            //Rectangle containing the title
            System.Drawing.Rectangle titleRect;

            //Points where the Rectangle starts
            Point p = this.Location;
            containingRect = new System.Drawing.Rectangle(p.X, Location.Y, this.Size.Width, this.Size.Height);
            // The offsets leave an 18-pixel title strip and a 1-pixel border. For example, a box
            // at (10,20) sized 150x60 gives a lower panel at (11,38) sized 148x41 and a title area
            // at (15,23) sized 145x20.
            childRect = new System.Drawing.Rectangle(containingRect.X + 1, containingRect.Y + 18, containingRect.Width - 2, containingRect.Height - 19);
            titleRect = new System.Drawing.Rectangle(containingRect.X + 5, containingRect.Y + 3, containingRect.Width - 5, 20);

            //Gradient painting of the enclosing Rectangle
            Brush Brsh = new LinearGradientBrush(containingRect, ColorTranslator.FromHtml("#" + "005B9A"), ColorTranslator.FromHtml("#" + "74C2E1"), 45);
            e.Graphics.FillPath(Brsh, RoundedRect(containingRect));

            //Painting of the lower rectangle
            e.Graphics.FillPath(Brushes.White, RoundedRect(childRect));

            // Draw the activity name
            String HeaderText = StaticFunctions.FitToSizedString(e, string.Format("{0} - {1}", this.parentActivity.GetType().Name, this.parentActivity.Name), containingRect.Width, 7,
                new Font("Arial", 8));
            // FitToSizedString shortens the header to the box width before it is drawn.
            e.Graphics.DrawString(HeaderText, new Font("Arial", 8), Brushes.White, titleRect);

            // Expand the rectangle
            containingRect.Inflate(20, 20);

            string subText = "Sets a value to a resultset cell";
            e.Graphics.DrawString(subText, new Font("Arial", 7), Brushes.Black, childRect.X + 5, childRect.Y + 5);
            
        }


        #endregion

        //Shows the configuration form of the activity
        protected override void ShowForm(int x, int y)
        {
            _FormSetCellValue.Text = this.parentActivity.Name;
            _FormSetCellValue.ActivityDescription = this.parentActivity.Description;
            _FormSetCellValue.ActivityType = this.parentActivity.GetType().Name;
            // The variable name and the row, column and new value are loaded from the activity
            // each time, so the dialog always opens on the current settings.
            _FormSetCellValue.VariableName = parentActivity.VariableName;
            _FormSetCellValue.RowNumber = parentActivity.RowNumber;
            _FormSetCellValue.ColNumber = parentActivity.ColNumber;
            _FormSetCellValue.NewValue = parentActivity.NewValue;
            _FormSetCellValue.ShowDialog();
            // Invalidate repaints the box after the dialog closes, so changes made in it, such as
            // a new name, appear in the title.
            Invalidate();
        }
        /// <summary>Returns the configuration form, creating it again when it was disposed</summary>
        protected FormSetCellValue _FormSetCellValue
        {
            get
            {
                // If the field is null or the previous form has been disposed, a new form bound to
                // parentActivity replaces it; otherwise the same instance is reused.
                if (this._formSetCellValue == null || this._formSetCellValue.IsDisposed)
                {
                    this._formSetCellValue = new FormSetCellValue(this.parentActivity);
                }
                return this._formSetCellValue;
            }
        }
    }
}
