using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the IncidentNumberOfInstances activity: the base box; a double click opens FormIncidentNumberOfInstances.
    /// </summary>
    public class IncidentNumberOfInstancesDesigner : BaseDesigner
    {
        private IncidentNumberOfInstances parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (IncidentNumberOfInstances)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormIncidentNumberOfInstances form = new FormIncidentNumberOfInstances(parentActivity, this))
            {
                form.selectedType = parentActivity.Type;
                form.selectedName = parentActivity.Number;
                form.selectedClassification = parentActivity.Classification;
                form.isDefault = parentActivity.Default;
                ShowForm(form);
            }
        }
    }
}
