/*
 * Outcome of an audio playback; only the session is set at construction, so ResultValue stays null
 * until it is assigned.
 */
using System.Runtime.Serialization;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class PlayAudioActionResult : CallerActionResult
    {
        [DataMember]
        public string ResultValue { get; set; }

        public PlayAudioActionResult(CallSession session)
        {
            this.AttachedCallSession = session;
        }

        public override void Visit(ICallerActionResultVisitor visitor)
        {
            visitor.AcceptResult(this);
        }
    }
}
