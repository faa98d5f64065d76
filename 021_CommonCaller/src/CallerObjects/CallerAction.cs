/*
 * Abstract base for call actions that an executor runs through a visitor call; the subclasses here
 * report their outcome by raising ActionCompleted or ActionTimedout with a result object. A
 * subclass's visit starts a one-shot timeout timer and then hands itself to
 * ICallerActionsExecuter.ExecuteAction. Separately, RegisterEvents wires the action's virtual
 * handlers to a call-events dispatcher, and each subclass overrides only the handlers it reacts
 * to. In the subclasses shown, a matching call event stops the timer and raises ActionCompleted;
 * if the timer elapses first, ActionTimedout is raised. The KnownType list lets DataContract
 * serialization carry subclass instances through a member typed as CallerAction.
 */
using System;
using System.Runtime.Serialization;
using System.Text;
using System.Timers;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    [KnownType(typeof(SendDTMFAction))]
    [KnownType(typeof(DisconnectAction))]
    [KnownType(typeof(RecognizeSpeechAction))]
    [KnownType(typeof(DialAction))]
    [KnownType(typeof(GetDTMFAction))]
    [KnownType(typeof(PlayAudioAction))]
    [KnownType(typeof(RecordVoiceAction))]
    [KnownType(typeof(PrepareRecognitionAction))]
    public abstract class CallerAction : IDisposable
    {
        /// <summary>
        /// Default timeout of one minute, used for ActionTimeOut unless a subclass constructor
        /// replaces it.
        /// </summary>
        [DataMember]
        public static TimeSpan DEF_ACTION_TIMEOUT = new TimeSpan(0, 1, 0);

        /// <summary>
        /// Created by RegisterAndStartTimeoutTimer and null until then, which is why Dispose checks
        /// it first.
        /// </summary>
        protected Timer ActionTimeoutTimer;

        [DataMember]
        protected StringBuilder m_log;

        [DataMember]
        protected EActionStatus m_ActionStatus;

        [DataMember]
        protected TimeSpan ActionTimeOut = DEF_ACTION_TIMEOUT;

        public abstract event EventHandler<CallerActionResultEventArgs> ActionCompleted;

        public abstract event EventHandler<CallerActionResultEventArgs> ActionTimedout;

        protected CallerAction()
        {
        }

        protected abstract void ActionTimeoutTimer_Elapsed(object sender, ElapsedEventArgs e);

        public abstract void visit(ICallerActionsExecuter executor);

        /// <summary>
        /// m_log has no initializer, and DataContract deserialization runs no constructors, so the
        /// builder is created on first use.
        /// </summary>
        protected StringBuilder LogString
        {
            get
            {
                if (m_log == null)
                {
                    m_log = new StringBuilder();
                }
                return m_log;
            }
        }

        [DataMember]
        public EActionStatus ActionStatus
        {
            get
            {
                return m_ActionStatus;
            }
            set
            {
                // The transition is logged before the assignment so that the message can still
                // read the old value.
                LogAction("ActionStatus changed from " + m_ActionStatus.ToString() + " to " + value.ToString());
                m_ActionStatus = value;
            }
        }

        [DataMember]
        public CallSession AttachedCallSession
        {
            get;
            set;
        }

        [DataMember]
        public Guid ActionGuid
        {
            get;
            set;
        }

        public void Dispose()
        {
            if (ActionTimeoutTimer != null)
            {
                ActionTimeoutTimer.Dispose();
            }
        }

        /// <summary>
        /// Subscribes all seven virtual handlers. Calling this twice on the same dispatcher
        /// subscribes each handler twice, so every event would run it twice. Pair it with
        /// UnRegisterEvents on the same dispatcher to detach.
        /// </summary>
        public void RegisterEvents(ICallEventsDispatcher iCallEventsDispatcher)
        {
            iCallEventsDispatcher.CallConnected += iCallEventsDispatcher_CallConnected;
            iCallEventsDispatcher.VoicePlaying += iCallEventsDispatcher_VoicePlaying;
            iCallEventsDispatcher.VoicePlayed += iCallEventsDispatcher_VoicePlayed;
            iCallEventsDispatcher.RecordVoiceEnded += iCallEventsDispatcher_RecordVoiceEnded;
            iCallEventsDispatcher.UserResponseRecieved += iCallEventsDispatcher_UserResponseRecieved;
            iCallEventsDispatcher.CallDisConnected += iCallEventsDispatcher_CallDisConnected;
            iCallEventsDispatcher.RecognizeSpeechEnded += iCallEventsDispatcher_RecognizeSpeechEnded;
        }

        public void UnRegisterEvents(ICallEventsDispatcher iCallEventsDispatcher)
        {
            iCallEventsDispatcher.CallConnected -= iCallEventsDispatcher_CallConnected;
            iCallEventsDispatcher.VoicePlaying -= iCallEventsDispatcher_VoicePlaying;
            iCallEventsDispatcher.VoicePlayed -= iCallEventsDispatcher_VoicePlayed;
            iCallEventsDispatcher.RecordVoiceEnded -= iCallEventsDispatcher_RecordVoiceEnded;
            iCallEventsDispatcher.UserResponseRecieved -= iCallEventsDispatcher_UserResponseRecieved;
            iCallEventsDispatcher.CallDisConnected -= iCallEventsDispatcher_CallDisConnected;
            iCallEventsDispatcher.RecognizeSpeechEnded -= iCallEventsDispatcher_RecognizeSpeechEnded;
        }

        protected void RegisterAndStartTimeoutTimer()
        {
            ActionTimeoutTimer = new Timer();
            // System.Timers.Timer rejects intervals above Int32.MaxValue milliseconds, so long
            // timeouts are clamped: 30 days (2,592,000,000 ms) becomes 2,147,483,647 ms, about
            // 24.8 days.
            ActionTimeoutTimer.Interval = Math.Min(int.MaxValue, ActionTimeOut.TotalMilliseconds);
            // One-shot: the timer raises Elapsed at most once per start.
            ActionTimeoutTimer.AutoReset = false;
            ActionTimeoutTimer.Elapsed += ActionTimeoutTimer_Elapsed;
            ActionTimeoutTimer.Start();
        }

        /// <summary>
        /// Default no-op; subclasses override only the events their action waits for.
        /// </summary>
        public virtual void iCallEventsDispatcher_VoicePlaying(object sender, CallEventArgs e)
        {
        }

        public virtual void iCallEventsDispatcher_VoicePlayed(object sender, CallEventArgs e)
        {
        }

        public virtual void iCallEventsDispatcher_RecordVoiceEnded(object sender, CallEventArgs e)
        {
        }

        public virtual void iCallEventsDispatcher_CallConnected(object sender, CallEventArgs e)
        {
        }

        public virtual void iCallEventsDispatcher_UserResponseRecieved(object sender, ResponseCallEventArgs e)
        {
        }

        public virtual void iCallEventsDispatcher_CallDisConnected(object sender, CallEventArgs e)
        {
        }

        public virtual void iCallEventsDispatcher_RecognizeSpeechEnded(object sender, CallEventArgs e)
        {
        }

        protected void LogAction(string msg)
        {
            // Each entry is one line holding the UTC time, the action's ToString() text, a tab,
            // and then the message.
            LogString.AppendFormat("{0}: {1}\t{2}\r\n", DateTime.UtcNow, ToString(), msg);
        }
    }
}
