/*
 * Groups six slider bars for speech recognition settings: four timeouts and two percentage values,
 * each given a 0 to 100 range in the designer. On Load it fills each bar's help text. The public
 * int properties read and write each bar's CurrentValue directly and keep no state of their own.
 * The timeout bars are labelled in tenths of a second, so a value of 30 stands for 3 seconds.
 */
using System;
using System.Linq;
using System.Windows.Forms;

using System.Media;
using System.Threading;

namespace ActivityLibraryUserControls
{
    public partial class UCRecognitionParameter : UserControl
    {
        public UCRecognitionParameter()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Help text is assigned here rather than in the designer, so every bar's HelpText stays
        /// empty until the control loads. The verbatim strings keep their line breaks and leading
        /// spaces, and a doubled quote inside them yields one quote mark.
        /// </summary>
        private void UCRecognitionParameter_Load(object sender, EventArgs e)
        {
            //Set the help text for each parameter
            //No input
            this.barNoInputTimeout.HelpText = @"This parameter defines the amount of time 
the NSC Speecher waits before stopping the recognition when no speech is detected. 
The time is measured from the start of recognition";

            //Speech imcomplete
            this.barSpeechIncompleteTimeout.HelpText = @"The NSC Speecher may recognize an utterance as being part of (i.e. the beginning) 
of a                                                  phrase defined in the grammar. In case the expected utterance has more than one word,
certain quiet (no speech) time may occur between the words. The ""Speech Incomplete
Timeout"" parameter defines the maximal time that NSC Speecher waits for additional
input if there is partial recognition followed by no speech";

            //Speech complete
            this.barSpeechCompleteTimeout.HelpText = @"Once an utterance in the grammar has been recognized, the NSC Speecher waits a certain
amount of time before stopping the recognition and reporting to the application. During
this time the NSC Speecher waits in order to continue if any further speech occurs,
otherwise recognition is terminated and recognition results are ready to get.
The ""Speech Complete Timeout"" is the parameter that sets the amount of time the NSC
Speecher waits between possible phrases.
Note that using a long ""Speech Complete Timeout"" can cause a delay in the response
from the recognition engine.";

            //Recognition complete
            this.barRecognitionTimeout.HelpText = @"When the NSC Speecher recognizes that a legal utterance in the grammar is being said, it
starts the recognition timer. If the recognition timer reaches the recognition timeout
before the speech has stopped (it did not reach complete or incomplete timeout), the
recognition stops";

            //Sensitivity level
            this.barSensitivityLevel.HelpText = @"The NSC Speecher has specific noise models and filters for non" + "\f" + @"-relevant speech in order
to detect relevant speech from unwanted environmental noise or irrelevant utterances.
These allow the NSC Speecher to be less sensitive to noises and out of vocabulary speech,
with a sensitivity level that ranges between 0-100. If this sensitivity parameter is too high
the number of false detections will rise. If this parameter is too low, it may cause the
engine to ignore utterances that are legal in the grammar - meaning higher rejection rate.";

            //ConfidenceThreshold
            barConfidenceThreshold.HelpText = @"When an utterance in the grammar is recognized by the NSC Speecher , the engine gives
it a confidence level (0-100). The confidence threshold defines the level of confidence the
result should be in order to be considered as a successful recognition.
The best result above the confidence threshold will be returned as the recognized sentence";


        }

        #region properties
        /// <summary>
        /// Time allowed before any speech is detected, in tenths of a second, so 50 means 5
        /// seconds. This property does no range check of its own against the bar's 0 to 100.
        /// </summary>
        public int NoInputTimeout
        {
            get { return this.barNoInputTimeout.CurrentValue; }
            set { this.barNoInputTimeout.CurrentValue = value; }
        }

        /// <summary>
        /// Wait after a partial match followed by silence, in tenths of a second; 15 means 1.5
        /// seconds.
        /// </summary>
        public int SpeechIncompleteTimeout
        {
            get { return this.barSpeechIncompleteTimeout.CurrentValue; }
            set { this.barSpeechIncompleteTimeout.CurrentValue = value; }
        }

        /// <summary>
        /// Wait after a full match before results are reported, in tenths of a second; larger
        /// values delay the response.
        /// </summary>
        public int SpeechCompleteTimeout
        {
            get { return this.barSpeechCompleteTimeout.CurrentValue; }
            set { this.barSpeechCompleteTimeout.CurrentValue = value; }
        }

        /// <summary>
        /// Limit on recognition once a legal utterance starts, in tenths of a second; 100, the
        /// bar's maximum, means 10 seconds.
        /// </summary>
        public int RecognitionTimeout
        {
            get { return this.barRecognitionTimeout.CurrentValue; }
            set { this.barRecognitionTimeout.CurrentValue = value; }
        }

        /// <summary>
        /// Percentage from 0 to 100; higher values raise false detections, lower ones raise
        /// rejections.
        /// </summary>
        public int SensitivityLevel
        {
            get { return this.barSensitivityLevel.CurrentValue; }
            set { this.barSensitivityLevel.CurrentValue = value; }
        }

        /// <summary>
        /// Percentage from 0 to 100 that a result's confidence must reach to count as recognized.
        /// </summary>
        public int ConfidenceThreshold
        {
            get { return this.barConfidenceThreshold.CurrentValue; }
            set { this.barConfidenceThreshold.CurrentValue = value; }
        }
        #endregion
    }
}
