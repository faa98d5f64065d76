/*
 * Outcome of a voice recording, holding the recorded file as a Base64 string.
 */
using System.Runtime.Serialization;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class RecordVoiceActionResult : CallerActionResult
    {
        [DataMember]
        public string FileBytesBase64
        {
            get;
            set;
        }

        public RecordVoiceActionResult(CallSession session, string fileBytesBase64)
        {
            this.AttachedCallSession = session;
            // Empty when the action timed out or the file could not be read.
            FileBytesBase64 = fileBytesBase64;
        }

        public override void Visit(ICallerActionResultVisitor visitor)
        {
            visitor.AcceptResult(this);
        }
    }
}
