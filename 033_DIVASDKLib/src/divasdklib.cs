/*
 * Declares managed views of COM interfaces so the program can call a native telephony system
 * object and receive its call and conference events. IDivaSystem is a dual interface used for
 * outgoing calls, such as getting devices, creating instances, setting a trace file and loading or
 * freeing audio providers. _IDivaCallEvents and _IDivaConferenceEvents are dispatch-only event
 * interfaces that the native side invokes. Each public delegate copies the signature of one event
 * method, so managed handlers can be attached per event. Members marked InternalCall have no
 * managed body, and the runtime routes every call through COM interop.
 */
namespace DIVASDKLib
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The GUID is the interface identifier used when the runtime queries the native object, so it
    /// must match the native definition exactly. Because the interface is dual, the runtime calls
    /// through vtable slots in declaration order. Reordering or inserting members would send calls
    /// to the wrong native methods.
    /// </summary>
    [System.Runtime.InteropServices.Guid("eab2c4e9-dcf6-44dd-a0b6-4e853a4426fb")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.ComImport()]
    public interface IDivaSystem
    {        
        /// <summary>
        /// The result is marshalled as a raw IUnknown pointer and typed as object. Callers must
        /// cast it to a concrete COM interface, which triggers a QueryInterface; a failed cast
        /// throws InvalidCastException rather than returning null.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x00000002)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        object GetDevice([System.Runtime.InteropServices.InAttribute()] int Device);

        /// <summary>
        /// All four settings cross as 32-bit ints, so bBlocking follows the COM BOOL convention in
        /// which zero is false and any other value is true. As with GetDevice, the returned
        /// IUnknown must be cast before use.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x00000003)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        object CreateInstance([System.Runtime.InteropServices.InAttribute()] int bBlocking, [System.Runtime.InteropServices.InAttribute()] int MaxConnections, [System.Runtime.InteropServices.InAttribute()] int BuffersPerConnect, [System.Runtime.InteropServices.InAttribute()] int MaxDataSize);

        /// <summary>
        /// The filename is marshalled as a BSTR. MaxFileSize is a C# optional parameter, so its
        /// default of 0 is compiled into each calling site; callers that omit it always send 0.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x00000006)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetTraceFilename([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Filename, [System.Runtime.InteropServices.InAttribute()] int MaxFileSize = 0);

        /// <summary>
        /// No PreserveSig is applied, so a failing HRESULT from the native method surfaces as an
        /// exception. The returned DivaResultCodes value is the method's separate output value, not
        /// the HRESULT.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x00000007)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        DivaResultCodes LoadAudioProvider([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Filename);        
        
        /// <summary>
        /// Takes a filename in the same BSTR form as LoadAudioProvider, and failures are reported
        /// the same way: a failing HRESULT becomes an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x00000008)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        DivaResultCodes FreeAudioProvider([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Filename);
    }
    
    /// <summary>
    /// ComVisible(false) keeps these delegates out of the COM type view; they exist only for
    /// managed subscribers. Each delegate's parameter list must match its event method, or handlers
    /// cannot be bound to that event.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnIncomingCallEventHandler();
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnDisconnectedEventHandler();
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnConnectedEventHandler();
    
    /// <summary>
    /// bWrapped is an int flag, not a bool, matching the int parameter of OnVoiceStreamed on the
    /// call events interface.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnVoiceStreamedEventHandler(int bWrapped);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnRecordEndedEventHandler(DivaRecordEndReason Reason);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnDataAvailableEventHandler(int nBytes);
    
    /// <summary>
    /// The tone arrives as a single byte, matching OnToneReceived.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnToneReceivedEventHandler(byte cTone);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnSuppServeCompletedEventHandler(int bSuccess);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnFaxProcessedEventHandler();
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnFaxPageProcessedEventHandler(int PagesDone);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnCallProgressEventHandler(int State);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnSingleToneDetectedEventHandler(int Frequency);
    
    /// <summary>
    /// The parameter order is low frequency first, then high, the same as in OnDualToneDetected.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnDualToneDetectedEventHandler(int FrequencyLow, int FrequencyHigh);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaCallEvents_OnAMDFinishedEventHandler(DivaAMDResult Result);
    
    /// <summary>
    /// Unlike the call-event version, conference OnVoiceStreamed reports a DivaSendVoiceEndReason
    /// rather than an int flag. Handlers for the two events are therefore not interchangeable.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaConferenceEvents_OnVoiceStreamedEventHandler(DivaSendVoiceEndReason Reason);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaConferenceEvents_OnRecordEndedEventHandler(DivaRecordEndReason Reason);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IDivaConferenceEvents_OnMembersChangedEventHandler();
    
    /// <summary>
    /// InterfaceIsIDispatch means the native side calls these methods only through
    /// IDispatch::Invoke, by DispId. For this interface the DispIds, not declaration order, decide
    /// which method receives each event.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.Guid("fe71b5e4-e4ea-41b0-9070-ea5963ff2599")]
    [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.ComImport()]
    public interface _IDivaCallEvents
    {        
        /// <summary>
        /// DispIds run from 1 to 14 across the call events. A managed sink must keep each DispId
        /// paired with its method so that events are delivered to the right handler.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x00000001)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnIncomingCall();

        [System.Runtime.InteropServices.DispId(0x00000002)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnDisconnected();

        [System.Runtime.InteropServices.DispId(0x00000003)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnConnected();

        [System.Runtime.InteropServices.DispId(0x00000004)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnVoiceStreamed(int bWrapped);

        [System.Runtime.InteropServices.DispId(0x00000005)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnRecordEnded(DivaRecordEndReason Reason);

        [System.Runtime.InteropServices.DispId(0x00000006)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnDataAvailable(int nBytes);

        [System.Runtime.InteropServices.DispId(0x00000007)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnToneReceived(byte cTone);

        [System.Runtime.InteropServices.DispId(0x00000008)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnSuppServeCompleted(int bSuccess);

        [System.Runtime.InteropServices.DispId(0x00000009)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnFaxProcessed();

        /// <summary>
        /// PagesDone is a running page count supplied by the native side.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x0000000A)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnFaxPageProcessed(int PagesDone);

        /// <summary>
        /// State is passed as a plain int, with no enum applied, so callers must interpret the
        /// number themselves.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x0000000B)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnCallProgress(int State);

        [System.Runtime.InteropServices.DispId(0x0000000C)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnSingleToneDetected(int Frequency);

        /// <summary>
        /// Both tone frequencies arrive in one event, low before high.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x0000000D)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnDualToneDetected(int FrequencyLow, int FrequencyHigh);

        /// <summary>
        /// The outcome is typed with the DivaAMDResult enum rather than a raw int.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x0000000E)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnAMDFinished(DivaAMDResult Result);
    }
    
    /// <summary>
    /// This GUID differs from the call-events GUID in only its second group. When editing either
    /// attribute, check each one against the native definition.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.Guid("fe71b5e4-e2ea-41b0-9070-ea5963ff2599")]
    [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.ComImport()]
    public interface _IDivaConferenceEvents
    {        
        /// <summary>
        /// DispIds start again at 1 here, because dispatch identifiers are scoped to each
        /// interface. Conference OnVoiceStreamed is DispId 1, while the call-event version is
        /// DispId 4.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x00000001)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnVoiceStreamed(DivaSendVoiceEndReason Reason);

        [System.Runtime.InteropServices.DispId(0x00000002)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnRecordEnded(DivaRecordEndReason Reason);

        /// <summary>
        /// Takes no arguments, so a handler must query the conference itself to find which members
        /// changed.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0x00000003)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnMembersChanged();
    }
}
