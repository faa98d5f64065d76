/*
 * Publishes call lifecycle events to subscribers: initiation, connection, abort, disconnection,
 * availability for work, user responses, and the end of playback, recording and recognition.
 */
namespace CommonCaller
{
    using System;

    public interface ICallEventsDispatcher
    {
        event EventHandler<CallEventArgs> CallInitiated;
        event EventHandler<CallEventArgs> CallConnected;
        event EventHandler<CallEventArgs> CallAborted;
        event EventHandler<CallEventArgs> CallDisConnected;
        event EventHandler<CallEventArgs> FreeForWork;
        event EventHandler<ResponseCallEventArgs> UserResponseRecieved;
        event EventHandler<CallEventArgs> VoicePlaying;
        event EventHandler<CallEventArgs> VoicePlayed;
        event EventHandler<CallEventArgs> RecordVoiceEnded;
        event EventHandler<CallEventArgs> RecognizeSpeechEnded;

    }
}
