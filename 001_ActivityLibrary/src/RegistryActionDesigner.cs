using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the RegistryAction activity: the base box; a double click opens its properties.
    /// </summary>
    public class RegistryActionDesigner : BaseDesigner
    {
        private RegistryAction parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (RegistryAction)activity;
        }
    }
}
