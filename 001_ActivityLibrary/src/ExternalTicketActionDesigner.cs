using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ExternalTicketAction activity: the base box; a double click opens FormExternalTicketAction.
    /// </summary>
    public class ExternalTicketActionDesigner : BaseDesigner
    {
        private ExternalTicketAction parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ExternalTicketAction)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormExternalTicketAction form = new FormExternalTicketAction(parentActivity, this))
            {
                form.selectedExternalNumber = parentActivity.ExternalNumber;
                ShowForm(form);
            }
        }
    }
}
