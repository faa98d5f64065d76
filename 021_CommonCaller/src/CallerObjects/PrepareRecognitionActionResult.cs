/*
 * Outcome of grammar preparation as free text: "TimedOut", "unknown status", or "Failed, "
 * followed by an exception message.
 */
using System.Runtime.Serialization;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class PrepareRecognitionActionResult : CallerActionResult
    {
        [DataMember]
        public string PrepareRecognitionResult { get; set; }

        public PrepareRecognitionActionResult(CallSession session, string reason)
        {
            this.AttachedCallSession = session;
            // The reason string is stored unchanged in PrepareRecognitionResult.
            PrepareRecognitionResult = reason;
        }

        public override void Visit(ICallerActionResultVisitor visitor)
        {
            visitor.AcceptResult(this);
        }
    }
}
