using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the PlayAudio activity: the base box; a double click opens FormIVRPlayAudio.
    /// </summary>
    public class PlayAudioTheme : BaseDesigner
    {
        private PlayAudio parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (PlayAudio)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormIVRPlayAudio form = new Forms.FormIVRPlayAudio(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
