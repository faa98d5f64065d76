using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the NewIncident activity: the base box; a double click opens FormNewIncident.
    /// </summary>
    public class NewIncidentDesigner : BaseDesigner
    {
        private NewIncident parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (NewIncident)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormNewIncident form = new FormNewIncident(parentActivity, this))
            {
                form.selectedType = parentActivity.Type;
                form.selectedName = parentActivity.Number;
                form.selectedClassification = parentActivity.Classification;
                form.selectedSeverity = parentActivity.SeverityNumber;
                form.selectedStatus = parentActivity.Status;
                ShowForm(form);
            }
        }
    }
}
