namespace DIVASDKLib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    // The coclass interfaces, the event interfaces and the enums that the members above name, and
    // the call properties that 010 reads and sets. There is no COM here: the system coclass creates
    // the device stand-in (stubs/Diva), which is built into this assembly.

    [ComImport, Guid("eab2c4e9-dcf6-44dd-a0b6-4e853a4426fb"), CoClass(typeof(DivaSystemStandIn))]
    public interface DivaSystem : IDivaSystem { }

    public interface DivaInstance : IDivaInstance { }

    public interface DivaCall : IDivaCall, _IDivaCallEvents_Event { }

    public interface DivaConference : IDivaConference, _IDivaConferenceEvents_Event { }

    public interface DivaDevice : IDivaDevice { }

    public partial interface IDivaCall
    {
        DivaCallStates CallState { get; }
        DivaDiscReason DisconnectReason { get; }
        DivaCallAsyncTypes AsyncMode { get; set; }
        DivaUpdateFlags SignalEvents { get; set; }
    }

    public enum DivaAudioFmt { DivaAudioDefault, divaAudioFmtPCM8kHz16bMono, divaAudioFmtWAVUlaw8 }

    public enum DivaCallAsyncTypes { divaCallAsyncNone, divaCallAsyncLocal }

    public enum DivaUpdateFlags { divaOnCallNone }

    public enum DivaAMDResult { }

    public enum DivaCPT { }

    public enum DivaAudioProviderMode { }

    [ComEventInterface(typeof(_IDivaCallEvents), typeof(_IDivaCallEvents_EventProvider))]
    public interface _IDivaCallEvents_Event
    {
        event _IDivaCallEvents_OnIncomingCallEventHandler OnIncomingCall;
        event _IDivaCallEvents_OnDisconnectedEventHandler OnDisconnected;
        event _IDivaCallEvents_OnConnectedEventHandler OnConnected;
        event _IDivaCallEvents_OnVoiceStreamedEventHandler OnVoiceStreamed;
        event _IDivaCallEvents_OnRecordEndedEventHandler OnRecordEnded;
        event _IDivaCallEvents_OnDataAvailableEventHandler OnDataAvailable;
        event _IDivaCallEvents_OnToneReceivedEventHandler OnToneReceived;
        event _IDivaCallEvents_OnSuppServeCompletedEventHandler OnSuppServeCompleted;
        event _IDivaCallEvents_OnFaxProcessedEventHandler OnFaxProcessed;
        event _IDivaCallEvents_OnFaxPageProcessedEventHandler OnFaxPageProcessed;
        event _IDivaCallEvents_OnCallProgressEventHandler OnCallProgress;
        event _IDivaCallEvents_OnSingleToneDetectedEventHandler OnSingleToneDetected;
        event _IDivaCallEvents_OnDualToneDetectedEventHandler OnDualToneDetected;
        event _IDivaCallEvents_OnAMDFinishedEventHandler OnAMDFinished;
    }

    [ComEventInterface(typeof(_IDivaConferenceEvents), typeof(_IDivaConferenceEvents_EventProvider))]
    public interface _IDivaConferenceEvents_Event
    {
        event _IDivaConferenceEvents_OnVoiceStreamedEventHandler OnVoiceStreamed;
        event _IDivaConferenceEvents_OnRecordEndedEventHandler OnRecordEnded;
        event _IDivaConferenceEvents_OnMembersChangedEventHandler OnMembersChanged;
    }

    internal sealed partial class _IDivaCallEvents_EventProvider
    {
        event _IDivaCallEvents_OnIncomingCallEventHandler _IDivaCallEvents_Event.OnIncomingCall { add { add_OnIncomingCall(value); } remove { remove_OnIncomingCall(value); } }
        event _IDivaCallEvents_OnDisconnectedEventHandler _IDivaCallEvents_Event.OnDisconnected { add { add_OnDisconnected(value); } remove { remove_OnDisconnected(value); } }
        event _IDivaCallEvents_OnConnectedEventHandler _IDivaCallEvents_Event.OnConnected { add { add_OnConnected(value); } remove { remove_OnConnected(value); } }
        event _IDivaCallEvents_OnVoiceStreamedEventHandler _IDivaCallEvents_Event.OnVoiceStreamed { add { add_OnVoiceStreamed(value); } remove { remove_OnVoiceStreamed(value); } }
        event _IDivaCallEvents_OnRecordEndedEventHandler _IDivaCallEvents_Event.OnRecordEnded { add { add_OnRecordEnded(value); } remove { remove_OnRecordEnded(value); } }
        event _IDivaCallEvents_OnDataAvailableEventHandler _IDivaCallEvents_Event.OnDataAvailable { add { add_OnDataAvailable(value); } remove { remove_OnDataAvailable(value); } }
        event _IDivaCallEvents_OnToneReceivedEventHandler _IDivaCallEvents_Event.OnToneReceived { add { add_OnToneReceived(value); } remove { remove_OnToneReceived(value); } }
        event _IDivaCallEvents_OnSuppServeCompletedEventHandler _IDivaCallEvents_Event.OnSuppServeCompleted { add { add_OnSuppServeCompleted(value); } remove { remove_OnSuppServeCompleted(value); } }
        event _IDivaCallEvents_OnFaxProcessedEventHandler _IDivaCallEvents_Event.OnFaxProcessed { add { add_OnFaxProcessed(value); } remove { remove_OnFaxProcessed(value); } }
        event _IDivaCallEvents_OnFaxPageProcessedEventHandler _IDivaCallEvents_Event.OnFaxPageProcessed { add { add_OnFaxPageProcessed(value); } remove { remove_OnFaxPageProcessed(value); } }
        event _IDivaCallEvents_OnCallProgressEventHandler _IDivaCallEvents_Event.OnCallProgress { add { add_OnCallProgress(value); } remove { remove_OnCallProgress(value); } }
        event _IDivaCallEvents_OnSingleToneDetectedEventHandler _IDivaCallEvents_Event.OnSingleToneDetected { add { add_OnSingleToneDetected(value); } remove { remove_OnSingleToneDetected(value); } }
        event _IDivaCallEvents_OnDualToneDetectedEventHandler _IDivaCallEvents_Event.OnDualToneDetected { add { add_OnDualToneDetected(value); } remove { remove_OnDualToneDetected(value); } }
        event _IDivaCallEvents_OnAMDFinishedEventHandler _IDivaCallEvents_Event.OnAMDFinished { add { add_OnAMDFinished(value); } remove { remove_OnAMDFinished(value); } }
    }

    internal sealed partial class _IDivaConferenceEvents_EventProvider
    {
        event _IDivaConferenceEvents_OnVoiceStreamedEventHandler _IDivaConferenceEvents_Event.OnVoiceStreamed { add { add_OnVoiceStreamed(value); } remove { remove_OnVoiceStreamed(value); } }
        event _IDivaConferenceEvents_OnRecordEndedEventHandler _IDivaConferenceEvents_Event.OnRecordEnded { add { add_OnRecordEnded(value); } remove { remove_OnRecordEnded(value); } }
        event _IDivaConferenceEvents_OnMembersChangedEventHandler _IDivaConferenceEvents_Event.OnMembersChanged { add { add_OnMembersChanged(value); } remove { remove_OnMembersChanged(value); } }
    }

    public partial class DivaCallClass
    {
        public virtual extern DivaCallStates CallState { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        public virtual extern DivaDiscReason DisconnectReason { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        public virtual extern DivaCallAsyncTypes AsyncMode { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        public virtual extern DivaUpdateFlags SignalEvents { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        public virtual extern event _IDivaCallEvents_OnIncomingCallEventHandler OnIncomingCall;
        public virtual extern event _IDivaCallEvents_OnDisconnectedEventHandler OnDisconnected;
        public virtual extern event _IDivaCallEvents_OnConnectedEventHandler OnConnected;
        public virtual extern event _IDivaCallEvents_OnVoiceStreamedEventHandler OnVoiceStreamed;
        public virtual extern event _IDivaCallEvents_OnRecordEndedEventHandler OnRecordEnded;
        public virtual extern event _IDivaCallEvents_OnDataAvailableEventHandler OnDataAvailable;
        public virtual extern event _IDivaCallEvents_OnToneReceivedEventHandler OnToneReceived;
        public virtual extern event _IDivaCallEvents_OnSuppServeCompletedEventHandler OnSuppServeCompleted;
        public virtual extern event _IDivaCallEvents_OnFaxProcessedEventHandler OnFaxProcessed;
        public virtual extern event _IDivaCallEvents_OnFaxPageProcessedEventHandler OnFaxPageProcessed;
        public virtual extern event _IDivaCallEvents_OnCallProgressEventHandler OnCallProgress;
        public virtual extern event _IDivaCallEvents_OnSingleToneDetectedEventHandler OnSingleToneDetected;
        public virtual extern event _IDivaCallEvents_OnDualToneDetectedEventHandler OnDualToneDetected;
        public virtual extern event _IDivaCallEvents_OnAMDFinishedEventHandler OnAMDFinished;
    }

    public partial class DivaConferenceClass
    {
        public virtual extern event _IDivaConferenceEvents_OnVoiceStreamedEventHandler OnVoiceStreamed;
        public virtual extern event _IDivaConferenceEvents_OnRecordEndedEventHandler OnRecordEnded;
        public virtual extern event _IDivaConferenceEvents_OnMembersChangedEventHandler OnMembersChanged;
    }
}
