/*
 * Places an outbound call and reports its outcome. visit starts the timeout timer and passes the
 * action to the executor. The dispatcher's CallConnected or CallDisConnected event then stops the
 * timer and raises ActionCompleted with a DialActionResult; if the timer elapses first,
 * ActionTimedout is raised with a TimedOut result. Both call handlers also write the resulting
 * status onto the event's CallSession.
 */
using System;
using System.Runtime.Serialization;
using System.Timers;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class DialAction : CallerAction
    {
        public override event EventHandler<CallerActionResultEventArgs> ActionCompleted;

        public override event EventHandler<CallerActionResultEventArgs> ActionTimedout;

        [DataMember]
        public string PhoneNumber
        {
            get;
            set;
        }

        [DataMember]
        public RequestIdObject RequestId
        {
            get;
            set;
        }

        [DataMember]
        public bool IsSystemCall
        {
            get;
            set;
        }

        [DataMember]
        public TimeSpan MaxSessionDuration
        {
            get;
            set;
        }

        [DataMember]
        public bool IsRecordSession
        {
            get;
            set;
        }

        public DialAction(string phoneNumber, bool isRecordSession, RequestIdObject requestId, TimeSpan timeout, TimeSpan maxSessionDuration)
        {
            PhoneNumber = phoneNumber;
            RequestId = requestId;
            ActionTimeOut = timeout;
            MaxSessionDuration = maxSessionDuration;
            // New dials always start as non-system calls; IsSystemCall can be set afterwards
            // through its public setter.
            IsSystemCall = false;
            IsRecordSession = isRecordSession;
        }

        protected override void ActionTimeoutTimer_Elapsed(object sender, ElapsedEventArgs e)
        {
            // The handler is copied to a local so that an unsubscribe between the null check and
            // the call cannot leave it null.
            var handler = ActionTimedout;
            if (handler != null)
            {
                // The timeout result uses AttachedCallSession because no call event supplies a
                // session here.
                var result = new DialActionResult(AttachedCallSession, ECallStatus.ErrorConnecting, EDialActionResult.TimedOut);
                result.ActionGuid = ActionGuid;
                handler(this, new CallerActionResultEventArgs(result));
            }
        }

        public override void visit(ICallerActionsExecuter executer)
        {
            // The timer starts before execution so that the timeout covers the whole dial.
            RegisterAndStartTimeoutTimer();
            executer.ExecuteAction(this);
        }

        public override void iCallEventsDispatcher_CallConnected(object sender, CallEventArgs e)
        {
            // Relies on visit having already created the timer; a call event arriving before visit
            // would find it null.
            ActionTimeoutTimer.Stop();
            e.CallSessionAttached.CallStatus = ECallStatus.Connected;

            var handler = ActionCompleted;
            if (handler != null)
            {
                var result = new DialActionResult(e.CallSessionAttached, ECallStatus.Connected, EDialActionResult.Connected);
                result.ActionGuid = ActionGuid;
                handler(this, new CallerActionResultEventArgs(result));
            }
        }

        public override void iCallEventsDispatcher_CallDisConnected(object sender, CallEventArgs e)
        {
            ActionTimeoutTimer.Stop();
            // A disconnect during a dial is recorded as ErrorConnecting and still reported through
            // ActionCompleted, not ActionTimedout; the specific reason comes from
            // e.DialActionResult.
            e.CallSessionAttached.CallStatus = ECallStatus.ErrorConnecting;

            // Only sessions that have a recording path get ReadRecordingFileToString called before
            // the result is raised.
            if (!string.IsNullOrEmpty(e.CallSessionAttached.SessionRecordPath))
            {
                e.CallSessionAttached.ReadRecordingFileToString();
            }

            var handler = ActionCompleted;
            if (handler != null)
            {
                var result = new DialActionResult(e.CallSessionAttached, ECallStatus.ErrorConnecting, e.DialActionResult);
                result.ActionGuid = ActionGuid;
                // The dispatcher's EventDetails is passed through as the result's Remark.
                result.Remark = e.EventDetails;
                handler(this, new CallerActionResultEventArgs(result));
            }
        }
    }
}
