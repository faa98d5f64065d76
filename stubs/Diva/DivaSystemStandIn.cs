// Stand-in for the Dialogic Diva SDK device (system, instance and call objects), which needs a Diva
// board and COM. A call rings and connects, or reports busy for a number listed in the appSetting
// "Diva.BusyNumbers" (comma separated); a voice file plays for the length its WAV header gives; after
// the first prompt of a call has played, the far end presses the digits of the appSetting
// "Diva.Digits"; a recording writes a mu-law WAV of the asked length; a disconnect ends the call.
// Events are raised as the SDK's event interface declares them.
namespace DIVASDKLib
{
    using System;
    using System.Configuration;
    using System.IO;
    using System.Linq;
    using System.Threading;

    public class DivaSystemStandIn : DivaSystem
    {
        public object CreateInstance(int bBlocking, int MaxConnections, int BuffersPerConnect, int MaxDataSize)
        {
            return new DivaInstanceStandIn();
        }

        public object GetDevice(int Device) { throw new NotSupportedException(); }
        public void SetTraceFilename(string Filename, int MaxFileSize = 0) { throw new NotSupportedException(); }
        public DivaResultCodes LoadAudioProvider(string Filename) { throw new NotSupportedException(); }
        public DivaResultCodes FreeAudioProvider(string Filename) { throw new NotSupportedException(); }
    }

    public class DivaInstanceStandIn : DivaInstance
    {
        public object CreateCall()
        {
            return new DivaCallStandIn();
        }

        public object CreateConference() { throw new NotSupportedException(); }
        public DivaResultCodes MWIActivate(int Device, int Service, int NumMessages, DivaMWIMessageStatus Status, int Reference, DivaMWIInvokeMode Mode, string ReceivingUser, string ControllingUserNumber, string ControllingUserProvidedNumber = "", string Time = "") { throw new NotSupportedException(); }
        public DivaResultCodes MWIDeactivate(int Device, int Service, DivaMWIInvokeMode Mode, string ReceivingUser, string ControllingUserNumber) { throw new NotSupportedException(); }
    }

    public class DivaCallStandIn : DivaCall
    {
        private const int RingMilliseconds = 300;
        private const int DigitMilliseconds = 300;

        private readonly object m_Lock = new object();
        private readonly ManualResetEvent m_StopSending = new ManualResetEvent(false);
        private readonly ManualResetEvent m_StopRecording = new ManualResetEvent(false);
        private readonly ManualResetEvent m_Ended = new ManualResetEvent(false);
        private bool m_DigitsPressed;

        public DivaCallStates CallState { get; private set; }
        public DivaDiscReason DisconnectReason { get; private set; }
        public DivaCallAsyncTypes AsyncMode { get; set; }
        private DivaUpdateFlags m_SignalEvents;
        private bool m_Silenced;

        /// <summary>
        /// Set to divaOnCallNone, the call raises no more events.
        /// </summary>
        public DivaUpdateFlags SignalEvents
        {
            get { return m_SignalEvents; }
            set { m_SignalEvents = value; m_Silenced = value == DivaUpdateFlags.divaOnCallNone; }
        }

        public event _IDivaCallEvents_OnIncomingCallEventHandler OnIncomingCall;
        public event _IDivaCallEvents_OnDisconnectedEventHandler OnDisconnected;
        public event _IDivaCallEvents_OnConnectedEventHandler OnConnected;
        public event _IDivaCallEvents_OnVoiceStreamedEventHandler OnVoiceStreamed;
        public event _IDivaCallEvents_OnRecordEndedEventHandler OnRecordEnded;
        public event _IDivaCallEvents_OnDataAvailableEventHandler OnDataAvailable;
        public event _IDivaCallEvents_OnToneReceivedEventHandler OnToneReceived;
        public event _IDivaCallEvents_OnSuppServeCompletedEventHandler OnSuppServeCompleted;
        public event _IDivaCallEvents_OnFaxProcessedEventHandler OnFaxProcessed;
        public event _IDivaCallEvents_OnFaxPageProcessedEventHandler OnFaxPageProcessed;
        public event _IDivaCallEvents_OnCallProgressEventHandler OnCallProgress;
        public event _IDivaCallEvents_OnSingleToneDetectedEventHandler OnSingleToneDetected;
        public event _IDivaCallEvents_OnDualToneDetectedEventHandler OnDualToneDetected;
        public event _IDivaCallEvents_OnAMDFinishedEventHandler OnAMDFinished;

