/*
 * Runs one call session at a time on a call handler and passes that handler's callbacks on as
 * events. HandleCall takes a session while the host is free, replaces the handler made by the
 * subclass's CreateCallHandler, and starts a thread that pulls the session's queued actions one by
 * one. That thread and the action completion and timeout handlers share a ManualResetEvent, so
 * each action waits for the previous one to end. ForceTerminateCall and OnCallDisconnected mark
 * the host free again, which ends the thread's loop, and can raise FreeForWork.
 */
using System;
using System.Threading;
using System.Linq;
using CommonCaller;
using brilaVik.Logger;
using CommonCaller.CallerObjects;

namespace AbstractCaller
{
    /// <summary>
    /// Subclasses supply only the handler factory; the session lifecycle, action ordering and event
    /// relaying are all done here.
    /// </summary>
    public abstract class CallHost: ICallEventsDispatcher
    {
        protected Thread ThreadQueuedActionsMonitor = null;
        /// <summary>
        /// Starts signaled. The monitor thread waits on it and resets it before each action, and
        /// the action's completion or timeout handler sets it again, so the next queued action
        /// waits until the current one has ended.
        /// </summary>
        protected ManualResetEvent ReadyForNextAction = new ManualResetEvent(true);
        /// <summary>
        /// Replaced for every session: HandleCall terminates and disposes the previous handler
        /// before it creates a new one.
        /// </summary>
        protected ICallerHandler m_CallHandler;
        protected CallerAction m_ExecutingAction = null;
        /// <summary>
        /// True from construction until HandleCall takes a session, and set back to true by
        /// ForceTerminateCall and OnCallDisconnected.
        /// </summary>
        public bool IsFree { get; private set; }
        public int ID { get; private set; }
        /// <summary>
        /// Passed unchanged to each new handler's InitHandler.
        /// </summary>
        protected object m_Inst;
        public CallSession CallSessionAssigned { get; private set; }
        protected CallManager m_Owner;
        protected bool m_dualChannelRecordingEnabled;
        #region Events Declarations
        public event EventHandler<CallEventArgs> CallInitiated;
        public event EventHandler<CallEventArgs> CallConnected;
        public event EventHandler<CallEventArgs> CallDisConnected;
        public event EventHandler<CallEventArgs> CallDropped;
        public event EventHandler<CallEventArgs> CallAborted;
        public event EventHandler<CallEventArgs> FreeForWork;
        public event EventHandler<ResponseCallEventArgs> UserResponseRecieved;
        public event EventHandler<CallEventArgs> VoicePlaying;
        public event EventHandler<CallEventArgs> VoicePlayed;
        public event EventHandler<CallEventArgs> RecordVoiceEnded;
        public event EventHandler<CallEventArgs> RecognizeSpeechEnded;
        public event EventHandler<CallerActionResultEventArgs> CallActionResultRecieved;
        public event EventHandler<CallerActionResultEventArgs> CallActionTimedout;

        #endregion
        public bool IsInFreePool
        {
            get;
            set;
        }

        public CallHost(int id, bool dualChannelRecordingEnabled, object inst, 
            CallManager owner)
        {
            this.IsFree = true;
            m_dualChannelRecordingEnabled = dualChannelRecordingEnabled;
            m_Inst = inst;
            this.ID = id;
            m_Owner = owner;
        }

        /// <summary>
        /// Called once per session by HandleCall, with this host as the dispatcher that receives
        /// the handler's callbacks.
        /// </summary>
        protected abstract ICallerHandler CreateCallHandler(ICallEventsDispatcher dispatcher);

