/*
 * Outcome of speech recognition as text: the recognizer's event details, "TimedOut" or "unknown
 * status".
 */
using System.Runtime.Serialization;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class RecognizeSpeechActionResult : CallerActionResult
    {
        [DataMember]
        public string RecognitionResult { get; set; }

        public RecognizeSpeechActionResult(CallSession session, string result)
        {
            this.AttachedCallSession = session;
            // No parsing is done; the text is kept exactly as given.
            RecognitionResult = result;
        }

        public override void Visit(ICallerActionResultVisitor visitor)
        {
            visitor.AcceptResult(this);
        }
    }
}
