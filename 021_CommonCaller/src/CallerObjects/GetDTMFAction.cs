/*
 * Collects keypad digits from the caller until a digit count or a terminating digit is reached, or
 * until the timeout elapses. visit starts the timer and hands the action to the executor. Each
 * DTMF response from the dispatcher goes through HandleDigitPress, which filters it against
 * ValidDigits, may stop playing audio, appends the digit and checks the termination rule. On
 * timeout, the digits gathered so far are reported with the reason TimedOut.
 */
using System;
using System.Runtime.Serialization;
using System.Timers;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class GetDTMFAction : CallerAction
    {
        public enum ETerminationType
        {
            NumberOfDigits = 0,
            TerminatingDigits = 1,
        }

        public override event EventHandler<CallerActionResultEventArgs> ActionCompleted;

        public override event EventHandler<CallerActionResultEventArgs> ActionTimedout;

        [DataMember]
        public ETerminationType TerminationType
        {
            get;
            set;
        }

        [DataMember]
        public string TerminatingDigits
        {
            get;
            set;
        }

        [DataMember]
        public int NumberOfDigitsToCollect
        {
            get;
            set;
        }

        [DataMember]
        public string ValidDigits
        {
            get;
            set;
        }

        [DataMember]
        public string CollectedDigits
        {
            get;
            set;
        }

        [DataMember]
        public bool StopAudioOnFirstValidDigit
        {
            get;
            set;
        }

        /// <summary>
        /// Defaults: accept any of the twelve keypad keys, finish after one digit, and stop audio
        /// on the first valid digit.
        /// </summary>
        public GetDTMFAction(CallSession session, TimeSpan timeout)
            : this(session, "0123456789*#", ETerminationType.NumberOfDigits, 1, string.Empty, true, timeout)
        {
        }

        public GetDTMFAction(CallSession session, string validDigits, ETerminationType terminationType, int numberOfDigitsToCollect, string terminatingDigits, bool stopAudioOnFirstValidDigit, TimeSpan timeout)
        {
            ActionTimeOut = timeout;
            AttachedCallSession = session;
            CollectedDigits = string.Empty;
            StopAudioOnFirstValidDigit = stopAudioOnFirstValidDigit;
            ValidDigits = validDigits;
            TerminationType = terminationType;

            // Only the field for the chosen mode is set, and the other keeps its default (0 or
            // null). HandleDigitPress reads each field only in its own mode.
            switch (TerminationType)
            {
                case ETerminationType.NumberOfDigits:
                    NumberOfDigitsToCollect = numberOfDigitsToCollect;
                    break;
                case ETerminationType.TerminatingDigits:
                    TerminatingDigits = terminatingDigits;
                    break;
            }
        }

        protected override void ActionTimeoutTimer_Elapsed(object sender, ElapsedEventArgs e)
        {
            var handler = ActionTimedout;
            if (handler != null)
            {
                var result = new GetDTMFActionResult(AttachedCallSession, GetDTMFActionResult.EGetDTMFActionResultReason.TimedOut, CollectedDigits);
                result.ActionGuid = ActionGuid;
                handler(this, new CallerActionResultEventArgs(result));
            }
        }

        public override void visit(ICallerActionsExecuter executor)
        {
            RegisterAndStartTimeoutTimer();
            executor.ExecuteAction(this);
        }

        public override void iCallEventsDispatcher_UserResponseRecieved(object sender, ResponseCallEventArgs e)
        {
            // Responses that are not DTMF are ignored.
            if (e.ResponseType == UserReponseType.DTMF)
            {
                HandleDigitPress(sender, e.ResponseValue);
            }
        }

        private void HandleDigitPress(object sender, string digit)
        {
            // Uses string containment, so with the default set "5" passes, while "A" is dropped
            // without being collected.
            if (!ValidDigits.Contains(digit))
            {
                return;
            }

            // Audio is stopped only when the event's sender is an executor; any other sender skips
            // this step.
            ICallerActionsExecuter executer = sender as ICallerActionsExecuter;
            if (executer != null && StopAudioOnFirstValidDigit)
            {
                executer.StopPlayedAudio();
            }

            // The digit is appended before the termination check, so a terminating digit ends up
            // in the result: with TerminatingDigits "#", presses 1, 2, # give "12#".
            CollectedDigits += digit;

            var handler = ActionCompleted;
            // Compares with equality: with NumberOfDigitsToCollect 4, presses 1, 2, 3, 4 complete
            // with "1234". A count of 0 can never match after an append, so only the timeout ends
            // the action.
            if (TerminationType == ETerminationType.NumberOfDigits && NumberOfDigitsToCollect == CollectedDigits.Length)
            {
                if (handler != null)
                {
                    // Stopped here so that the timer does not also report a timeout after
                    // completion.
                    ActionTimeoutTimer.Stop();
                    var result = new GetDTMFActionResult(AttachedCallSession, GetDTMFActionResult.EGetDTMFActionResultReason.MaxNumberOfDigitsCollectedReached, CollectedDigits);
                    result.ActionGuid = ActionGuid;
                    handler(this, new CallerActionResultEventArgs(result));
                }
            }
            else if (TerminationType == ETerminationType.TerminatingDigits && TerminatingDigits.Contains(digit) && handler != null)
            {
                ActionTimeoutTimer.Stop();
                var result = new GetDTMFActionResult(AttachedCallSession, GetDTMFActionResult.EGetDTMFActionResultReason.TerminatingDigitRecieved, CollectedDigits);
                result.ActionGuid = ActionGuid;
                handler(this, new CallerActionResultEventArgs(result));
            }
        }
    }
}