        public void HandleCall(CommonCaller.CallerObjects.CallSession cr)
        {
            // A busy host logs the request and ignores it, so the session is not assigned and no
            // thread starts.
            if (!IsFree)
            {
                TextLogger.Append(TextLogger.Level.ERROR, string.Format("[CallHost:HandleCall] - CallHost is not free, only free call hosts may handle a call RequestId {0}",
                    cr.RequestId));
                return;//This should not happen !
            }

            this.CallSessionAssigned = cr;

            // Only sessions flagged for it get their start time stamped here, in UTC.
            if (cr.SetRequestTimeManually)
            {
                cr.SessionStartTime = DateTime.UtcNow;
            }

            // Marked busy before the thread starts, because the monitor loop runs only while
            // IsFree is false.
            this.IsFree = false;

            // A monitor thread from the previous session may still be waiting on the old
            // session's queue; it is stopped before the new session replaces the handler, unless
            // it is the thread that freed the host and now starts this session: that one leaves
            // its loop once it returns.
            if (ThreadQueuedActionsMonitor != null && ThreadQueuedActionsMonitor.IsAlive && ThreadQueuedActionsMonitor != Thread.CurrentThread)
                ThreadQueuedActionsMonitor.Abort();

            if (m_CallHandler != null)
            {
                TextLogger.Append(TextLogger.Level.DEBUG, 
                    string.Format("[CallHost] - HandleCall, Host Id: {0} calling Terminate to call handler. Session: {1}",
                    ID,
                    cr.ToString()));
                m_CallHandler.Terminate();
                m_CallHandler.Dispose();
            }

            m_CallHandler = CreateCallHandler(this);

            m_CallHandler.InitHandler(m_Inst);
            // Dual-channel recording starts only when it is enabled for the host and the session
            // names a non-empty record path.
            if (m_dualChannelRecordingEnabled && !string.IsNullOrEmpty(cr.SessionRecordPath))
            {
                m_CallHandler.StartRecordingChannel(this.ID, cr.SessionRecordPath);
            }

            // Both ids are stamped before the monitor thread starts, and each assignment gets a
            // fresh SessionId.
            cr.HostId = this.ID;
            cr.SessionId = Guid.NewGuid();

            // Each session gets its own monitor thread, which captures the session assigned when
            // it starts.
            ThreadQueuedActionsMonitor = new Thread(new ThreadStart(() =>
            {
                MonitorQueuedActions();
            }));
            ThreadQueuedActionsMonitor.Start();
        }

        private void MonitorQueuedActions()
        {
            // The session this thread serves; a later session gets its own thread.
            CallSession session = CallSessionAssigned;
            // An Abort from HandleCall arrives as a ThreadAbortException, which is caught so the
            // thread just ends.
            try
            {
                // Signaled at start, so the first action of a new session does not wait on a reset
                // left by the previous session's last action.
                ReadyForNextAction.Set();
                // The loop runs only while its session is held; ForceTerminateCall and
                // OnCallDisconnected set IsFree to true, and HandleCall assigns a new session,
                // which ends it after the current action.
                while (!IsFree && session == CallSessionAssigned)
                {
                    // Polls DequeueNextAction over and over until it returns an action.
                    CallerAction actionToExecute = null;
                    while ((actionToExecute = session.DequeueNextAction()) == null) ;

                    // Blocks until the previous action's completion or timeout handler sets the
                    // event, then resets it so the next pass blocks in turn.
                    ReadyForNextAction.WaitOne();
                    ReadyForNextAction.Reset();

                    ExecuteAction(actionToExecute);
                }
            }
            catch (ThreadAbortException)
            {
            }
        }

        private void ExecuteAction(CallerAction action)
        {
            // An aborted session's action is skipped: it is not attached, registered or sent to
            // the handler.
            if (CallSessionAssigned.IsAborted)
                return;

            action.AttachedCallSession = CallSessionAssigned;
            m_ExecutingAction = action;
            // The events are wired before the handler runs the action, so a completion or timeout
            // raised during ExecuteAction still reaches the handlers below.
            m_ExecutingAction.RegisterEvents(this);
            m_ExecutingAction.ActionCompleted += new EventHandler<CallerActionResultEventArgs>(m_ExecutingAction_ActionCompleted);
            m_ExecutingAction.ActionTimedout += new EventHandler<CallerActionResultEventArgs>(m_ExecutingAction_ActionTimedout);
            // The owner is told first, and then the handler runs the action.
            m_Owner.OnActionExecuting(this, new CallerActionExecutingEventArgs(m_ExecutingAction));
            m_CallHandler.ExecuteAction(m_ExecutingAction);
        }

