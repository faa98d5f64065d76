namespace CommonCaller.CallerObjects
{
    using System;
    using System.Collections.Generic;
    using System.Threading;
    using System.Runtime.Serialization;
    using CommonCaller.ServiceContracts.Engine;

    /// <summary>
    /// Represents a single session.
    /// </summary>
    [DataContract]
    public class CallSession
    {
        /// <summary>
        /// Backing field for CallStatus; serialized directly so that deserialization does not
        /// append a log line.
        /// </summary>
        [DataMember]
        /// <summary>
        /// For serialization.
        /// </summary>
        private ECallStatus m_CallStatus;
        [DataMember]
        /// <summary>
        /// for logging time tests
        /// </summary>
        private bool m_SetRequestTimeManually;

        [DataMember]
        /// <summary>
        /// Gets or sets the duration of the current session.
        /// </summary>
        public TimeSpan TimeToLive { get; private set; }
        [DataMember]
        /// <summary>
        /// Gets the start date and time of the session.
        /// </summary>
        public DateTime SessionStartTime { get; set; }
        [DataMember]
        /// <summary>
        /// Gets the request id.
        /// </summary>
        public RequestIdObject RequestId { get; set; }
        [DataMember]
        /// <summary>
        /// Gets or sets the host id.
        /// </summary>
        public int HostId { get; set; }
        [DataMember]
        /// <summary>
        /// Gets the session id.
        /// </summary>
        public Guid SessionId { get; set; }
        [DataMember]
        /// <summary>
        /// Gets or sets whether the session is aborted.
        /// </summary>
        public bool IsAborted { get; set; }
        /// <summary>
        /// Gets or sets the current call status.
        /// </summary>
        [DataMember]
        public ECallStatus CallStatus
        {
            // Every assignment, including the one in the constructor, appends a timestamped line
            // to StatusLog before the value changes.
            get { return m_CallStatus; }
            set
            {
                LogStatusChange(value.ToString());
                m_CallStatus = value;
            }
        }
        [DataMember]
        public bool SetRequestTimeManually
        {
            get
            {
                return m_SetRequestTimeManually;
            }
            set
            {
                m_SetRequestTimeManually = value;
            }
        }
        [DataMember]
        /// <summary>
        /// Gets the session status change log.
        /// </summary>
        public string StatusLog { get; private set; }

        [DataMember]
        public string SessionRecordPath { get; set; }
        [DataMember]
        public string SessionRecording { get; set; }

        /// <summary>
        /// Initializes a new instance.
        /// </summary>
        public CallSession(RequestIdObject requestId, DialAction action, IEngineCallerContract callbackEngine, TimeSpan maxDuration)
            : this(requestId, action, callbackEngine)
        {
            // Runs after the chained constructor, so it overrides the two-minute default set
            // there.
            TimeToLive = maxDuration;
            SessionRecordPath = string.Empty;
        }

        /// <summary>
        /// Shared between producers and a waiting consumer; all access goes through a lock on this
        /// queue.
        /// </summary>
        Queue<CallerAction> m_actionsQueue = new Queue<CallerAction>();

        /// <summary>
        /// Initializes a new instance.
        /// </summary>
        /// <param name="requestId">The caller request id.</param>
        /// <param name="action">The current action to execute.</param>
        public CallSession(RequestIdObject requestId, DialAction action, IEngineCallerContract callbackEngine)
        {
            this.RequestId = requestId;
            this.IsAborted = false;
            // Default lifetime of two minutes when no maximum duration is given.
            this.TimeToLive = new TimeSpan(0, 2, 0);
            this.CallStatus = ECallStatus.Uninitialized;
            this.SessionStartTime = DateTime.UtcNow;
            CallbackEngine = callbackEngine;
            // The dial action is always the first action in a new session's queue.
            this.EnqeueuAction(action);
        }

        /// <summary>
        /// Gets or sets a reference to the engine caller contract object.
        /// </summary>
        public IEngineCallerContract CallbackEngine { get; set; }

        private void LogStatusChange(string msg)
        {
            // Grows without limit for the life of the session; each entry is UTC time, a colon and
            // the status name.
            this.StatusLog += DateTime.UtcNow + ": " + msg + Environment.NewLine;
        }

        /// <summary>
        /// Inserts an action to the session queue.
        /// </summary>
        /// <param name="action">The action to execute.</param>
        public void EnqeueuAction(CallerAction action)
        {
            lock (m_actionsQueue)
            {
                m_actionsQueue.Enqueue(action);
                // Wakes every thread blocked in DequeueNextAction so one of them can take the new
                // action.
                Monitor.PulseAll(m_actionsQueue);
            }
        }

        /// <summary>
        /// Gets the next action to execute.
        /// </summary>
        /// <returns>The next action; waits until one is queued.</returns>
        public CallerAction DequeueNextAction()
        {
            CallerAction toReturn;

            lock (m_actionsQueue)
            {
                // Loops rather than waiting once, because the wait can end by timeout or by
                // another consumer taking the item first.
                while (m_actionsQueue.Count == 0)
                {
                    // Waits up to ten seconds, then checks again; this method returns only when an
                    // action is available.
                    Monitor.Wait(m_actionsQueue, 10000);
                }
                toReturn = m_actionsQueue.Dequeue();
            }

            return toReturn;
        }

        /// <summary>
        /// Reads the current recording into a byte[] serialized to a string.
        /// </summary>
        public void ReadRecordingFileToString()
        {
            try
            {
                // Reads the whole file into memory; a missing or unreadable path ends in the catch
                // below.
                byte[] buffer = System.IO.File.ReadAllBytes(this.SessionRecordPath);
                this.SessionRecording = Convert.ToBase64String(buffer);
            }
            catch
            {
                // Any failure leaves an empty recording rather than throwing to the caller.
                this.SessionRecording = string.Empty;
            }
        }

        public override string ToString()
        {
            // The start time uses day-month-year order in 24-hour format.
            return string.Format("Call Session. HostId: {0} RequestId: {1},  IsAborted: {2}, RequestStartTime: {3}",
                HostId, RequestId, this.IsAborted.ToString(), SessionStartTime.ToString("dd-MM-yyyy HH:mm:ss"));
        }
    }
}
