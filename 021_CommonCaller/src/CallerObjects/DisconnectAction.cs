/*
 * Ends a call under a timeout. Visiting starts the inherited timeout timer and asks the executor
 * to run the disconnect. Then whichever comes first, the timer or the call-disconnected event,
 * raises a DisconnectActionResult tagged with this action's GUID, provided someone is subscribed.
 * The timeout path reports the reason "TimedOut", and the event path reports the event's details.
 */
using System;
using System.Runtime.Serialization;
using System.Timers;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class DisconnectAction : CallerAction
    {
        #region Events

        public override event EventHandler<CallerActionResultEventArgs> ActionCompleted;
        public override event EventHandler<CallerActionResultEventArgs> ActionTimedout;

        #endregion

        #region Constructor

        public DisconnectAction(CallSession session, TimeSpan timeout)
        {
            AttachedCallSession = session;
            ActionTimeOut = timeout;
        }

        #endregion

        #region Methods

        #region TimerMethods

        protected override void ActionTimeoutTimer_Elapsed(object sender, ElapsedEventArgs e)
        {
            if (ActionTimedout != null)
            {
                DisconnectActionResult result = new DisconnectActionResult(AttachedCallSession, "TimedOut");
                result.ActionGuid = ActionGuid;
                ActionTimedout(this, new CallerActionResultEventArgs(result));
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

        #region SDK Events

        public override void iCallEventsDispatcher_CallDisConnected(object sender, CallEventArgs e)
        {
            // Stopped before the subscriber check, so the timeout timer is halted once the
            // disconnect arrives even when nobody listens.
            ActionTimeoutTimer.Stop();

            if (ActionCompleted != null)
            {
                //Read call record file
                if (!string.IsNullOrEmpty(AttachedCallSession.SessionRecordPath))
                {
                    // Loads the recording into the session before the result is built, so
                    // listeners find it on the attached session.
                    AttachedCallSession.ReadRecordingFileToString();
                }

                DisconnectActionResult result = new DisconnectActionResult(AttachedCallSession, e.EventDetails);
                result.ActionGuid = ActionGuid;
                ActionCompleted(this, new CallerActionResultEventArgs(result));
            }
        }

        #endregion

        #endregion
    }
}