        /// <summary>
        /// Timeout path: treats the action as ended, detaches it, raises CallActionTimedout,
        /// disposes it and lets the monitor thread go on to the next action.
        /// </summary>
        void m_ExecutingAction_ActionTimedout(object sender, CallerActionResultEventArgs e)
        {
            CallerAction executingAction = sender as CallerAction;
            if (executingAction != null)
            {
                executingAction.UnRegisterEvents(this);
                // Removal works with new delegate instances because delegates with the same target
                // and method compare equal.
                executingAction.ActionCompleted -= new EventHandler<CallerActionResultEventArgs>(m_ExecutingAction_ActionCompleted);
                executingAction.ActionTimedout -= new EventHandler<CallerActionResultEventArgs>(m_ExecutingAction_ActionTimedout);
            }

            if (CallActionTimedout != null)
                CallActionTimedout(this, e);

            executingAction.Dispose();

            //The action has timed-out - so we assume that no notification will arrive and update the caller that he can proceed to work
            ReadyForNextAction.Set();
        }

        /// <summary>
        /// Completion path, in the same order as the timeout path, except that a failing Dispose is
        /// logged instead of thrown, so ReadyForNextAction is still set.
        /// </summary>
        void m_ExecutingAction_ActionCompleted(object sender, CallerActionResultEventArgs e)
        {
            CallerAction executingAction = sender as CallerAction;
            TextLogger.Append(TextLogger.Level.DEBUG, string.Format("Action Completed {0}", e.CallerActionResultAttached));

            if (executingAction != null)
            {
                executingAction.UnRegisterEvents(this);
                executingAction.ActionCompleted -= new EventHandler<CallerActionResultEventArgs>(m_ExecutingAction_ActionCompleted);
                executingAction.ActionTimedout -= new EventHandler<CallerActionResultEventArgs>(m_ExecutingAction_ActionTimedout);
            }

            if (CallActionResultRecieved != null)
                CallActionResultRecieved(this, e);

            TextLogger.Append(TextLogger.Level.DEBUG, string.Format("Action Completed Calling Dispose() {0}", e.CallerActionResultAttached));
            try
            {
                executingAction.Dispose();
            }
            catch (Exception ex)
            {
                TextLogger.Append(TextLogger.Level.ERROR, string.Format("Action Completed EXCEPTION while Calling Dispose() {0}. Exception: {1}",
                    e.CallerActionResultAttached, ex.Message));
            }
            TextLogger.Append(TextLogger.Level.DEBUG, string.Format("Action Completed After Dispose() {0}", e.CallerActionResultAttached));
            ReadyForNextAction.Set();
        }
      

        /// <summary>
        /// Ends the session from this side: marks the host free and the session aborted, so the
        /// monitor loop exits and queued actions are skipped, then asks the handler to terminate;
        /// the handler is disposed only by the next HandleCall.
        /// </summary>
        public void ForceTerminateCall()
        {
            TextLogger.Append(TextLogger.Level.DEBUG, string.Format("[CallHost] was requested to force terminate session: {0}", this.CallSessionAssigned));
            this.IsFree = true;
            if (this.CallSessionAssigned != null)
                this.CallSessionAssigned.IsAborted = true;

             //DO NOT ABORT/Terminate the thread if the same thread is still alive!
             //This is because the abortion of a thread does not happen immediatly, so we end-up starting a new HandlerThread while the old one is still
             //spending its abort time! This is the reason for NON-RELEASE of the SIP Session.

            if (this.CallSessionAssigned != null && m_CallHandler != null)
            {
                // A failing Terminate is logged, and FreeForWork is still raised.
                try
                {
                    m_CallHandler.Terminate();
                }
                catch (Exception e)
                {
                    TextLogger.Append(TextLogger.Level.ERROR, string.Format("CallHandler threw exception while trying to ForceTerminate call {0}", e.Message));
                }

                // FreeForWork is raised here only when both a session and a handler exist.
                if (FreeForWork != null)
                    FreeForWork(this, new CallEventArgs(this.CallSessionAssigned));
            }
        }

        /// <summary>
        /// Only DTMF responses are passed on, with the original sender, and other response types
        /// are dropped.
        /// </summary>
        public void OnDetectedUserResponse(object sender, UserReponseType type, string value)
        {
            switch (type)
            {
                case UserReponseType.DTMF:
                    if (UserResponseRecieved != null)
                        UserResponseRecieved(sender, new ResponseCallEventArgs(CallSessionAssigned, UserReponseType.DTMF, value));
                    break;
            }
        }

        
        public void OnCallInitiated()
        {
            
        }

