/*
 * Defines the enumerations that the SDK's COM interfaces use as parameter and result types. It
 * also declares a COM-imported instance class whose extern calls are dispatched to the registered
 * native object. The enum numbers cross the COM boundary as plain integers, so changing one
 * changes what the native side receives. DivaInstanceClass hands out call and conference objects
 * as untyped IUnknown references. Its message-waiting activation and deactivation report their
 * outcome as a DivaResultCodes value.
 */
namespace DIVASDKLib {
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


    public enum DivaNumberIdentifications
    {
        NumberIdUnknown = 0,
        NumberIdISDNTelephony = 1,
        NumberIdData = 3,
        NumberIdNational = 8,
        NumberIdPrivate = 9,
    }


    public enum DivaNumberPresentations
    {
        NumberPresentationAllowed = 0,
        NumberPresentationRestricted = 1,
        NumberPresentationNotAvailable = 2,
    }


    public enum DivaNumberScreenings
    {
        NumberScreeningUser = 0,
        NumberScreeningUserPassed = 1,
        NumberScreeningUserFailed = 2,
        NumberScreeningNetwork = 3,
    }


    /// <summary>
    /// Value 5 has no member, so casting 5 gives an unnamed DivaNumberTypes value rather than an
    /// error.
    /// </summary>
    public enum DivaNumberTypes
    {
        NumberTypeUnkown = 0,
        NumberTypeInternational = 1,
        NumberTypeNational = 2,
        NumberTypeNetwork = 3,
        NumberTypeSubscriber = 4,
        NumberTypeAbbreviated = 6,
    }


    /// <summary>
    /// Numbering starts at 1, so default(DivaRecordEndReason), which is 0, matches no named member.
    /// The same holds for DivaSignalService, DivaSignaledService, DivaRejectCode and DivaTones.
    /// </summary>
    public enum DivaRecordEndReason
    {
        DivaRecordEndReason_TimeReached = 1,
        DivaRecordEndReason_Silence = 2,
        DivaRecordEndReason_Unspecified = 3,
        DivaRecordEndReason_ToneDetected = 4,
        DivaRecordEndReason_Disconnected = 5,
    }


    /// <summary>
    /// DivaDiscReasons below repeats these names and values, but the two are distinct types, so
    /// moving a value between them needs an explicit cast.
    /// </summary>
    public enum DivaRedirectReasons
    {
        DivaRedirectUnknown = 0,
        DivaRedirectBusy = 1,
        DivaRedirectNoReply = 2,
        DivaRedirectCallDeflection = 4,
        DivaRedirectDTEOutOfOrder = 9,
        DivaRedirectByCalledDTE = 10,
        DivaRedirectUnconditional = 15,
        DivaRedirectUnavailable = 256,
        DivaRedirectTimeOfDay = 257,
        DivaRedirectDoNotDisturb = 258,
        DivaRedirectFollowMe = 259,
        DivaRedirectAway = 260,
    }


    public enum DivaSendVoiceEndReason
    {
        DivaSendVoiceEndReason_Undefined = 0,
        DivaSendVoiceEndReason_Cancelled = 1,
        DivaSendVoiceEndReason_Disconnected = 2,
        DivaSendVoiceEndReason_Restarted = 3,
    }


    public enum DivaFaxFmt
    {
        /// <summary>
        /// Autodetect and Default share 0, so ToString on a zero value returns only one of the two
        /// names, and a switch cannot list both as separate cases.
        /// </summary>
        DivaFaxFmtAutodetect = 0,
        DivaFaxFmtDefault = 0,
        DivaFaxFmtTiffClassF = 1,
        DivaFaxFmtTiffClassFSymetric = 2,
        DivaFaxFmtSff = 3,
        DivaFaxFmtTiffG3 = 10,
        DivaFaxFmtTiffG3Symetric = 20,
        DivaFaxFmtTiffG4 = 40,
        DivaFaxFmtTiffG4Symetric = 50,
        DivaFaxFmtColorJPEG = 100,
    }


    public enum DivaFaxRxStoreModes
    {
        DivaFaxRxStorePerSession = 0,
        DivaFaxRxStorePerDocument = 1,
        DivaFaxRxStorePerPage = 2,
    }


