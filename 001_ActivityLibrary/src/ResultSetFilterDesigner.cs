using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ResultSetFilter activity: the base box; a double click opens its properties.
    /// </summary>
    public class ResultSetFilterDesigner : BaseDesigner
    {
        private ResultSetFilter parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ResultSetFilter)activity;
        }
    }
}
