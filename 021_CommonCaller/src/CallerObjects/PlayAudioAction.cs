/*
 * Plays a WAV prompt on a call, taking the audio either from a file path or from bytes carried as
 * Base64. visit starts the timeout timer and, for byte-based audio, writes a uniquely named
 * temporary file and points WavFilePath at it. It then passes the action to the executor.
 * Completion is tied to either the VoicePlaying or the VoicePlayed dispatcher event, depending on
 * WaitForPlayToEnd and PlayInfinite. Both paths stop the timer and raise ActionCompleted through
 * RaiseCompleted.
 */
using System;
using System.IO;
using System.Runtime.Serialization;
using System.Timers;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class PlayAudioAction : CallerAction
    {
        public override event EventHandler<CallerActionResultEventArgs> ActionCompleted;

        public override event EventHandler<CallerActionResultEventArgs> ActionTimedout;

        [DataMember]
        public string WavFilePath
        {
            get;
            set;
        }

        [DataMember]
        public string WavBytesString
        {
            get;
            set;
        }

        [DataMember]
        public bool IsBytes
        {
            get;
            private set;
        }

        [DataMember]
        public bool PlayInfinite
        {
            get;
            set;
        }

        [DataMember]
        public bool WaitForPlayToEnd
        {
            get;
            set;
        }

        private PlayAudioAction()
        {
        }

        public PlayAudioAction(CallSession session, string wavFilePath, bool playInfinite, bool waitForPlayToEnd, TimeSpan timeout)
        {
            AttachedCallSession = session;
            WavFilePath = wavFilePath;
            PlayInfinite = playInfinite;
            WaitForPlayToEnd = waitForPlayToEnd;
            ActionTimeOut = timeout;
            IsBytes = false;
        }

        public PlayAudioAction(CallSession session, byte[] wavBytes, bool playInfinite, bool waitForPlayToEnd, TimeSpan timeout)
        {
            AttachedCallSession = session;
            // The bytes are kept as a Base64 string so they travel as a DataMember; WavFilePath
            // stays unset until visit writes the file.
            WavBytesString = Convert.ToBase64String(wavBytes);
            PlayInfinite = playInfinite;
            WaitForPlayToEnd = waitForPlayToEnd;
            ActionTimeOut = timeout;
            IsBytes = true;
        }

        protected override void ActionTimeoutTimer_Elapsed(object sender, ElapsedEventArgs e)
        {
            var handler = ActionTimedout;
            if (handler != null)
            {
                // A timeout yields the same result type as success, so only the event raised tells
                // the two apart.
                var result = new PlayAudioActionResult(AttachedCallSession);
                result.ActionGuid = ActionGuid;
                handler(this, new CallerActionResultEventArgs(result));
            }
        }

        public override void visit(ICallerActionsExecuter executer)
        {
            RegisterAndStartTimeoutTimer();
            if (IsBytes)
            {
                // The file is written before ExecuteAction so that the executor sees WavFilePath
                // already set.
                SaveWavFileAndSetPath();
            }
            executer.ExecuteAction(this);
        }

        private void SaveWavFileAndSetPath()
        {
            DirectoryInfo directory = Directory.CreateDirectory(Path.GetTempPath() + "\\eyeShareCaller");
            // A fresh GUID for each call keeps concurrent plays from writing to the same file.
            string filePath = string.Format("{0}\\{1}.wav", directory.FullName, Guid.NewGuid().ToString());
            try
            {
                File.WriteAllBytes(filePath, Convert.FromBase64String(WavBytesString));
                WavFilePath = filePath;
            }
            catch
            {
            }
        }

        public override void iCallEventsDispatcher_VoicePlaying(object sender, CallEventArgs e)
        {
            // This condition and the one in VoicePlayed are exact complements, so every flag
            // combination completes on exactly one of the two events. PlayInfinite=true completes
            // here regardless of WaitForPlayToEnd.
            if (!WaitForPlayToEnd || PlayInfinite)
            {
                ActionTimeoutTimer.Stop();
                RaiseCompleted(e.CallSessionAttached);
            }
        }

        public override void iCallEventsDispatcher_VoicePlayed(object sender, CallEventArgs e)
        {
            // Reached only for plays with WaitForPlayToEnd=true and PlayInfinite=false.
            if (WaitForPlayToEnd && !PlayInfinite)
            {
                ActionTimeoutTimer.Stop();
                RaiseCompleted(e.CallSessionAttached);
            }
        }

        /// <summary>
        /// Keypresses and other user responses never complete this action.
        /// </summary>
        public override void iCallEventsDispatcher_UserResponseRecieved(object sender, ResponseCallEventArgs e)
        {
        }

        private void RaiseCompleted(CallSession session)
        {
            var handler = ActionCompleted;
            if (handler != null)
            {
                var result = new PlayAudioActionResult(session);
                result.ActionGuid = ActionGuid;
                handler(this, new CallerActionResultEventArgs(result));
            }
        }
    }
}
