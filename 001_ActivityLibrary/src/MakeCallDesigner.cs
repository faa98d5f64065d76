/*
 * Paints MakeCall activities as an orange rounded card and opens a FormCommunicate dialog
 * preloaded with the activity's settings. Initialize must run first, because it stores the
 * activity cast to MakeCall, turns voice recording on and creates the form. ShowForm goes through
 * the _FormCommunicate property, which rebuilds the form if it was disposed. It copies each
 * setting from the activity into the form, disables subject editing and group and duty selection,
 * and then shows the form modally.
 */
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Windows.Forms;
using System.Workflow.ComponentModel.Serialization;
using ActivityLibrary.Classes;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    internal class MakeCallDesigner : SendDesigner
    {
        /// <summary>
        /// Set only in Initialize. OnPaint and ShowForm dereference it, so both depend on
        /// Initialize having run.
        /// </summary>
        private MakeCall parentActivity;
        private FormCommunicate _formCommunicate;
        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            isVoiceRecordVisible = true;
            // The cast throws InvalidCastException if this designer is attached to any other
            // activity type.
            parentActivity = (MakeCall)activity;
            _formCommunicate = new FormCommunicate((Send)parentActivity, this);
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            //Draw main rectangle
            Point p = this.Location;
            // Full bounds of the designer on the canvas; the other rectangles are offsets from it.
            Rectangle DesignerRectange = new Rectangle(p.X, Location.Y, Size.Width, Size.Height);

            // Gradient Rectangle (outside)
            Rectangle GradRect = new Rectangle(DesignerRectange.X + 1, DesignerRectange.Y + 18,
                                                 DesignerRectange.Width - 2, DesignerRectange.Height - 19);

            // Text Rectangle
            Rectangle textRectangle = new Rectangle(DesignerRectange.X + 5, DesignerRectange.Y + 3,
                                                    DesignerRectange.Width - 5, 20);

            // The gradient covers the whole card at 45 degrees. It is filled first so the white
            // body painted over it leaves only the header and the edges orange.
            Brush b = new System.Drawing.Drawing2D.LinearGradientBrush(DesignerRectange,
                ColorTranslator.FromHtml("#FF7E00"),
                ColorTranslator.FromHtml("#F2B77E"), 45);
            e.Graphics.FillPath(b, RoundedRect(DesignerRectange));
            e.Graphics.FillPath(Brushes.White, RoundedRect(GradRect));
            // The title is trimmed to the designer width so a long activity name stays within the
            // card.
            string title = StaticFunctions.FitToSizedString(e, "Make Call - " + parentActivity.Name, DesignerRectange.Width, 7, new Font("Arial", 8));
            e.Graphics.DrawString(title, new Font("Arial", 8),
                                   Brushes.White, textRectangle);

            DesignerRectange.Inflate(20, 20);

            // Shows the destination type and recipient, drawn 5 pixels inside the top-left corner
            // of the white area.
            string msg = string.Format("To: {0} - {1}\r\n", parentActivity.DestinationType, parentActivity.To);
            e.Graphics.DrawString(msg, new Font("Arial", 7), Brushes.Black, GradRect.X + 5, GradRect.Y + 5);

        }

        protected override void ShowForm(int x, int y)
        {
            // Reading through the property replaces a disposed form before any setting is copied.
            _FormCommunicate.Text = parentActivity.Name;
            _FormCommunicate.ActivityDescription = parentActivity.Description;
            _FormCommunicate.ActivityType = parentActivity.TypeName;
            _FormCommunicate.ActivityTimeout = parentActivity.Timeout;
            _FormCommunicate.IsActivityContinue = parentActivity.Continue;
            _FormCommunicate.isVoiceRecordVisible = isVoiceRecordVisible;
            _FormCommunicate.selectedDestintationType = parentActivity.DestinationType;
            _FormCommunicate.selectedRecipeintName = parentActivity.To;
            _FormCommunicate.selectedShiftLevel = parentActivity.ShiftLevel;
            _FormCommunicate.selectedMsgType = parentActivity.MessageType;
            _FormCommunicate.selectedMsgBody = parentActivity.Body;
            _FormCommunicate.isSendRN = parentActivity.SendRN;
            _FormCommunicate.selectedMsgSubject = parentActivity.Subject;
            // For calls the subject is shown but cannot be edited, although its value is still
            // copied.
            _FormCommunicate.IsMsgSubjectEnabled = false;

            _FormCommunicate.selectedMsgTemplate = parentActivity.TemplateName;

           // Reads the field directly. The property call above already replaced any disposed form,
           // so the field refers to the same live instance.
           _formCommunicate.DisableGroupAndDutySelection();
           // Blocks until the user closes the dialog.
           _FormCommunicate.ShowDialog();
        }

        protected FormCommunicate _FormCommunicate
        {
            get
            {
                // A disposed form cannot be shown again, so a new one is built for the same
                // activity and designer.
                if (_formCommunicate == null || _formCommunicate.IsDisposed)
                    _formCommunicate = new FormCommunicate((Send)parentActivity, this);

                return _formCommunicate;
            }
        }
        
    }

   
}
