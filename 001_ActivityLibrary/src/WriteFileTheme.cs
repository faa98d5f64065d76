/*
 * Draws and configures WriteFile activities in the workflow designer. Initialize binds the
 * designer to its WriteFile activity and creates the settings form. OnPaint draws a rounded box
 * with a two-color gradient title strip showing the activity type and name. Below it is a white
 * panel whose caption names the path and host once both are set. ShowForm passes the name,
 * description and type to FormWriteFile, shows it modally and repaints afterwards. The
 * _FormWriteFile property hands out the cached form and rebuilds it once it has been disposed.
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
    class WriteFileTheme : BaseDesigner
    {
        #region class members
        private WriteFile parentActivity;
        private FormWriteFile _formWriteFile;
        #endregion

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            // Throws InvalidCastException if the designer is attached to an activity that is not a
            // WriteFile.
            this.parentActivity = (WriteFile)activity;
            _formWriteFile = new FormWriteFile(this.parentActivity);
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
            // Same layout as in SetCellValueTheme: an 18-pixel title strip above a panel inset by
            // one pixel on each side. For example, a 150x60 box gives a 148x41 panel.
            childRect = new System.Drawing.Rectangle(containingRect.X + 1, containingRect.Y + 18, containingRect.Width - 2, containingRect.Height - 19);
            titleRect = new System.Drawing.Rectangle(containingRect.X + 5, containingRect.Y + 3, containingRect.Width - 5, 20);

            //Gradient painting of the enclosing Rectangle
            Brush Brsh = new LinearGradientBrush(containingRect, ColorTranslator.FromHtml("#" + "D300AE"), ColorTranslator.FromHtml("#" + "C879BA"), 45);
            e.Graphics.FillPath(Brsh, RoundedRect(containingRect));

            //Painting of the lower rectangle
            e.Graphics.FillPath(Brushes.White, RoundedRect(childRect));

            // Draw the activity name
            String HeaderText = StaticFunctions.FitToSizedString(e, string.Format("{0} - {1}", this.parentActivity.GetType().Name, this.parentActivity.Name), containingRect.Width, 7,
                new Font("Arial", 8));
            e.Graphics.DrawString(HeaderText, new Font("Arial", 8), Brushes.White, titleRect);

            // Expand the rectangle
            containingRect.Inflate(20, 20);

            string subText = "Write File";
            // Both Path and HostName must be non-empty; otherwise the generic caption "Write File"
            // stays. With Path "C:\out" and host "srv1", the caption is "Path: C:\out on srv1",
            // trimmed to the panel width.
            if (!string.IsNullOrEmpty(this.parentActivity.Path) && !string.IsNullOrEmpty(this.parentActivity.HostName))
            {
                subText = StaticFunctions.FitToSizedString(e, string.Format("Path: {0} on {1}", this.parentActivity.Path, this.parentActivity.HostName), childRect.Width, 7,
                    new Font("Arial", 7));
            }
            e.Graphics.DrawString(subText, new Font("Arial", 7), Brushes.Black, childRect.X + 5, childRect.Y + 5);
            
        }


        #endregion

        //Shows the configuration form of the activity
        protected override void ShowForm(int x, int y)
        {
            _FormWriteFile.Text = this.parentActivity.Name;
            _FormWriteFile.ActivityDescription = this.parentActivity.Description;
            _FormWriteFile.ActivityType = this.parentActivity.GetType().Name;
            // Only the name, description and type are pushed here; FormWriteFile holds the
            // activity itself for the remaining settings.
            _FormWriteFile.ShowDialog();
            Invalidate();
        }
        /// <summary>Returns the configuration form, creating it again when it was disposed</summary>
        protected FormWriteFile _FormWriteFile
        {
            get
            {
                // Builds a new form bound to parentActivity when the cached one is null or
                // disposed, so ShowForm never works on a disposed form.
                if (this._formWriteFile == null || this._formWriteFile.IsDisposed)
                {
                    this._formWriteFile = new FormWriteFile(this.parentActivity);
                }
                return this._formWriteFile;
            }
        }
    }
}
