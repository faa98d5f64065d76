/*
 * Outcome of sending keypad digits, holding the digits the action was asked to send, after
 * filtering.
 */
using System.Runtime.Serialization;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class SendDTMFActionResult : CallerActionResult
    {
        [DataMember]
        public string DigitsToSend
        {
            get;
            set;
        }

        public SendDTMFActionResult(CallSession session, string digitsToSend)
        {
            this.AttachedCallSession = session;
            // The same value is used for both completion and timeout results.
            DigitsToSend = digitsToSend;
        }

        public override void Visit(ICallerActionResultVisitor visitor)
        {
            visitor.AcceptResult(this);
        }
    }
}
