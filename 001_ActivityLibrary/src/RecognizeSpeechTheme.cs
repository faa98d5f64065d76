using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the RecognizeSpeech activity: the base box; a double click opens FormRecognizeSpeech.
    /// </summary>
    public class RecognizeSpeechTheme : BaseDesigner
    {
        private RecognizeSpeech parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (RecognizeSpeech)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormRecognizeSpeech form = new Forms.FormRecognizeSpeech(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
