/*
 * Holds the settings for a speech-recognition step on a call session that an earlier call activity
 * started. The settings are the session name, the sentences to recognise, and integer timeouts and
 * thresholds. The constructor gives each of these a default, and the overall activity timeout is
 * one minute. Implementing IMakeCallDependentActivity ties this activity to a preceding call
 * session.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;

namespace ActivityLibrary
{
    [Designer(typeof(RecognizeSpeechTheme), typeof(IDesigner))]
    [ToolboxBitmap(typeof(RecognizeSpeech), "Resources.sendPhone.png")]
    public class RecognizeSpeech : BaseActivityWithTimeout, IMakeCallDependentActivity
    {
        #region "Constructor"

        public RecognizeSpeech()
        {
            InitializeComponent();
            // Sets both Timeout and the seconds value, and is separate from the
            // recognition-specific timeouts below.
            TimeInSeconds = 60;
            TypeName = this.GetType().Name;

            // These integers are stored as given, with no range checks; any limits on them are
            // left to the code that uses them.
            NoInputTimeout = 70;
            SpeechIncompleteTimeout = 15;
            SpeechCompleteTimeout = 5;
            RecognitionTimeout = 40;
            SensitivityLevel = 100;
            ConfidenceThreshold = 75;
        } 

        #endregion

        #region "Properties"

        [Browsable(false)]
        public string SelectedCallSessionName { get; set; }

        [Browsable(false)]
        public string Sentences { get; set; }
        
        [Browsable(false)]
        public int NoInputTimeout { get; set; }

        [Browsable(false)]
        public int SpeechIncompleteTimeout { get; set; }

        [Browsable(false)]
        public int SpeechCompleteTimeout { get; set; }

        [Browsable(false)]
        public int RecognitionTimeout { get; set; }

        [Browsable(false)]
        public int SensitivityLevel { get; set; }

        [Browsable(false)]
        public int ConfidenceThreshold { get; set; } 

        #endregion

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Recognize speech on an IVR Call Session initiated by MakeCall activity using an NSC Speech Recognition Board";
        }

    }
}
