/*
 * Builds a speech-recognition grammar from a list of sentences and hands it to the executor.
 * Visiting starts the timeout timer, takes the dialect from configuration, writes a shared lexicon
 * file and a per-instance grammar file into a temp subfolder, and then runs the executor. When
 * subscribed, visit raises ActionCompleted with either a "Failed, " message if the files cannot be
 * written or "unknown status" after the executor returns. The timer raises ActionTimedout with
 * "TimedOut".
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Runtime.Serialization;
using System.Timers;
using System.IO;
using System.Configuration;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class PrepareRecognitionAction : CallerAction
    {
        #region Events

        public override event EventHandler<CallerActionResultEventArgs> ActionCompleted;
        public override event EventHandler<CallerActionResultEventArgs> ActionTimedout;

        #endregion

        #region Private Members

        /// <summary>
        /// Lexicon file name; the file is written once into the grammar folder and reused by later
        /// instances while it exists.
        /// </summary>
        private static readonly string m_LexiconFile = "private.lex";
        private static readonly string m_GrammarFileFooter = @"];";

        #endregion

        #region Properties

        private string m_GrammarFilePath = string.Empty;
        /// <summary>
        /// Default dialect, kept unless the config setting supplies a non-empty value.
        /// </summary>
        private string m_Dialect = "en-us";
        public string Dialect
        {
            get { return m_Dialect; }
            private set { m_Dialect = value;}
        }

        [DataMember]
        public List<string> Sentences { get; set; }

        /// <summary>
        /// Lazily picks a new GUID-named .abnf path in the temp grammar folder, creating the
        /// folder, and caches it so every later read on this instance returns the same file.
        /// </summary>
        public string GrammarFile
        {
            get
            {
                if (string.IsNullOrEmpty(m_GrammarFilePath))
                {
                    DirectoryInfo tempDirInfo = Directory.CreateDirectory(Path.GetTempPath() + "\\eyeShareCaller\\Grammars");
                    m_GrammarFilePath = string.Format("{0}\\{1}.abnf", tempDirInfo.FullName, Guid.NewGuid().ToString());
                }

                return m_GrammarFilePath;
            }
        }

        #endregion

        #region Constructor
        
        public PrepareRecognitionAction(CallSession session, List<string> sentences, TimeSpan timeout)
        {
            AttachedCallSession = session;
            ActionTimeOut = timeout;
            Sentences = sentences;
        }

        #endregion

        #region Methods

        #region TimerMethods

        protected override void ActionTimeoutTimer_Elapsed(object sender, ElapsedEventArgs e)
        {
            if (ActionTimedout != null)
            {
                PrepareRecognitionActionResult result = new PrepareRecognitionActionResult(AttachedCallSession, "TimedOut");
                result.ActionGuid = ActionGuid;
                ActionTimedout(this, new CallerActionResultEventArgs(result));
            }
        }

        #endregion

        #region visitor

        public override void visit(ICallerActionsExecuter executor)
        {
            RegisterAndStartTimeoutTimer();

            //Read Dialect from config
            ReadDialectFromConfig();

            //Inject Sentences
            try
            {
                InjectSentencesAndSaveFiles(Sentences);
            }
            catch (Exception ex)
            {
                if (ActionCompleted != null)
                {
                    // Any failure while writing the files ends the action here with the exception
                    // message, without running the executor.
                    PrepareRecognitionActionResult result = new PrepareRecognitionActionResult(AttachedCallSession, "Failed, " + ex.Message);
                    result.ActionGuid = ActionGuid;
                    ActionCompleted(this, new CallerActionResultEventArgs(result));
                }
                return;
            }

            try
            {
                // Exceptions from the executor are ignored, so the timer is still stopped and the
                // completion below is still raised.
                executor.ExecuteAction(this);
            }
            catch (Exception)
            {
            }

            ActionTimeoutTimer.Stop();
            if (ActionCompleted != null)
            {
                PrepareRecognitionActionResult result = new PrepareRecognitionActionResult(AttachedCallSession, "unknown status");
                result.ActionGuid = ActionGuid;
                ActionCompleted(this, new CallerActionResultEventArgs(result));
            }
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Reads the NSCResourcesLanguage app setting; a missing or empty value leaves the current
        /// dialect in place.
        /// </summary>
        private void ReadDialectFromConfig()
        {
            string resourceLanguage = ConfigurationManager.AppSettings["NSCResourcesLanguage"];
            if (!string.IsNullOrEmpty(resourceLanguage))
            {
                Dialect = resourceLanguage;
            }
        }

        private void InjectSentencesAndSaveFiles(List<string> Sentences)
        {
            //Save the lexicon in the same folder as the dynamically created grammar file, to keep it in write-accessible directory
            string lexiconFile = System.IO.Path.GetTempPath().ToString() + "\\eyeShareCaller\\Grammars\\" + m_LexiconFile;
            if (!File.Exists(lexiconFile))
            {
                Directory.CreateDirectory(System.IO.Path.GetTempPath().ToString() + "\\eyeShareCaller\\Grammars");
                File.WriteAllBytes(lexiconFile, RecognitionResources.PrivateLexicon);
            }

            // The template is formatted with the dialect as its {0} placeholder before the
            // sentences are appended.
            StringBuilder grammarString = new StringBuilder(String.Format(RecognitionResources.TemplateGrammar, Dialect));
            // A null list yields just the template followed by the footer.
            if (Sentences != null)
            {
                int count = Sentences.Count, i = 0;
                while (i < count)
                {
                    // Each sentence becomes a quoted phrase followed by itself in braces, joined
                    // by "| "; for ["yes", "no"] the body reads "yes" {yes} | "no" {no} and the
                    // footer ]; then closes it.
                    grammarString.Append("\"" + Sentences[i] + "\"" + " {" + Sentences[i] + "} ");
                    if (i != count - 1)
                    {
                        grammarString.Append("| ");
                    }
                    i++;
                }
            }
            grammarString.AppendLine(m_GrammarFileFooter);
            // Written as UTF-16 text, overwriting any earlier content at this instance's path.
            File.WriteAllText(GrammarFile, grammarString.ToString(), Encoding.Unicode);
        }

        #endregion

        #endregion
    }
}
