using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the RecordAudio activity: the base box; a double click opens FormIVRRecordAudio.
    /// </summary>
    public class RecordAudioTheme : BaseDesigner
    {
        private RecordAudio parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (RecordAudio)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormIVRRecordAudio form = new Forms.FormIVRRecordAudio(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
