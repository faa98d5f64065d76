/*
 * Reports how a dial attempt ended and, as a side effect of construction, writes the new call
 * status onto the attached session.
 */
using System.Runtime.Serialization;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class DialActionResult : CallerActionResult
    {
        [DataMember]
        public EDialActionResult DialActionStatus { get; set; }
        [DataMember]
        public string Remark { get; set; }

        public DialActionResult(CallSession session, ECallStatus newStatus, EDialActionResult dialActionStatus)
        {
            this.AttachedCallSession = session;
            // The session must not be null here, since the status is set through it.
            AttachedCallSession.CallStatus = newStatus;
            DialActionStatus = dialActionStatus;
        }

        public override void Visit(ICallerActionResultVisitor visitor)
        {
            visitor.AcceptResult(this);
        }
    }
}