        public DivaCallStandIn()
        {
            CallState = DivaCallStates.DivaCallState_Idle;
        }

        private static string Setting(string name)
        {
            return ConfigurationManager.AppSettings["Diva." + name] ?? string.Empty;
        }

        /// <summary>
        /// Runs the work on its own thread in asynchronous mode, and in the caller's thread otherwise.
        /// </summary>
        private void Run(ThreadStart work)
        {
            if (AsyncMode == DivaCallAsyncTypes.divaCallAsyncNone)
                work();
            else
                new Thread(work) { IsBackground = true }.Start();
        }

        public DivaResultCodes Connect(string DestinationNumber, DivaCallTypes CallType = DivaCallTypes.DivaCallType_Voice)
        {
            lock (m_Lock)
            {
                if (CallState != DivaCallStates.DivaCallState_Idle) return DivaResultCodes.DivaResultInvalidState;
                CallState = DivaCallStates.DivaCallState_Connecting;
            }
            bool busy = Setting("BusyNumbers").Split(',').Select(n => n.Trim()).Contains(DestinationNumber);
            Run(() =>
            {
                if (OnCallProgress != null) OnCallProgress((int)DivaCallStates.DivaCallState_Ringing);
                if (m_Ended.WaitOne(RingMilliseconds)) return;
                if (busy)
                {
                    End(DivaDiscReason.DivaDiscReasonBusy);
                    return;
                }
                lock (m_Lock)
                {
                    if (CallState != DivaCallStates.DivaCallState_Connecting) return;
                    CallState = DivaCallStates.DivaCallState_Connected;
                }
                if (OnConnected != null && !m_Silenced) OnConnected();
            });
            return DivaResultCodes.DivaResultSuccess;
        }

        /// <summary>
        /// Ends a call that is not yet over; OnDisconnected follows once, as other events do.
        /// </summary>
        private bool End(DivaDiscReason reason)
        {
            lock (m_Lock)
            {
                if (CallState == DivaCallStates.DivaCallState_Idle || CallState == DivaCallStates.DivaCallState_Disconnected) return false;
                DisconnectReason = reason;
                CallState = DivaCallStates.DivaCallState_Disconnected;
            }
            m_Ended.Set();
            Run(() => { if (OnDisconnected != null && !m_Silenced) OnDisconnected(); });
            return true;
        }

        public DivaResultCodes Disconnect()
        {
            return End(DivaDiscReason.DivaDiscReasonUserInitiated) ? DivaResultCodes.DivaResultSuccess : DivaResultCodes.DivaResultInvalidState;
        }

        public DivaResultCodes SendVoiceFilesEx(string Filenames, string TonesToReturn, out object DetectedTone, DivaAudioFmt Format = DivaAudioFmt.DivaAudioDefault, int Continous = 0, int MaxSeconds = 0)
        {
            DetectedTone = 0;
            if (CallState != DivaCallStates.DivaCallState_Connected) return DivaResultCodes.DivaResultDisconnected;
            TimeSpan length;
            try
            {
                length = WaveLength(Filenames);
            }
            catch (IOException)
            {
                return DivaResultCodes.DivaResultOpenFile;
            }
            m_StopSending.Reset();
            Run(() =>
            {
                int loops = 0;
                do
                {
                    if (WaitHandle.WaitAny(new WaitHandle[] { m_StopSending, m_Ended }, length) != WaitHandle.WaitTimeout) break;
                    loops++;
                } while (Continous != 0);
                if (CallState != DivaCallStates.DivaCallState_Connected) return;
                if (OnVoiceStreamed != null && !m_Silenced) OnVoiceStreamed(loops > 1 ? 1 : 0);
                PressDigits();
            });
            return DivaResultCodes.DivaResultSuccess;
        }

        /// <summary>
        /// The play time of a WAV file: its data size over its byte rate.
        /// </summary>
        private static TimeSpan WaveLength(string path)
        {
            using (var reader = new BinaryReader(File.OpenRead(path)))
            {
                reader.BaseStream.Position = 12;
                int byteRate = 0;
                while (reader.BaseStream.Position + 8 <= reader.BaseStream.Length)
                {
                    string chunk = new string(reader.ReadChars(4));
                    int size = reader.ReadInt32();
                    if (chunk == "fmt ")
                    {
                        reader.ReadBytes(8);
                        byteRate = reader.ReadInt32();
                        reader.ReadBytes(size - 12);
                    }
                    else if (chunk == "data" && byteRate > 0)
                        return TimeSpan.FromSeconds((double)size / byteRate);
                    else
                        reader.BaseStream.Position += size;
                }
            }
            throw new IOException("Not a WAV file: " + path);
        }

