using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// An incident (object and classification) and the event text that goes with it.
    /// </summary>
    public partial class UCIncidentInformationWithEvent : UCBaseIncidentInformation
    {
        private Label lblEvent;
        private TextBox txtEvent;

        public UCIncidentInformationWithEvent()
        {
            lblEvent = new Label { AutoSize = true, Location = new System.Drawing.Point(3, 62), Text = "Event:" };
            txtEvent = new TextBox { Name = "txtEvent", Location = new System.Drawing.Point(90, 59), Size = new System.Drawing.Size(170, 20) };
            Controls.AddRange(new Control[] { lblEvent, txtEvent });
            Size = new System.Drawing.Size(267, 86);
        }

        public string IncidentEvent
        {
            get { return txtEvent.Text; }
            set { txtEvent.Text = value; }
        }
    }
}
