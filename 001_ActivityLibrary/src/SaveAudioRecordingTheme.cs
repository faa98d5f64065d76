using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the SaveAudioRecording activity: the base box; a double click opens FormSaveAudioRecording.
    /// </summary>
    public class SaveAudioRecordingTheme : BaseDesigner
    {
        private SaveAudioRecording parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (SaveAudioRecording)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormSaveAudioRecording form = new Forms.FormSaveAudioRecording(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
