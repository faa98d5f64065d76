using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the Service activity: the base box; a double click opens its properties.
    /// </summary>
    public class ServiceDesigner : BaseDesigner
    {
        private Service parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (Service)activity;
        }
    }
}
