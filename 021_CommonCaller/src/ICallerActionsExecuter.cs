/*
 * Runs caller actions on a call, with one ExecuteAction overload per concrete action type, a
 * general CallerAction entry point, and methods that stop ongoing playback or recording.
 */
namespace CommonCaller
{
    using CommonCaller.CallerObjects;

    public interface ICallerActionsExecuter
    {
        /// <summary>
        /// Overloads bind by compile-time type, so a reference typed as CallerAction reaches this
        /// general method.
        /// </summary>
        void ExecuteAction(CallerAction action);

        void ExecuteAction(DialAction action);
        
        void ExecuteAction(PlayAudioAction action);
        
        void ExecuteAction(GetDTMFAction getDTMFAction);
        
        void ExecuteAction(SendDTMFAction sendDTMFAction);
        
        void ExecuteAction(RecordVoiceAction recordVoiceAction);
        
        void StopPlayedAudio();
        
        void StopRecording();

        void ExecuteAction(DisconnectAction disconnectAction);

        void ExecuteAction(PrepareRecognitionAction prepareRecognitionAction);

        void ExecuteAction(RecognizeSpeechAction recognizeSpeechAction);

    }
}
