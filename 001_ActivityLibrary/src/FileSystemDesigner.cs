using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the FileSystem activity: the base box; a double click opens its properties.
    /// </summary>
    public class FileSystemDesigner : BaseDesigner
    {
        private FileSystem parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (FileSystem)activity;
        }
    }
}