        /// <summary>
        /// Once a call's first prompt has played, the far end presses the configured digits.
        /// </summary>
        private void PressDigits()
        {
            if (m_DigitsPressed) return;
            m_DigitsPressed = true;
            foreach (char digit in Setting("Digits"))
            {
                if (m_Ended.WaitOne(DigitMilliseconds)) return;
                if (OnToneReceived != null && !m_Silenced) OnToneReceived((byte)digit);
            }
        }

        public DivaResultCodes StopSending()
        {
            m_StopSending.Set();
            return DivaResultCodes.DivaResultSuccess;
        }

        public DivaResultCodes SendDigits(string Digits)
        {
            return CallState == DivaCallStates.DivaCallState_Connected ? DivaResultCodes.DivaResultSuccess : DivaResultCodes.DivaResultDisconnected;
        }

        /// <summary>
        /// Records silence for MaxSeconds, or until StopRecording or the end of the call, into a
        /// mu-law 8 kHz mono WAV file.
        /// </summary>
        public DivaResultCodes RecordVoiceFile(string Filename, DivaAudioFmt FileFormat = DivaAudioFmt.DivaAudioDefault, int MaxSeconds = 0, int MaxSilence = 0, string DigitsToReturn = "")
        {
            if (CallState != DivaCallStates.DivaCallState_Connected) return DivaResultCodes.DivaResultDisconnected;
            m_StopRecording.Reset();
            DateTime start = DateTime.UtcNow;
            int ended = WaitHandle.WaitAny(new WaitHandle[] { m_StopRecording, m_Ended }, TimeSpan.FromSeconds(MaxSeconds));
            int samples = ended == WaitHandle.WaitTimeout ? MaxSeconds * 8000 : (int)((DateTime.UtcNow - start).TotalSeconds * 8000);
            using (var writer = new BinaryWriter(File.Create(Filename)))
            {
                writer.Write("RIFF".ToCharArray()); writer.Write(38 + samples); writer.Write("WAVE".ToCharArray());
                writer.Write("fmt ".ToCharArray()); writer.Write(18); writer.Write((short)7); writer.Write((short)1);
                writer.Write(8000); writer.Write(8000); writer.Write((short)1); writer.Write((short)8); writer.Write((short)0);
                writer.Write("data".ToCharArray()); writer.Write(samples);
                writer.Write(Enumerable.Repeat((byte)0xFF, samples).ToArray());
            }
            if (OnRecordEnded != null)
                OnRecordEnded(ended == WaitHandle.WaitTimeout ? DivaRecordEndReason.DivaRecordEndReason_TimeReached : ended == 0 ? DivaRecordEndReason.DivaRecordEndReason_Unspecified : DivaRecordEndReason.DivaRecordEndReason_Disconnected);
            return DivaResultCodes.DivaResultSuccess;
        }

        public DivaResultCodes StopRecording()
        {
            m_StopRecording.Set();
            return DivaResultCodes.DivaResultSuccess;
        }

