/*
 * Visitor over caller action results; each concrete result type has its own AcceptResult overload,
 * so an implementation handles every result kind in a separate method.
 */
namespace CommonCaller
{
    using CommonCaller.CallerObjects;

    public interface ICallerActionResultVisitor
    {

        void AcceptResult(DialActionResult result);

        void AcceptResult(PlayAudioActionResult result);

        void AcceptResult(GetDTMFActionResult getDTMFActionResult);

        void AcceptResult(SendDTMFActionResult sendDTMFActionResult);

        void AcceptResult(RecordVoiceActionResult recordVoiceActionResult);

        void AcceptResult(DisconnectActionResult disconnectActionResult);

        void AcceptResult(PrepareRecognitionActionResult prepareRecognitionActionResult);

        void AcceptResult(RecognizeSpeechActionResult recognizeSpeechActionResult);

    }
}
