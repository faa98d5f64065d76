using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ClearDisplayedIncident activity: the base box; a double click opens FormClearDisplayedIncident.
    /// </summary>
    public class ClearDisplayedIncidentDesigner : BaseDesigner
    {
        private ClearDisplayedIncident parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ClearDisplayedIncident)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormClearDisplayedIncident form = new FormClearDisplayedIncident(parentActivity, this))
            {
                form.selectedType = parentActivity.Type;
                form.selectedName = parentActivity.Number;
                form.selectedClassification = parentActivity.Classification;
                form.selectedEvent = parentActivity.TheEvent;
                ShowForm(form);
            }
        }
    }
}