        public DivaResultCodes WaitForCall(int CallType = 0, string NumberFilter = "", int MaxSecondsToWait = 0) { throw new NotSupportedException(); }
        public DivaResultCodes SendVoiceFile(string Filename, DivaAudioFmt Format = DivaAudioFmt.DivaAudioDefault) { throw new NotSupportedException(); }
        public DivaResultCodes SendVoiceFiles(string Filenames, DivaAudioFmt Format = DivaAudioFmt.DivaAudioDefault) { throw new NotSupportedException(); }
        public void WaitAsyncComplete(int MaxSeconds) { throw new NotSupportedException(); }
        public DivaResultCodes GetDigits(int MaxDigits, int MaxTime, int MaxSilence, out object Digits, string DigitsToReturn = "") { throw new NotSupportedException(); }
        public DivaResultCodes SendTone(DivaTones Tone, int Duration) { throw new NotSupportedException(); }
        public void StopTone() { throw new NotSupportedException(); }
        public DivaResultCodes Listen(DivaListenServices ServiceType = DivaListenServices.DivaListenServiceAll, string NumberFilter = "") { throw new NotSupportedException(); }
        public DivaResultCodes Answer(DivaCallTypes CallType = DivaCallTypes.DivaCallType_Voice) { throw new NotSupportedException(); }
        public DivaResultCodes Alert() { throw new NotSupportedException(); }
        public DivaResultCodes Reject(DivaRejectCode Reason = DivaRejectCode.DivaRejectNormalCallClearing) { throw new NotSupportedException(); }
        public void ClearDetectedDigits() { throw new NotSupportedException(); }
        public DivaResultCodes SendFax(string File, DivaFaxFmt Format = DivaFaxFmt.DivaFaxFmtAutodetect) { throw new NotSupportedException(); }
        public DivaResultCodes SendFaxes(string Files, DivaFaxFmt Format = DivaFaxFmt.DivaFaxFmtAutodetect) { throw new NotSupportedException(); }
        public DivaResultCodes ReceiveFax(string File, DivaFaxFmt Format = DivaFaxFmt.DivaFaxFmtAutodetect) { throw new NotSupportedException(); }
        public DivaResultCodes SetCallType(DivaCallTypes CallType = DivaCallTypes.DivaCallType_Voice) { throw new NotSupportedException(); }
        public DivaResultCodes BlindCallTransfer(string DestinationNumber, int MaxSecondsToWait = 0) { throw new NotSupportedException(); }
        public DivaResultCodes Hold() { throw new NotSupportedException(); }
        public DivaResultCodes Retrieve() { throw new NotSupportedException(); }
        public DivaResultCodes SendData(int DataLength, ref object pData, int Handle = 0) { throw new NotSupportedException(); }
        public DivaResultCodes ReceiveData(int DataLength, out object pData, out int pLengthReceived, int MinReceived = 0, int MaxSeconds = 0) { throw new NotSupportedException(); }
        public DivaResultCodes ReceiveDataByte(out object DataByte, int MaxSeconds = 0) { throw new NotSupportedException(); }
        public DivaResultCodes SendDataByte(byte DataByte, int bSendImmediate = 1) { throw new NotSupportedException(); }
        public object get_X25NCPI() { throw new NotSupportedException(); }
        public void set_X25NCPI(ref object pVal) { throw new NotSupportedException(); }
        public DivaResultCodes InterConnect(object SecondCall) { throw new NotSupportedException(); }
        public DivaResultCodes InterDisconnect(int bDisconnect) { throw new NotSupportedException(); }
        public DivaResultCodes SetCallProperty(DivaCPT Type, ref object pValue) { throw new NotSupportedException(); }
        public DivaResultCodes GetCallProperty(DivaCPT Type, out object pValue) { throw new NotSupportedException(); }
        public DivaResultCodes ConnectAudioProvider(string ProviderName, ref object pId, DivaAudioProviderMode Mode) { throw new NotSupportedException(); }
        public DivaResultCodes DisconnectAudioProvider(string ProviderName, DivaAudioProviderMode Mode) { throw new NotSupportedException(); }
        public DivaResultCodes ReceiveAudio(DivaAudioFmt Format, int DataLength, out object pData, out int pLengthReceived, int MaxSeconds = 0) { throw new NotSupportedException(); }
        public DivaResultCodes SendAudio(DivaAudioFmt Format, int DataLength, ref object pData) { throw new NotSupportedException(); }
        public DivaResultCodes SetupSupervisedCallTransfer(object ConsultationCall) { throw new NotSupportedException(); }
        public DivaResultCodes CompleteSupervisedCallTransfer(object ConsultationCall) { throw new NotSupportedException(); }
        public void ClearDetectedTones() { throw new NotSupportedException(); }
        public DivaResultCodes EnableSingleToneDetector(int MinDuration, int MinSNR = 20, int MinLevel = -30, int MaxAM = 1, int MaxFM = 1) { throw new NotSupportedException(); }
        public DivaResultCodes EnableDualToneDetector(int MinDuration, int MinSNR = 20, int MinLevel = -30, int MaxDiffHighToLow = 10, int MaxDiffLowToHigh = 10) { throw new NotSupportedException(); }
        public DivaResultCodes DisableToneDetector() { throw new NotSupportedException(); }
        public object GetToneDetectorResult() { throw new NotSupportedException(); }
        public DivaResultCodes EnableAMD(int MaxInitialSilence = 0xbb8, int MaxHumanTalkerTime = 0x1388, int MaxInterSpeakerTimeout = 300) { throw new NotSupportedException(); }
        public DivaResultCodes DisableAMD() { throw new NotSupportedException(); }
    }
}
