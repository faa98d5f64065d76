using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the UserAssignment activity: the base box; a double click opens its properties.
    /// </summary>
    public class UserAssignmentDesigner : BaseDesigner
    {
        private UserAssignment parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (UserAssignment)activity;
        }
    }
}
