/*
 * Outcome of a disconnect, holding a free-text reason such as "TimedOut" or the details text from
 * the disconnect event.
 */
using System.Runtime.Serialization;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class DisconnectActionResult : CallerActionResult
    {
        [DataMember]
        public string DisconnectReason
        {
            get;
            set;
        }

        public DisconnectActionResult(CallSession session, string reason)
        {
            this.AttachedCallSession = session;
            // The reason is stored as given, with no checks.
            DisconnectReason = reason;
        }

        public override void Visit(ICallerActionResultVisitor visitor)
        {
            visitor.AcceptResult(this);
        }
    }
}
