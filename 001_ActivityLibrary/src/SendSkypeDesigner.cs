/*
 * Designer for SendSkype activities, built on SendDesigner. Initialize runs the base setup, turns
 * on voice-record visibility and builds a FormCommunicate through the Send and SendDesigner types.
 * OnPaint draws a yellow-green gradient frame titled "Call skype" with the destination type and
 * recipient in the panel. ShowForm copies timeout, continue flag, destination, shift level and
 * message fields into the form, disables subject editing, and shows it modally.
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
    class SendSkypeDesigner : SendDesigner
    {
        private SendSkype parentActivity;
        private FormCommunicate _formCommunicate;
        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            // This is set after base.Initialize, and ShowForm copies the flag onto the form's
            // isVoiceRecordVisible each time the dialog opens.
            isVoiceRecordVisible = true;
            parentActivity = (SendSkype)activity;
            // The casts let this designer reuse the FormCommunicate constructor that takes a Send
            // and a SendDesigner.
            _formCommunicate = new FormCommunicate((Send)parentActivity, (SendDesigner)this);
        }

        protected override void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            Rectangle frame, content, title_bar;
            Brush brush;
            string text_to_paint, message_content;

            Point location = this.Location;
            frame = new Rectangle(location.X, this.Location.Y, this.Size.Width, this.Size.Height);
            content = new Rectangle(frame.X + 1, frame.Y + (18), frame.Width - 2, frame.Height - (19));
            title_bar = new Rectangle(frame.X + 5, frame.Y + 3, frame.Width - 5, 20);

            brush = new LinearGradientBrush(frame,
                  ColorTranslator.FromHtml("#B5BC00"),
                  ColorTranslator.FromHtml("#DEE26E"),
                  45.0F);

            e.Graphics.FillPath(brush, RoundedRect(frame));
            e.Graphics.FillPath(Brushes.White, RoundedRect(content));

            // The title uses a fixed "Call skype - " prefix plus the name, instead of the type
            // name used by the other designers.
            text_to_paint = ActivityLibrary.StaticFunctions.FitToSizedString(e, "Call skype - " + parentActivity.Name, frame.Width, 7, new System.Drawing.Font("Arial", (float)8));
            e.Graphics.DrawString(text_to_paint, new System.Drawing.Font("Arial", (float)8), Brushes.White, title_bar);

            //Change the frame for content:
            frame.Inflate(20, 20);

            // Show Message type
            message_content = string.Format("To: {0} - {1}\r\n", parentActivity.DestinationType, parentActivity.To);
            // Unlike the other designers, this text is drawn without FitToSizedString, so it is
            // not shortened to the panel width. For example, type T and recipient R draw "To: T -
            // R".
            e.Graphics.DrawString(message_content, new System.Drawing.Font("Arial", (float)7), Brushes.Black, content.X + 5, content.Y + 5);
        }

        protected override void ShowForm(int x, int y)
        {
            _FormCommunicate.Text = parentActivity.Name;
            _FormCommunicate.ActivityDescription = parentActivity.Description;
            _FormCommunicate.ActivityType = parentActivity.TypeName;
            // Timeout and Continue are pushed to the form before the destination and message
            // fields.
            _FormCommunicate.ActivityTimeout = parentActivity.Timeout;
            _FormCommunicate.IsActivityContinue = parentActivity.Continue;

            _FormCommunicate.isVoiceRecordVisible = isVoiceRecordVisible; ;

            _FormCommunicate.selectedDestintationType = parentActivity.DestinationType;
            _FormCommunicate.selectedRecipeintName = parentActivity.To;
            _FormCommunicate.selectedShiftLevel = parentActivity.ShiftLevel;

            _FormCommunicate.selectedMsgType = parentActivity.MessageType;
            _FormCommunicate.selectedMsgBody = parentActivity.Body;
            _FormCommunicate.selectedMsgSubject = parentActivity.Subject;
            // Subject editing is turned off for this activity, although the current subject is
            // still loaded into the form.
            _FormCommunicate.IsMsgSubjectEnabled = false;
            _FormCommunicate.selectedMsgTemplate = parentActivity.TemplateName;
            _FormCommunicate.ShowDialog();
        }

        protected FormCommunicate _FormCommunicate
        {
            get
            {
                // The form is rebuilt with the same casts as in Initialize once it is null or
                // disposed. Otherwise the live instance is reused.
                if (_formCommunicate == null || _formCommunicate.IsDisposed)
                {
                    _formCommunicate = new FormCommunicate((Send)parentActivity, (SendDesigner)this);
                }
                return _formCommunicate;
            }
        }
    }
}