    /// <summary>
    /// Each nonzero member equals its speed figure, so casting to int gives that number directly;
    /// for example, DivaFaxSpeed9600 becomes 9600. Zero means automatic.
    /// </summary>
    public enum DivaFaxSpeed
    {
        DivaFaxSpeedAutomatic = 0,
        DivaFaxSpeed2400 = 2400,
        DivaFaxSpeed4800 = 4800,
        DivaFaxSpeed7200 = 7200,
        DivaFaxSpeed9600 = 9600,
        DivaFaxSpeed14400 = 14400,
    }


    /// <summary>
    /// As 32-bit values, AnalogAll (-65536) is 0xFFFF0000 and sets only the upper 16 bits, All (-1)
    /// sets every bit, and Digital sets only bit 0, so Digital and AnalogAll share no bit.
    /// </summary>
    public enum DivaListenServices
    {
        DivaListenServiceNone = 0,
        DivaListenServiceDigital = 1,
        DivaListenServiceAnalogAll = -65536,
        DivaListenServiceAll = -1,
    }


    public enum DivaMWIInvokeMode
    {
        DivaMWIInvokeDeferred = 0,
        DivaMWIInvokeImmediate = 1,
        DivaMWIInvokeCombined = 2,
        DivaMWIInvokeSuppress = 3,
    }


    public enum DivaMWIMessageStatus
    {
        DivaMWIMessageAdded = 0,
        DivaMWIMessageRemoved = 1,
        DivaMWIMessageUnknown = 65535,
    }


    /// <summary>
    /// Success is 0 and every other code is positive. divaResultOK aliases DivaResultSuccess, so a
    /// comparison against either name is the same test.
    /// </summary>
    public enum DivaResultCodes
    {
        DivaResultSuccess = 0,
        DivaResultLineDevice = 1,
        DivaResultInvalidFunction = 2,
        DivaResultInvalidHandle = 3,
        DivaResultInvalidParameter = 4,
        DivaResultInvalidState = 5,
        DivaResultOutOfMemory = 6,
        DivaResultNoCapi = 7,
        DivaResultCapiError = 8,
        DivaResultDestBusy = 9,
        DivaResultNoAnswer = 10,
        DivaResultNoChannel = 11,
        DivaResultOpenFile = 12,
        DivaResultUnsupportedFormat = 13,
        DivaResultReadFile = 14,
        DivaResultAnotherAppGotThatCall = 15,
        DivaResultTimeout = 16,
        DivaResultUnallocatedNumber = 17,
        DivaResultNotSupported = 18,
        DivaResultUnspecific = 19,
        DivaResultTimeReached = 20,
        DivaResultToneDetected = 21,
        DivaResultSilenceDetected = 22,
        DivaResultDisconnected = 23,
        DivaResultNoData = 24,
        DivaResultAMDHumanTalker = 25,
        DivaResultAMDAnsweringMachine = 26,
        DivaResultAMDAnsweringMachineTone = 27,
        DivaResultAMDSilence = 28,
        DivaResultAMDFaxOrModem = 29,
        divaResultOK = DivaResultSuccess,
    }


    public enum DivaSignalService
    {
        DivaSigServiceDigital = 1,
        DivaSigServiceGSM = 2,
        DivaSigServiceAnalog = 3,
        DivaSigServiceAudio3 = 4,
        DivaSigServiceAudio7 = 5,
        DivaSigServiceSpeech = 6,
        DivaSigServiceTelephony = 7,
        DivaSigServiceFaxG3 = 8,
    }


    public enum DivaSignaledService
    {
        DivaSignaledServiceUnknown = 1,
        DivaSignaledServiceAnalog = 2,
        DivaSignaledServiceDigital = 3,
        DivaSignaledServiceGSM = 4,
    }


    /// <summary>
    /// UserDefined (13312) lies well outside the 1 to 8 run of the other members, so a range check
    /// over 1..8 excludes it.
    /// </summary>
    public enum DivaRejectCode
    {
        DivaAllowOthers = 1,
        DivaRejectNormalCallClearing = 2,
        DivaRejectUserBusy = 3,
        DivaRejectChannelNotAvailable = 4,
        DivaRejectFacilityRejected = 5,
        DivaRejectChannelNotAccepted = 6,
        DivaRejectIncompatibleDestination = 7,
        DivaRejectDestinationOutOfOrder = 8,
        DivaRejectUserDefined = 13312,
    }


