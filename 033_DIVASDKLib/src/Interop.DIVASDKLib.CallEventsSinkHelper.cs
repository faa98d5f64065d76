/*
 * Receives the events of the _IDivaCallEvents interface and passes each one on to a .NET delegate.
 * _IDivaCallEvents_SinkHelper implements that interface with one public delegate field and one
 * method for each event, and each method invokes its matching field. Owning code assigns or
 * combines delegates into these fields. The methods read the fields on every call, so a handler
 * added or removed later takes effect at the next event. When a field is null the event is dropped
 * without error. The class is hidden from type library browsers and has no generated class
 * interface, so COM callers reach it only through the interfaces it implements.
 */
namespace DIVASDKLib {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    ///Wrapper class for _IDivaCallEvents
    ///</summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IDivaCallEvents_SinkHelper : _IDivaCallEvents {
        
        /// <summary>
        /// Each handler field is public, so owning code can assign it directly or merge several
        /// handlers with Delegate.Combine; a combined delegate runs its targets in the order they
        /// were added.
        /// </summary>
        public _IDivaCallEvents_OnIncomingCallEventHandler m_OnIncomingCallDelegate;
        
        public _IDivaCallEvents_OnDisconnectedEventHandler m_OnDisconnectedDelegate;
        
        public _IDivaCallEvents_OnConnectedEventHandler m_OnConnectedDelegate;
        
        public _IDivaCallEvents_OnVoiceStreamedEventHandler m_OnVoiceStreamedDelegate;
        
        public _IDivaCallEvents_OnRecordEndedEventHandler m_OnRecordEndedDelegate;
        
        public _IDivaCallEvents_OnDataAvailableEventHandler m_OnDataAvailableDelegate;
        
        public _IDivaCallEvents_OnToneReceivedEventHandler m_OnToneReceivedDelegate;
        
        public _IDivaCallEvents_OnSuppServeCompletedEventHandler m_OnSuppServeCompletedDelegate;
        
        public _IDivaCallEvents_OnFaxProcessedEventHandler m_OnFaxProcessedDelegate;
        
        public _IDivaCallEvents_OnFaxPageProcessedEventHandler m_OnFaxPageProcessedDelegate;
        
        public _IDivaCallEvents_OnCallProgressEventHandler m_OnCallProgressDelegate;
        
        public _IDivaCallEvents_OnSingleToneDetectedEventHandler m_OnSingleToneDetectedDelegate;
        
        public _IDivaCallEvents_OnDualToneDetectedEventHandler m_OnDualToneDetectedDelegate;
        
        public _IDivaCallEvents_OnAMDFinishedEventHandler m_OnAMDFinishedDelegate;
        
        /// <summary>
        /// Starts at 0 from the constructor; as a public field it can be set and read by the code
        /// that owns this sink.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnIncomingCall
        ///</summary>
        public void OnIncomingCall() {
            // With no handler attached the method returns at once and the event is lost; otherwise
            // an exception thrown by a handler propagates out of this method to its caller and
            // stops any later handlers in a combined delegate.
            if ((this.m_OnIncomingCallDelegate != null)) {
                this.m_OnIncomingCallDelegate();
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnDisconnected
        ///</summary>
        public void OnDisconnected() {
            if ((this.m_OnDisconnectedDelegate != null)) {
                this.m_OnDisconnectedDelegate();
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnConnected
        ///</summary>
        public void OnConnected() {
            if ((this.m_OnConnectedDelegate != null)) {
                this.m_OnConnectedDelegate();
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnVoiceStreamed
        ///</summary>
        public void OnVoiceStreamed(int a) {
            // The int argument is handed on unchanged; this class gives it no meaning and does no
            // range checking, so handlers must validate it themselves.
            if ((this.m_OnVoiceStreamedDelegate != null)) {
                this.m_OnVoiceStreamedDelegate(a);
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnRecordEnded
        ///</summary>
        public void OnRecordEnded(DIVASDKLib.DivaRecordEndReason a) {
            if ((this.m_OnRecordEndedDelegate != null)) {
                this.m_OnRecordEndedDelegate(a);
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnDataAvailable
        ///</summary>
        public void OnDataAvailable(int a) {
            if ((this.m_OnDataAvailableDelegate != null)) {
                this.m_OnDataAvailableDelegate(a);
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnToneReceived
        ///</summary>
        public void OnToneReceived(byte a) {
            // The single byte is forwarded exactly as received, with no conversion to a character
            // or tone code here.
            if ((this.m_OnToneReceivedDelegate != null)) {
                this.m_OnToneReceivedDelegate(a);
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnSuppServeCompleted
        ///</summary>
        public void OnSuppServeCompleted(int requestID) {
            if ((this.m_OnSuppServeCompletedDelegate != null)) {
                this.m_OnSuppServeCompletedDelegate(requestID);
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnFaxProcessed
        ///</summary>
        public void OnFaxProcessed() {
            if ((this.m_OnFaxProcessedDelegate != null)) {
                this.m_OnFaxProcessedDelegate();
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnFaxPageProcessed
        ///</summary>
        public void OnFaxPageProcessed(int requestID) {
            if ((this.m_OnFaxPageProcessedDelegate != null)) {
                this.m_OnFaxPageProcessedDelegate(requestID);
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnCallProgress
        ///</summary>
        public void OnCallProgress(int a) {
            if ((this.m_OnCallProgressDelegate != null)) {
                this.m_OnCallProgressDelegate(a);
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnSingleToneDetected
        ///</summary>
        public void OnSingleToneDetected(int iTone) {
            if ((this.m_OnSingleToneDetectedDelegate != null)) {
                this.m_OnSingleToneDetectedDelegate(iTone);
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnDualToneDetected
        ///</summary>
        public void OnDualToneDetected(int iTone1, int iTone2) {
            // Both tone values reach the handler in the order they arrived, so a handler that
            // lists its parameters the other way round would swap iTone1 and iTone2.
            if ((this.m_OnDualToneDetectedDelegate != null)) {
                this.m_OnDualToneDetectedDelegate(iTone1, iTone2);
            }
        }
        
        /// <summary>
        ///Raiser for event _IDivaCallEvents.OnAMDFinished
        ///</summary>
        public void OnAMDFinished(DIVASDKLib.DivaAMDResult a) {
            // The DivaAMDResult value is forwarded without any check that it is a defined member
            // of the enum, so handlers may see any underlying value.
            if ((this.m_OnAMDFinishedDelegate != null)) {
                this.m_OnAMDFinishedDelegate(a);
            }
        }
        
        /// <summary>
        /// Internal, so only code in this assembly creates sinks; every handler starts as null and
        /// the cookie starts at 0, matching the default field values, so each event method drops
        /// its events until a delegate is assigned.
        /// </summary>
        internal _IDivaCallEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnIncomingCallDelegate = null;
            this.m_OnDisconnectedDelegate = null;
            this.m_OnConnectedDelegate = null;
            this.m_OnVoiceStreamedDelegate = null;
            this.m_OnRecordEndedDelegate = null;
            this.m_OnDataAvailableDelegate = null;
            this.m_OnToneReceivedDelegate = null;
            this.m_OnSuppServeCompletedDelegate = null;
            this.m_OnFaxProcessedDelegate = null;
            this.m_OnFaxPageProcessedDelegate = null;
            this.m_OnCallProgressDelegate = null;
            this.m_OnSingleToneDetectedDelegate = null;
            this.m_OnDualToneDetectedDelegate = null;
            this.m_OnAMDFinishedDelegate = null;
        }
    }
}
