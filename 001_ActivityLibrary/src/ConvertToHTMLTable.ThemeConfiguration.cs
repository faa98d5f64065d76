/*
 * Draws and edits the workflow designer surface for a ConvertToHTMLTable activity. Initialize
 * keeps the activity and builds its settings form. OnPaint draws a blue gradient rounded box with
 * a white inner panel, the activity type and name in the header band, and a one-line summary in
 * the panel. ShowForm copies the activity's name, description, type and value into the modal form,
 * then invalidates the designer so the box is repainted with any changes the form made.
 */
using System;







using System.Drawing;

using System.Drawing.Design;



using System.Workflow.ComponentModel;

using System.Workflow.ComponentModel.Design;

using System.Workflow.ComponentModel.Compiler;

using System.Xml.Serialization;



using System.Windows.Forms;

using ActivityLibrary.Forms;



namespace ActivityLibrary

{
    internal class ConvertToHTMLTableTheme : BaseDesigner

    {

        ConvertToHTMLTable parentActivity;

        FormConvertResultSet _formConvertResultSet;



        protected override void Initialize(Activity activity)

        {

            base.Initialize(activity);

            parentActivity = (ConvertToHTMLTable)activity;

            _formConvertResultSet = new FormConvertResultSet(parentActivity);

        }



        protected override void OnPaint(ActivityDesignerPaintEventArgs e)

        {



            Rectangle parentRectangle;

            Rectangle titleRectangle;

            Rectangle textRectangle;



            Brush brush;



            string displayText;

            string shortenedTitle;



            Point point = this.Location;

            parentRectangle = new Rectangle(point.X, this.Location.Y, this.Size.Width, this.Size.Height);



            // The inner panel starts 18 pixels below the top and is inset 1 pixel on the other
            // sides, which leaves a coloured header band and frame; for a 200x80 box at (0,0) it
            // is (1,18,198,61).
            titleRectangle = new Rectangle(parentRectangle.X + 1, parentRectangle.Y + 18, parentRectangle.Width - 2, parentRectangle.Height - 19);

            textRectangle = new Rectangle(parentRectangle.X + 5, parentRectangle.Y + 3, parentRectangle.Width - 5, 20);



            // The gradient covers the whole box and the white panel is filled over it afterwards,
            // so only the header band and border keep the blue shading.
            brush = new System.Drawing.Drawing2D.LinearGradientBrush(parentRectangle, ColorTranslator.FromHtml("#005B9A"), ColorTranslator.FromHtml("#74C2E1"), 45f);



            e.Graphics.FillPath(brush, RoundedRect(parentRectangle));





            e.Graphics.FillPath(Brushes.White, RoundedRect(titleRectangle));



            // The "Type - Name" title is shortened to the box width so that it fits on one line of
            // the header band.
            shortenedTitle = StaticFunctions.FitToSizedString(e, string.Format("{0} - {1}", parentActivity.GetType().Name, parentActivity.Name), parentRectangle.Width, 7, new Font("Arial", 8f));



            e.Graphics.DrawString(shortenedTitle, new Font("Arial", 8f), Brushes.White, textRectangle);



            parentRectangle.Inflate(20, 20);



            // The description is shown unless Value is non-empty, in which case the summary
            // becomes "Convert " plus the value, shortened to the panel width.
            displayText = parentActivity.Description;

            if (!string.IsNullOrEmpty(parentActivity.Value))

                displayText = "Convert " + parentActivity.Value;



            displayText = StaticFunctions.FitToSizedString(e, displayText, titleRectangle.Width, 7, new Font("Arial", 7f));



            e.Graphics.DrawString(

                        displayText,

                        new Font("Arial", 7),

                           Brushes.Black,

                        titleRectangle.X + 5,

                        titleRectangle.Y + 5

                );

        }



        /// <summary>
        /// The form fields are refreshed from the activity on every opening, because the same form
        /// instance is reused between calls.
        /// </summary>
        protected override void ShowForm(int x, int y)

        {

            _FormConvertResultSet.Text = parentActivity.Name;

            _FormConvertResultSet.ActivityDescription = parentActivity.Description;

            _FormConvertResultSet.ActivityType = parentActivity.GetType().Name;

            _FormConvertResultSet.Value = parentActivity.Value;

            _FormConvertResultSet.ShowDialog();



            Invalidate();

        }



        protected FormConvertResultSet _FormConvertResultSet

        {

            get

            {

                // The form is rebuilt when it has been disposed, so ShowForm can be called again
                // after the previous form instance is gone.
                if (_formConvertResultSet == null || _formConvertResultSet.IsDisposed)

                {

                    _formConvertResultSet = new FormConvertResultSet(parentActivity);

                }

             

                return _formConvertResultSet;

            }

        }

    }

}