    public enum DivaDiscReasons
    {
        DivaRedirectUnknown = 0,
        DivaRedirectBusy = 1,
        DivaRedirectNoReply = 2,
        DivaRedirectCallDeflection = 4,
        DivaRedirectDTEOutOfOrder = 9,
        DivaRedirectByCalledDTE = 10,
        DivaRedirectUnconditional = 15,
        DivaRedirectUnavailable = 256,
        DivaRedirectTimeOfDay = 257,
        DivaRedirectDoNotDisturb = 258,
        DivaRedirectFollowMe = 259,
        DivaRedirectAway = 260,
    }


    /// <summary>
    /// Members lie between 128 and 255, so each fits in one byte. The MF digits run from 241 to 250
    /// with MF0 last, so subtracting 240 gives the digit for MF1 to MF9 but 10 for MF0.
    /// </summary>
    public enum DivaTones
    {
        Diva_EndOfTone = 128,
        Diva_UnknownTone = 129,
        Diva_DialTone = 130,
        Diva_PBXInternalDialTone = 131,
        Diva_SpecialDialTone = 132,
        Diva_SecondDialTone = 133,
        Diva_RingingTone = 134,
        Diva_SpecialRingingTone = 135,
        Diva_BusyTone = 136,
        Diva_CongestionTone = 137,
        Diva_SpecialInformationTone = 138,
        Diva_ComfortNoise = 139,
        Diva_HoldTone = 140,
        Diva_RecordTone = 141,
        Diva_CallerWaitingTone = 142,
        Diva_CallWaitingTone = 143,
        Diva_PayTone = 144,
        Diva_PositiveIndicationTone = 145,
        Diva_NegativeIndicationTone = 146,
        Diva_WarningTone = 147,
        Diva_IntrusionTone = 148,
        Diva_CallingCardServiceTone = 149,
        Diva_PayphoneRecognitionTone = 150,
        Diva_CPEAlertingSignal = 151,
        Diva_OffHookWarningTone = 152,
        Diva_InterceptTone = 191,
        Diva_ModemCallingTone = 192,
        Diva_FaxCallingTone = 193,
        Diva_AnswerTone = 194,
        Diva_AnswerTonePhaseReversal = 195,
        Diva_ANSam = 196,
        Diva_ANSamPhaseReversal = 197,
        Diva_Bell103AnswerTone = 198,
        Diva_FaxFlags = 199,
        Diva_FaxG2GroupId = 200,
        Diva_HumanSpeech = 201,
        Diva_ToneMF1 = 241,
        Diva_ToneMF2 = 242,
        Diva_ToneMF3 = 243,
        Diva_ToneMF4 = 244,
        Diva_ToneMF5 = 245,
        Diva_ToneMF6 = 246,
        Diva_ToneMF7 = 247,
        Diva_ToneMF8 = 248,
        Diva_ToneMF9 = 249,
        Diva_ToneMF0 = 250,
        Diva_ToneMFStart = 253,
        Diva_ToneMFStop = 255,
    }


    /// <summary>
    /// Created calls and conferences come back as IUnknown objects, which the caller must cast to
    /// the matching interface before use.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport, Guid("2303367C-5079-4A4F-81D0-F641D21F5D2C")]
    public class DivaInstanceClass : IDivaInstance, DivaInstance
    {
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IUnknown)]
public virtual extern object CreateCall();
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IUnknown)]
public virtual extern object CreateConference();
        /// <summary>
        /// ReceivingUser and ControllingUserNumber must be supplied, while the last two strings
        /// default to empty. Check the returned code against DivaResultSuccess to detect failure.
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
public virtual extern DivaResultCodes MWIActivate([In] int Device, [In] int Service, [In] int NumMessages, [In] DivaMWIMessageStatus Status, [In] int Reference, [In] DivaMWIInvokeMode Mode, [In, MarshalAs(UnmanagedType.BStr)] string ReceivingUser, [In, MarshalAs(UnmanagedType.BStr)] string ControllingUserNumber, [In, MarshalAs(UnmanagedType.BStr)] string ControllingUserProvidedNumber = "", [In, MarshalAs(UnmanagedType.BStr)] string Time = "");
        /// <summary>
        /// Unlike MWIActivate, this call has no message count, status, reference or optional
        /// strings, so every argument is required.
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
public virtual extern DivaResultCodes MWIDeactivate([In] int Device, [In] int Service, [In] DivaMWIInvokeMode Mode, [In, MarshalAs(UnmanagedType.BStr)] string ReceivingUser, [In, MarshalAs(UnmanagedType.BStr)] string ControllingUserNumber);
    }

}
