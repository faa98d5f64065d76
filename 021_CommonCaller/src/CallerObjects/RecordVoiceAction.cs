/*
 * Drives a voice recording into a temp WAV file and returns the recording as Base64. Visiting
 * starts the timeout timer and runs the executor. The recording-ended event then reads the file
 * and raises ActionCompleted, while the timer raises ActionTimedout with empty content, and
 * m_Handled lets only the first of the two report. DigitsToStop is cleaned down to keypad
 * characters on every set.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Timers;
using System.IO;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class RecordVoiceAction : CallerAction
    {
        #region Events

        public override event EventHandler<CallerActionResultEventArgs> ActionCompleted;
        public override event EventHandler<CallerActionResultEventArgs> ActionTimedout;

        #endregion

        #region Properties

        /// <summary>
        /// Both the timeout and recording-ended handlers check this flag before reporting, and
        /// the first to report sets it, so only one of them reports.
        /// </summary>
        [DataMember]
        private bool m_Handled = false;
        /// <summary>
        /// Backing field for RecordFilePath; it stays null until that property is first read.
        /// </summary>
        private string m_RecordFilePath;

        [DataMember]
        private string m_DigitsToStop;
        [DataMember]
        public string DigitsToStop
        {
            get { return m_DigitsToStop; }
            set
            {
                // Keeps only 0-9, * and #: the indices of other characters are collected and then
                // removed; "12a#b" gives positions 2 and 4, and removing 4 then 2 leaves "12#".
                // Null or empty values pass through unchanged.
                string value2 = value;
                if (!string.IsNullOrEmpty(value))
                {
                    char[] array = value.ToCharArray();
                    List<int> list = new List<int>();
                    for (int i = 0; i < array.Length; i++)
                    {
                        if ("0123456789*#".IndexOf(array[i]) < 0)
                            list.Add(i);
                    }

                    //Delete from back to front so that indices are not changed.
                    list.Reverse();
                    foreach (int index in list)
                        value2 = value2.Remove(index, 1);
                }
                m_DigitsToStop = value2;
            }
        }

        [DataMember]
        public int MaxSeconds { get; set; }

        /// <summary>
        /// Creates the temp subfolder and a GUID-named .wav path on first read, then returns that
        /// same path for this instance.
        /// </summary>
        public string RecordFilePath
        {
            get
            {
                if (string.IsNullOrEmpty(m_RecordFilePath))
                {
                    DirectoryInfo tempDirInfo = Directory.CreateDirectory(Path.GetTempPath() + "\\eyeShareCaller");
                    m_RecordFilePath = string.Format("{0}\\{1}.wav", tempDirInfo.FullName, Guid.NewGuid().ToString());
                }

                return m_RecordFilePath;
            }
        }

        #endregion

        #region Constructor

        public RecordVoiceAction(CallSession session, string digitsToStop, int maxSeconds, TimeSpan timeout)
        {
            AttachedCallSession = session;
            DigitsToStop = digitsToStop;
            MaxSeconds = maxSeconds;
            ActionTimeOut = timeout;
        }
        #endregion

        #region Methods

        /// <summary>
        /// Any exception while reading, such as a missing file or a null path, yields an empty
        /// string instead of throwing.
        /// </summary>
        private string ReadFileAndConvertToBase64(string path)
        {
            try
            {
                byte[] bytes = File.ReadAllBytes(path);
                return Convert.ToBase64String(bytes);
            }
            catch
            {
                return string.Empty;
            }
        }

        #region TimerMethods

        protected override void ActionTimeoutTimer_Elapsed(object sender, ElapsedEventArgs e)
        {
            if (!m_Handled && ActionTimedout != null)
            {
                m_Handled = true;
                // A timeout reports empty content rather than a partial recording.
                RecordVoiceActionResult result = new RecordVoiceActionResult(AttachedCallSession, string.Empty);
                result.ActionGuid = ActionGuid;
                ActionTimedout(this, new CallerActionResultEventArgs(result));
            }
        }

        #endregion

        #region SDK Events

        public override void iCallEventsDispatcher_RecordVoiceEnded(object sender, CallEventArgs e)
        {
            if (!m_Handled)
            {
                // Set before the file read, so a timeout firing meanwhile sees the action as
                // handled.
                m_Handled = true;
                //Read file from Record file path and convert it to base64
                string content = ReadFileAndConvertToBase64(m_RecordFilePath);
                if (ActionCompleted != null)
                {
                    RecordVoiceActionResult result = new RecordVoiceActionResult(AttachedCallSession, content);
                    result.ActionGuid = ActionGuid;
                    ActionCompleted(this, new CallerActionResultEventArgs(result));
                }
            }
        }

        #endregion

        #region visitor

        public override void visit(ICallerActionsExecuter executor)
        {
            RegisterAndStartTimeoutTimer();
            executor.ExecuteAction(this);
        }

        #endregion

        #endregion

    }
}
