/*
 * Base for caller action outcomes, carrying the call session and the GUID of the action that
 * produced the result.
 */
using System;
using System.Runtime.Serialization;

namespace CommonCaller.CallerObjects
{
    /// <summary>
    /// Each KnownType entry lets a data contract serializer rebuild that subclass where only this
    /// base type is declared.
    /// </summary>
    [DataContract]
    [KnownType(typeof(PlayAudioActionResult))]
    [KnownType(typeof(GetDTMFActionResult))]
    [KnownType(typeof(DialActionResult))]
    [KnownType(typeof(RecognizeSpeechActionResult))]
    [KnownType(typeof(SendDTMFActionResult))]
    [KnownType(typeof(RecordVoiceActionResult))]
    [KnownType(typeof(DisconnectActionResult))]
    [KnownType(typeof(PrepareRecognitionActionResult))]
    public abstract class CallerActionResult
    {
        [DataMember]
        public CallSession AttachedCallSession { get; set; }
        [DataMember]
        public Guid ActionGuid { get; set; }

        public abstract void Visit(ICallerActionResultVisitor visitor);
    }
}
