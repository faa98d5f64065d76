using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the FolderCreate activity: the base box; a double click opens its properties.
    /// </summary>
    public class FolderCreateTheme : BaseDesigner
    {
        private FolderCreate parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (FolderCreate)activity;
        }
    }
}