        public void OnRecognizeSpeechEnded(string result)
        {
            TextLogger.Append(TextLogger.Level.DEBUG,string.Format("Recognize Speech Ended result: {0}, Session: {1}",result, CallSessionAssigned));
            if (RecognizeSpeechEnded != null)
                RecognizeSpeechEnded(this, new CallEventArgs(CallSessionAssigned, result));
        }
        public void OnVoicePlaying()
        {
            TextLogger.Append(TextLogger.Level.DEBUG,string.Format("Voice Playing, Session: {0}", CallSessionAssigned));
            if (VoicePlaying != null)
                VoicePlaying(this, new CallEventArgs(CallSessionAssigned));
        }

        public void OnCallConnected()
        {
            TextLogger.Append(TextLogger.Level.DEBUG,string.Format("Call Connected, Session: {0}", CallSessionAssigned));
            if (CallConnected != null)
                CallConnected(this, new CallEventArgs(CallSessionAssigned));
        }

        /// <summary>
        /// An initiation error ends the session through ForceTerminateCall, so listeners get
        /// FreeForWork instead of a disconnect.
        /// </summary>
        public void OnCallInitiatedError()
        {
            TextLogger.Append(TextLogger.Level.DEBUG, string.Format("Call Initiated Error, Session: {0}", CallSessionAssigned));
            ForceTerminateCall();
        }

        /// <summary>
        /// The integer flag is passed on as its string form, so 1 arrives as "1".
        /// </summary>
        public void OnVoicePlayed(int bWrapped)
        {
            TextLogger.Append(TextLogger.Level.DEBUG,string.Format("Voice Played, Session: {0}", CallSessionAssigned));
            if (VoicePlayed != null)
                VoicePlayed(this, new CallEventArgs(CallSessionAssigned,bWrapped.ToString()));
        }

        public void OnRecordVoiceEnded(object sender, string reason)
        {
            TextLogger.Append(TextLogger.Level.DEBUG,string.Format("Record Voice Ended, Session: {0}", CallSessionAssigned));
            if (RecordVoiceEnded != null)
                RecordVoiceEnded(this, new CallEventArgs(CallSessionAssigned, reason));
        }

        /// <summary>
        /// Reports a disconnect in a fixed order: CallDropped, then CallAborted, then
        /// CallDisConnected, then FreeForWork, with the first two raised only when their conditions
        /// hold.
        /// </summary>
        public void OnCallDisconnected(EDialActionResult result, string disconnectReason)
        {
            TextLogger.Append(TextLogger.Level.DEBUG,string.Format("Call Disconnected, Session: {0}, Result: {1}, Reason: {2}",
                this.CallSessionAssigned,result.ToString(),disconnectReason));
            // Freed first, so the monitor loop ends after its current action and a FreeForWork
            // listener can hand this host a new session.
            this.IsFree = true;

            // Any status other than Aborted or Finished counts as an unexpected drop: such a
            // session is marked Failed and CallDropped is raised.
            if (CallSessionAssigned.CallStatus != ECallStatus.Aborted
                && CallSessionAssigned.CallStatus != ECallStatus.Finished)
            {
                CallSessionAssigned.CallStatus = ECallStatus.Failed;
                if (CallDropped != null)
                    CallDropped(this, new CallEventArgs(CallSessionAssigned,disconnectReason));
            }

            if (this.CallSessionAssigned.IsAborted)
            {
                // The reason gets an "(Aborted)" suffix, so "busy" becomes "busy(Aborted)".
                if (CallAborted != null)
                    CallAborted(this, new CallEventArgs(this.CallSessionAssigned,disconnectReason+"(Aborted)"));
            }
                

            // Only this event carries the dial result.
            if (CallDisConnected != null)
                CallDisConnected(this, new CallEventArgs(CallSessionAssigned, disconnectReason) { DialActionResult = result });

            if (FreeForWork != null)
                FreeForWork(this, new CallEventArgs(CallSessionAssigned, disconnectReason));
            else
                TextLogger.Append(TextLogger.Level.DEBUG,string.Format("FreeForWork event delegate is NULL, Session: {0}", CallSessionAssigned));
        }
    }
}
