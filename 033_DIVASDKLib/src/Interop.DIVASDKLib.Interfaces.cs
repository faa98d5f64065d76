/*
 * Exposes a COM telephony server's call, conference, device and instance objects to .NET code. The
 * instance object returns new call and conference objects as raw IUnknown references, which
 * callers cast to IDivaCall or IDivaConference. Those same objects are then passed back as
 * IUnknown arguments to bridging, transfer and conference-membership methods. Each interface is
 * ComImport with its own Guid, so casting a returned object performs QueryInterface for that Guid.
 * Most methods report status as a DivaResultCodes return value, and strings travel as BSTRs while
 * untyped values travel as VARIANTs boxed in object.
 */
namespace DIVASDKLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(4160), Guid("3D25B694-4A35-4D4F-9DD6-0EE1CB4CDC38"), ComImport]
    public partial interface IDivaCall
    {
        /// <summary>
        /// No InterfaceType attribute is given, so the interface is treated as dual, which matches
        /// the dual and dispatchable flags in TypeLibType 4160. Early-bound calls therefore go
        /// through vtable slots in declaration order, and moving, inserting or removing a member
        /// shifts every later slot. DispId values are used only by late-bound IDispatch callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        DivaResultCodes Connect([MarshalAs(UnmanagedType.BStr), In] string DestinationNumber, [In] DivaCallTypes CallType = DivaCallTypes.DivaCallType_Voice);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes Disconnect();
        /// <summary>
        /// CallType is a plain int here rather than DivaCallTypes. The default values 0, "" and 0
        /// are compiled into each caller, so changing them has no effect until the callers are
        /// rebuilt.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes WaitForCall([In] int CallType = 0, [In, MarshalAs(UnmanagedType.BStr)] string NumberFilter = "", [In] int MaxSecondsToWait = 0);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SendVoiceFile([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] DivaAudioFmt Format = DivaAudioFmt.DivaAudioDefault);
        /// <summary>
        /// All file names are passed together in one BSTR rather than as an array.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        DivaResultCodes SendVoiceFiles([MarshalAs(UnmanagedType.BStr), In] string Filenames, [In] DivaAudioFmt Format = DivaAudioFmt.DivaAudioDefault);
        /// <summary>
        /// DetectedTone is an out VARIANT marked Optional with a default of 0. The server's value
        /// comes back as a boxed object, and the caller must check its runtime type before using
        /// it.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SendVoiceFilesEx([MarshalAs(UnmanagedType.BStr), In] string Filenames, [MarshalAs(UnmanagedType.BStr), In] string TonesToReturn, [MarshalAs(UnmanagedType.Struct), Optional, DefaultParameterValue(0)] out object DetectedTone, [In] DivaAudioFmt Format = DivaAudioFmt.DivaAudioDefault, [In] int Continous = 0, [In] int MaxSeconds = 0);
        /// <summary>
        /// Unlike most members this returns nothing, so it reports no status to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
        void WaitAsyncComplete(int MaxSeconds);
        /// <summary>
        /// The collected digits come back in the out VARIANT Digits. MaxTime and MaxSilence get
        /// their defaults through Optional and DefaultParameterValue attributes rather than C#
        /// default syntax.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes GetDigits([In] int MaxDigits, [In, Optional, DefaultParameterValue(0)] int MaxTime, [In, Optional, DefaultParameterValue(0)] int MaxSilence, [MarshalAs(UnmanagedType.Struct), Optional, DefaultParameterValue(0)] out object Digits, [MarshalAs(UnmanagedType.BStr), In] string DigitsToReturn = "");
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
        DivaResultCodes SendDigits([MarshalAs(UnmanagedType.BStr), In] string Digits);
        /// <summary>
        /// Duration is a plain int, and no unit is stated in this declaration.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        DivaResultCodes SendTone([In] DivaTones Tone, [In] int Duration);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x12)]
        void StopTone();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x13)]
        DivaResultCodes StopSending();
        /// <summary>
        /// FileFormat, MaxSeconds, MaxSilence and DigitsToReturn all have defaults, so a call can
        /// name only the file.
        /// </summary>
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes RecordVoiceFile([MarshalAs(UnmanagedType.BStr), In] string Filename, [In] DivaAudioFmt FileFormat = DivaAudioFmt.DivaAudioDefault, [In] int MaxSeconds = 0, [In] int MaxSilence = 0, [MarshalAs(UnmanagedType.BStr), In] string DigitsToReturn = "");
        [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes StopRecording();
        /// <summary>
        /// With no arguments, Listen uses DivaListenServiceAll and an empty number filter.
        /// </summary>
        [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes Listen([In] DivaListenServices ServiceType = DivaListenServices.DivaListenServiceAll, [In, MarshalAs(UnmanagedType.BStr)] string NumberFilter = "");
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x18)]
        DivaResultCodes Answer([In] DivaCallTypes CallType = DivaCallTypes.DivaCallType_Voice);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
        DivaResultCodes Alert();
        /// <summary>
        /// Called without a reason, Reject sends DivaRejectNormalCallClearing.
        /// </summary>
        [DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes Reject([In] DivaRejectCode Reason = DivaRejectCode.DivaRejectNormalCallClearing);
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall)]
        void ClearDetectedDigits();
        [DispId(0x3a), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SendFax([MarshalAs(UnmanagedType.BStr), In] string File, [In] DivaFaxFmt Format = DivaFaxFmt.DivaFaxFmtAutodetect);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x3b)]
        DivaResultCodes SendFaxes([MarshalAs(UnmanagedType.BStr), In] string Files, [In] DivaFaxFmt Format = DivaFaxFmt.DivaFaxFmtAutodetect);
        [DispId(60), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes ReceiveFax([MarshalAs(UnmanagedType.BStr), In] string File, [In] DivaFaxFmt Format = DivaFaxFmt.DivaFaxFmtAutodetect);
        [DispId(0x3d), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SetCallType([In] DivaCallTypes CallType = DivaCallTypes.DivaCallType_Voice);
        [DispId(0x3e), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes BlindCallTransfer([In, MarshalAs(UnmanagedType.BStr)] string DestinationNumber, [In] int MaxSecondsToWait = 0);
        [DispId(0x3f), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes Hold();
        [DispId(0x40), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes Retrieve();
        /// <summary>
        /// The payload is a VARIANT passed by reference and marked In, and its length is passed
        /// separately in DataLength.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x41)]
        DivaResultCodes SendData([In] int DataLength, [In, MarshalAs(UnmanagedType.Struct)] ref object pData, [In] int Handle = 0);
        /// <summary>
        /// The data arrives as an out VARIANT. The length actually received comes back separately
        /// in pLengthReceived, apart from the requested DataLength.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x42)]
        DivaResultCodes ReceiveData([In] int DataLength, [MarshalAs(UnmanagedType.Struct)] out object pData, out int pLengthReceived, [In] int MinReceived = 0, [In] int MaxSeconds = 0);
        [DispId(70), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes ReceiveDataByte([MarshalAs(UnmanagedType.Struct)] out object DataByte, [In] int MaxSeconds = 0);
        /// <summary>
        /// bSendImmediate is an int rather than a bool and defaults to 1.
        /// </summary>
        [DispId(0x47), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SendDataByte([In] byte DataByte, [In] int bSendImmediate = 1);
        /// <summary>
        /// get_X25NCPI and set_X25NCPI share DispId 0x4b and carry SpecialName, which marks them as
        /// the get and put accessors of one COM property declared as plain methods. The setter
        /// takes its VARIANT by reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x4b)][return: MarshalAs(UnmanagedType.Struct)]
        object get_X25NCPI();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x4b)]
        void set_X25NCPI([In, MarshalAs(UnmanagedType.Struct)] ref object pVal);
        /// <summary>
        /// SecondCall is marshalled as IUnknown, so the object returned by IDivaInstance.CreateCall
        /// can be passed without casting it first.
        /// </summary>
        [DispId(0x4d), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes InterConnect([MarshalAs(UnmanagedType.IUnknown), In] object SecondCall);
        [DispId(0x4e), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes InterDisconnect([In] int bDisconnect);
        /// <summary>
        /// Values are keyed by DivaCPT and carried as a VARIANT. This declaration does not check
        /// whether a value's type suits its key, so the caller must box the right type.
        /// </summary>
        [DispId(0x55), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SetCallProperty([In] DivaCPT Type, [In, MarshalAs(UnmanagedType.Struct)] ref object pValue);
        [DispId(0x56), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes GetCallProperty([In] DivaCPT Type, [MarshalAs(UnmanagedType.Struct)] out object pValue);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x57)]
        DivaResultCodes ConnectAudioProvider([In, MarshalAs(UnmanagedType.BStr)] string ProviderName, [In, MarshalAs(UnmanagedType.Struct)] ref object pId, [In] DivaAudioProviderMode Mode);
        [DispId(0x58), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes DisconnectAudioProvider([MarshalAs(UnmanagedType.BStr), In] string ProviderName, [In] DivaAudioProviderMode Mode);
        /// <summary>
        /// ReceiveAudio and SendAudio follow the same VARIANT-plus-length shape as ReceiveData and
        /// SendData, with an added DivaAudioFmt that names the sample format.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x59)]
        DivaResultCodes ReceiveAudio([In] DivaAudioFmt Format, [In] int DataLength, [MarshalAs(UnmanagedType.Struct)] out object pData, out int pLengthReceived, [In] int MaxSeconds = 0);
        [DispId(0x5a), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SendAudio([In] DivaAudioFmt Format, [In] int DataLength, [In, MarshalAs(UnmanagedType.Struct)] ref object pData);
        /// <summary>
        /// Both supervised-transfer methods take the consultation call as an IUnknown object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x66)]
        DivaResultCodes SetupSupervisedCallTransfer([MarshalAs(UnmanagedType.IUnknown), In] object ConsultationCall);
        [DispId(0x67), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes CompleteSupervisedCallTransfer([MarshalAs(UnmanagedType.IUnknown), In] object ConsultationCall);
        [DispId(0x6a), MethodImpl(MethodImplOptions.InternalCall)]
        void ClearDetectedTones();
        /// <summary>
        /// Only MinDuration is required. The other thresholds default to 20, -30, 1 and 1.
        /// </summary>
        [DispId(0x6b), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes EnableSingleToneDetector([In] int MinDuration, [In] int MinSNR = 20, [In] int MinLevel = -30, [In] int MaxAM = 1, [In] int MaxFM = 1);
        [DispId(0x6c), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes EnableDualToneDetector([In] int MinDuration, [In] int MinSNR = 20, [In] int MinLevel = -30, [In] int MaxDiffHighToLow = 10, [In] int MaxDiffLowToHigh = 10);
        [DispId(0x6d), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes DisableToneDetector();
        /// <summary>
        /// This member returns the result object itself as IUnknown instead of a DivaResultCodes
        /// value, so the caller must cast it to use it.
        /// </summary>
        [DispId(110), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.IUnknown)]
        object GetToneDetectorResult();
        /// <summary>
        /// The hexadecimal defaults 0xbb8 and 0x1388 equal 3000 and 5000 in decimal, and the third
        /// default is 300.
        /// </summary>
        [DispId(0x72), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes EnableAMD([In] int MaxInitialSilence = 0xbb8, [In] int MaxHumanTalkerTime = 0x1388, [In] int MaxInterSpeakerTimeout = 300);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x73)]
        DivaResultCodes DisableAMD();
    }

    [TypeLibType(4160), Guid("BFC3E26E-AA90-43F9-858D-73CAA266627B"), ComImport]
    public interface IDivaConference
    {
        /// <summary>
        /// New members default to DivaConfMemberRightSpeakListen rights. A member is any object the
        /// server accepts, passed as IUnknown.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes Add([MarshalAs(UnmanagedType.IUnknown), In] object NewMember, [In] DivaConfMemberRights Rights = DivaConfMemberRights.DivaConfMemberRightSpeakListen);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes Remove([MarshalAs(UnmanagedType.IUnknown), In] object NewMember);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SetRights([In, MarshalAs(UnmanagedType.IUnknown)] object NewMember, [In] DivaConfMemberRights Rights);
        /// <summary>
        /// bDisconnect defaults to 0 and is passed as an int rather than a bool.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes Clear([In] int bDisconnect = 0);
        /// <summary>
        /// IsMaster and IsMember return int rather than bool, so callers must compare the result
        /// explicitly instead of testing it as a condition.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        int IsMaster([In, MarshalAs(UnmanagedType.IUnknown)] object Member);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        int IsMember([In, MarshalAs(UnmanagedType.IUnknown)] object Member);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SetMaster([In, MarshalAs(UnmanagedType.IUnknown)] object NewMember);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes SendVoiceFile([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] DivaAudioFmt Format = DivaAudioFmt.DivaAudioDefault);
        /// <summary>
        /// Unlike IDivaCall.SendVoiceFiles, this overload also accepts Continous and MaxSeconds,
        /// both defaulting to 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        DivaResultCodes SendVoiceFiles([MarshalAs(UnmanagedType.BStr), In] string Filenames, [In] DivaAudioFmt Format = DivaAudioFmt.DivaAudioDefault, [In] int Continous = 0, [In] int MaxSeconds = 0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        DivaResultCodes StopSending();
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes RecordVoiceFile([MarshalAs(UnmanagedType.BStr), In] string Filename, [In] DivaAudioFmt FileFormat = DivaAudioFmt.DivaAudioDefault, [In] int MaxSeconds = 0);
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes StopRecording();
    }

    [ComImport, Guid("25D435E6-30F4-4E6B-9BB9-72696EC6595B"), TypeLibType(4160)]
    public interface IDivaDevice
    {
        /// <summary>
        /// Status is written into the caller's variable through the ref parameter instead of being
        /// returned. C# requires that variable to be definitely assigned before the call.
        /// </summary>
        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall)]
        void SetServiceState(int bEnable, ref DivaResultCodes pResult);
    }

    [TypeLibType(4160), Guid("4848947C-5396-4DDF-B411-CC53FA1847D6"), ComImport]
    public interface IDivaInstance
    {
        /// <summary>
        /// CreateCall and CreateConference return bare IUnknown objects. Casting them to IDivaCall
        /// or IDivaConference performs the QueryInterface that makes their methods callable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)][return: MarshalAs(UnmanagedType.IUnknown)]
        object CreateCall();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)][return: MarshalAs(UnmanagedType.IUnknown)]
        object CreateConference();
        /// <summary>
        /// MWIActivate takes ten arguments. Only ControllingUserProvidedNumber and Time are
        /// optional, both defaulting to an empty string, and Time is passed as a string rather than
        /// a date type.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes MWIActivate([In] int Device, [In] int Service, [In] int NumMessages, [In] DivaMWIMessageStatus Status, [In] int Reference, [In] DivaMWIInvokeMode Mode, [MarshalAs(UnmanagedType.BStr), In] string ReceivingUser, [In, MarshalAs(UnmanagedType.BStr)] string ControllingUserNumber, [In, MarshalAs(UnmanagedType.BStr)] string ControllingUserProvidedNumber = "", [In, MarshalAs(UnmanagedType.BStr)] string Time = "");
        /// <summary>
        /// MWIDeactivate takes the same Device, Service, Mode, ReceivingUser and
        /// ControllingUserNumber values as activation, without the message count, status, reference
        /// or time.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        DivaResultCodes MWIDeactivate([In] int Device, [In] int Service, [In] DivaMWIInvokeMode Mode, [MarshalAs(UnmanagedType.BStr), In] string ReceivingUser, [In, MarshalAs(UnmanagedType.BStr)] string ControllingUserNumber);
    }
}
