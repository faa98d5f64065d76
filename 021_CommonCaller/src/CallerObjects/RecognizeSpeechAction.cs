/*
 * Runs speech recognition with the given parameters under a timeout. Visiting starts the inherited
 * timer and runs the executor, and once it returns, raises ActionCompleted with "unknown status".
 * The recognize-speech-ended event raises ActionCompleted with the event's details, and the timer
 * raises ActionTimedout with "TimedOut". Each result carries this action's GUID.
 */
using System;
using System.Runtime.Serialization;
using System.Timers;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class RecognizeSpeechAction : CallerAction
    {
        #region Events

        public override event EventHandler<CallerActionResultEventArgs> ActionCompleted;
        public override event EventHandler<CallerActionResultEventArgs> ActionTimedout;

        #endregion

        #region Constructor

        public RecognizeSpeechAction(CallSession session, RecognitionParameters rcgParams, TimeSpan timeout)
        {
            AttachedCallSession = session;
            ActionTimeOut = timeout;
            Parameters = rcgParams;
        }

        #endregion

        #region Methods

        #region Properties

        /// <summary>
        /// Serialized with the action as a data member; set from the constructor argument.
        /// </summary>
        [DataMember]
        public RecognitionParameters Parameters { get; set; }
        #endregion // Properities

        #region TimerMethods
        protected override void ActionTimeoutTimer_Elapsed(object sender, ElapsedEventArgs e)
        {
            if (ActionTimedout != null)
            {
                RecognizeSpeechActionResult rslt = new RecognizeSpeechActionResult(AttachedCallSession, "TimedOut");
                rslt.ActionGuid = ActionGuid;
                ActionTimedout(this, new CallerActionResultEventArgs(rslt));
            }
        }

        #endregion

        #region SDK Events

        /// <summary>
        /// Listeners can get a result from this handler as well as from visit, and can match both
        /// to this action by ActionGuid.
        /// </summary>
        public override void iCallEventsDispatcher_RecognizeSpeechEnded(object sender, CallEventArgs e)
        {
            if (ActionCompleted != null)
            {
                RecognizeSpeechActionResult rslt = new RecognizeSpeechActionResult(AttachedCallSession, e.EventDetails);
                rslt.ActionGuid = ActionGuid;
                ActionCompleted(this, new CallerActionResultEventArgs(rslt));
            }
        }

        #endregion

        #region visitor

        public override void visit(ICallerActionsExecuter executor)
        {
            RegisterAndStartTimeoutTimer();
            executor.ExecuteAction(this);
           
            // Raised as soon as ExecuteAction returns, whatever the recognizer reports later.
            if (ActionCompleted != null)
            {
                RecognizeSpeechActionResult rslt = new RecognizeSpeechActionResult(AttachedCallSession, "unknown status");
                rslt.ActionGuid = ActionGuid;
                ActionCompleted(this, new CallerActionResultEventArgs(rslt));
            }
        }
        #endregion // visitor

        #endregion
    }
}
