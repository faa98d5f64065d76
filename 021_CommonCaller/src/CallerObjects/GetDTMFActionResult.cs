/*
 * Outcome of collecting keypad digits: why collection stopped and the digits gathered up to that
 * point.
 */
using System.Runtime.Serialization;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class GetDTMFActionResult : CallerActionResult
    {
        /// <summary>
        /// Stop reasons: a terminating digit arrived, the digit limit was reached, or time ran out.
        /// </summary>
        public enum EGetDTMFActionResultReason
        {
            TerminatingDigitRecieved,
            MaxNumberOfDigitsCollectedReached,
            TimedOut
        }

        [DataMember]
        public EGetDTMFActionResultReason GetDTMFActionResultReason { get; set; }

        [DataMember]
        public string CollectedDigits { get; set; }

        public GetDTMFActionResult(CallSession session, EGetDTMFActionResultReason reason, string collectedDigits)
        {
            this.AttachedCallSession = session;

            GetDTMFActionResultReason = reason;
            // Digits are stored as given, without the keypad filtering the send and record actions
            // apply.
            CollectedDigits = collectedDigits;
        }

        public override void Visit(ICallerActionResultVisitor visitor)
        {
            visitor.AcceptResult(this);
        }
    }
}
