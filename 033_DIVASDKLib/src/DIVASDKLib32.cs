#pragma warning disable 1591

namespace DIVASDKLib
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The DivaCallClass coclass.
    /// </summary>
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("DIVASDKLib._IDivaCallEvents\0\0")]
    [System.Runtime.InteropServices.GuidAttribute("FE71B5E4-E1EA-41B0-9070-EA5963FF2599")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial class DivaCallClass : DivaCall, IDivaCall, _IDivaCallEvents_Event
    {
        
        // Methods:
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Connect([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string DestinationNumber, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaCallTypes.DivaCallType_Voice)] DivaCallTypes CallType);
        
        /// <summary>
        /// DispId 4 is the number late-bound IDispatch clients use to reach this member. It must
        /// keep matching the component's type library, or late-bound calls would land on a
        /// different member. The method takes no arguments and reports the outcome only through the
        /// returned DivaResultCodes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Disconnect();
        
        /// <summary>
        /// CallType is a plain int here, unlike Connect and Answer, which take DivaCallTypes, so an
        /// enum value must be cast: (int)DivaCallTypes.DivaCallType_Fax passes 1. All three
        /// arguments are optional. A call with none passes 0, an empty string and 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(7)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes WaitForCall([System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int) (0)))] int CallType, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue("")][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string NumberFilter, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MaxSecondsToWait);
        
        /// <summary>
        /// Filename is marshalled as a BSTR. Format defaults to DivaAudioFmt.DivaAudioDefault, so a
        /// one-argument call relies on that default instead of naming the file's format.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(8)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendVoiceFile([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string Filename, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaAudioFmt.DivaAudioDefault)] DivaAudioFmt Format);
        
        /// <summary>
        /// All file names go in the single BSTR Filenames rather than an array. How that string is
        /// split is left to the COM component, since this binding has no body. Format defaults as
        /// in SendVoiceFile.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(9)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendVoiceFiles([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string Filenames, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaAudioFmt.DivaAudioDefault)] DivaAudioFmt Format);
        
        /// <summary>
        /// Extends SendVoiceFiles with a TonesToReturn string and an out VARIANT, DetectedTone,
        /// that holds a value for the caller once the call returns. Format, Continous and
        /// MaxSeconds come after the out parameter and are optional, so named arguments are the
        /// easiest way to set, say, MaxSeconds alone. Continous is an int, so a bool argument does
        /// not compile.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(10)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendVoiceFilesEx([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string Filenames, [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string TonesToReturn, [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] [Optional()] [DefaultParameterValue(((int)(0)))] out object DetectedTone, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaAudioFmt.DivaAudioDefault)] DivaAudioFmt Format, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int) (0)))] int Continous, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MaxSeconds);
        
        /// <summary>
        /// Returns void, so unlike most members here it gives the caller no status. MaxSeconds is
        /// required and passed straight through as an int.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(14)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void WaitAsyncComplete(int MaxSeconds);
        
        /// <summary>
        /// MaxDigits is the only required argument. The collected digits come back in the out
        /// VARIANT Digits. Named arguments let a caller set DigitsToReturn without restating
        /// MaxTime and MaxSilence, which default to 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(15)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes GetDigits([System.Runtime.InteropServices.InAttribute()] int MaxDigits, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MaxTime, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MaxSilence, [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] [Optional()] [DefaultParameterValue(((int)(0)))] out object Digits, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] [Optional()] [DefaultParameterValue("")] string DigitsToReturn);
        
        /// <summary>
        /// The digits go over as one BSTR. Any checking of the characters happens in the COM
        /// component, because this declaration has no managed body.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(16)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendDigits([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string Digits);
        
        /// <summary>
        /// Both arguments are required. Duration is a plain int whose unit is set by the component.
        /// StopTone below is the void call for ending a tone.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(17)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendTone([System.Runtime.InteropServices.InAttribute()] DivaTones Tone, [System.Runtime.InteropServices.InAttribute()] int Duration);
        
        /// <summary>
        /// Returns void, unlike StopSending and StopRecording, so a caller cannot learn from this
        /// call whether anything was stopped.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(18)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void StopTone();
        
        /// <summary>
        /// Returns a DivaResultCodes, so the outcome can be checked. Which running operations it
        /// ends is decided by the COM component.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(19)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes StopSending();
        
        /// <summary>
        /// Only Filename is required. When the rest are omitted the call passes DivaAudioDefault,
        /// 0, 0 and an empty DigitsToReturn. The format parameter is named FileFormat here but
        /// Format in SendVoiceFile, which matters for calls using named arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(20)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes RecordVoiceFile([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string Filename, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaAudioFmt.DivaAudioDefault)] DivaAudioFmt FileFormat, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MaxSeconds, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MaxSilence, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)][Optional()] [DefaultParameterValue("")] string DigitsToReturn);
        
        /// <summary>
        /// Takes no arguments and reports the component's outcome through DivaResultCodes, so a
        /// failed stop can be detected, unlike with StopTone.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(21)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes StopRecording();
        
        /// <summary>
        /// Both arguments are optional; omitting them passes
        /// DivaListenServices.DivaListenServiceAll and an empty NumberFilter. NumberFilter is a
        /// BSTR as in WaitForCall, but the selector here is typed as DivaListenServices, not a
        /// plain int.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(22)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Listen([System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaListenServices.DivaListenServiceAll)] DivaListenServices ServiceType, [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] [Optional()] [DefaultParameterValue("")] string NumberFilter);
        
        /// <summary>
        /// CallType defaults to DivaCallTypes.DivaCallType_Voice, value 0, so answering with no
        /// argument passes 0. Passing another member, such as DivaCallType_Fax, sends 1 instead.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(24)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Answer([System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaCallTypes.DivaCallType_Voice)] DivaCallTypes CallType);
        
        /// <summary>
        /// Takes no arguments and reports only through the returned DivaResultCodes. Late-bound
        /// callers reach it as DispId 26.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(26)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Alert();
        
        /// <summary>
        /// Reason defaults to DivaRejectCode.DivaRejectNormalCallClearing. DivaRejectCode is a
        /// separate enum from DivaDiscReason below, so a value of one cannot be passed for the
        /// other without a cast.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(27)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Reject([System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaRejectCode.DivaRejectNormalCallClearing)] DivaRejectCode Reason);
        
        /// <summary>
        /// Returns void and takes no arguments, so there is no status to check. It is separate from
        /// ClearDetectedTones; calling one does not invoke the other through this binding.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(31)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void ClearDetectedDigits();
        
        /// <summary>
        /// File is one BSTR. Format defaults to DivaFaxFmt.DivaFaxFmtAutodetect, so omitting it
        /// passes the autodetect value rather than a fixed format.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(58)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendFax([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string File, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaFaxFmt.DivaFaxFmtAutodetect)] DivaFaxFmt Format);
        
        /// <summary>
        /// The plural form takes every file name in the single BSTR Files. It has the same
        /// DivaFaxFmtAutodetect default as SendFax.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(59)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendFaxes([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string Files, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaFaxFmt.DivaFaxFmtAutodetect)] DivaFaxFmt Format);
        
        /// <summary>
        /// File names the target as a BSTR. Format defaults to DivaFaxFmtAutodetect, as for
        /// sending, and both sending and receiving return DivaResultCodes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(60)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes ReceiveFax([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string File, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaFaxFmt.DivaFaxFmtAutodetect)] DivaFaxFmt Format);
        
        /// <summary>
        /// Shares its default, DivaCallType_Voice, with Connect and Answer. Calling it with no
        /// argument therefore passes 0 explicitly; it does not leave the argument out.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(61)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SetCallType([System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaCallTypes.DivaCallType_Voice)] DivaCallTypes CallType);
        
        /// <summary>
        /// DestinationNumber is required. MaxSecondsToWait is optional and passes 0 when omitted,
        /// the same default WaitForCall uses for its wait.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(62)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes BlindCallTransfer([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string DestinationNumber, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MaxSecondsToWait);
        
        /// <summary>
        /// Takes no arguments. Retrieve below is the paired call, and both report only through
        /// DivaResultCodes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(63)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Hold();
        
        /// <summary>
        /// Paired with Hold and also argument-free. It returns the component's DivaResultCodes, so
        /// a failed retrieve can be detected.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(64)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Retrieve();
        
        /// <summary>
        /// pData is a ref VARIANT marked In, so C# needs an object variable to pass by reference,
        /// for example object buf = bytes; SendData(bytes.Length, ref buf). DataLength travels
        /// separately and is not derived from pData, so keeping the two consistent is up to the
        /// caller. Handle is optional and passes 0 when omitted.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(65)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendData([System.Runtime.InteropServices.InAttribute()] int DataLength, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] ref object pData, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int Handle);
        
        /// <summary>
        /// DataLength is passed as the requested size. The data returns in the out VARIANT pData
        /// and a count in pLengthReceived, so read the count instead of assuming DataLength.
        /// MinReceived and MaxSeconds are optional and pass 0 when omitted.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(66)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes ReceiveData([System.Runtime.InteropServices.InAttribute()] int DataLength, [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] out object pData, out int pLengthReceived, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MinReceived, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MaxSeconds);
        
        /// <summary>
        /// The byte arrives boxed in a VARIANT, so the caller must unbox or convert the returned
        /// object. The parameter has no In or Out attribute, but the out keyword alone makes it
        /// output-only.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(70)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes ReceiveDataByte([System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] out object DataByte, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int) (0)))] int MaxSeconds);
        
        /// <summary>
        /// Unlike ReceiveDataByte, the outgoing byte is a plain byte, not a VARIANT. bSendImmediate
        /// defaults to 1, so a one-argument call passes 1 rather than 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(71)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendDataByte([System.Runtime.InteropServices.InAttribute()] byte DataByte, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(1)))] int bSendImmediate);
        
        /// <summary>
        /// Setter half of a property exposed as two methods that share DispId 75. IDispatch tells
        /// them apart by the kind of invocation, not by the number, so both must keep the same
        /// DispId. The value goes in as a ref VARIANT held in an object variable.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(75)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void set_X25NCPI([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] ref object pVal);
        
        /// <summary>
        /// Getter half of DispId 75. It returns the value as a VARIANT converted to object, so
        /// callers cast the result to the type they expect.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(75)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)]
        public extern virtual object get_X25NCPI();
        
        /// <summary>
        /// SecondCall is typed object and marshalled as an IUnknown pointer, so the compiler cannot
        /// check what kind of object is passed. Mistakes surface only as a DivaResultCodes or a COM
        /// error at run time.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(77)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes InterConnect([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)] object SecondCall);
        
        /// <summary>
        /// bDisconnect is a required int, not a bool, so a bool argument does not compile and an
        /// integer must be passed.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(78)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes InterDisconnect([System.Runtime.InteropServices.InAttribute()] int bDisconnect);
        
        /// <summary>
        /// Type selects the property through DivaCPT. pValue is a ref VARIANT, so the value's
        /// runtime type travels with it; box the value in an object variable to pass it by
        /// reference.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(85)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SetCallProperty([System.Runtime.InteropServices.InAttribute()] DivaCPT Type, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] ref object pValue);
        
        /// <summary>
        /// Mirrors SetCallProperty with the same DivaCPT selector. The value comes back in an out
        /// VARIANT that the caller casts to the expected type.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(86)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes GetCallProperty([System.Runtime.InteropServices.InAttribute()] DivaCPT Type, [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] out object pValue);
        
        /// <summary>
        /// ProviderName goes as a BSTR, pId as a ref VARIANT and Mode as a DivaAudioProviderMode,
        /// and all three are required. DisconnectAudioProvider takes the same name and mode but no
        /// id.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(87)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes ConnectAudioProvider([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string ProviderName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] ref object pId, [System.Runtime.InteropServices.InAttribute()] DivaAudioProviderMode Mode);
        
        /// <summary>
        /// Takes the same ProviderName and Mode parameters as ConnectAudioProvider. The id VARIANT
        /// is not part of this call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(88)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes DisconnectAudioProvider([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string ProviderName, [System.Runtime.InteropServices.InAttribute()] DivaAudioProviderMode Mode);
        
        /// <summary>
        /// Like ReceiveData but with a leading DivaAudioFmt. Data arrives in the out VARIANT pData
        /// and the count in pLengthReceived. Only MaxSeconds is optional, passing 0 when omitted.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(89)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes ReceiveAudio([System.Runtime.InteropServices.InAttribute()] DivaAudioFmt Format, [System.Runtime.InteropServices.InAttribute()] int DataLength, [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] out object pData, out int pLengthReceived, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(0)))] int MaxSeconds);
        
        /// <summary>
        /// Counterpart to ReceiveAudio. DataLength is passed apart from the ref VARIANT pData and
        /// is not derived from it, so the caller must keep the two consistent.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(90)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendAudio([System.Runtime.InteropServices.InAttribute()] DivaAudioFmt Format, [System.Runtime.InteropServices.InAttribute()] int DataLength, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.Struct)] ref object pData);
        
        /// <summary>
        /// ConsultationCall is passed as an IUnknown pointer. CompleteSupervisedCallTransfer takes
        /// a parameter of the same name and marshalling.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(102)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SetupSupervisedCallTransfer([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)] object ConsultationCall);
        
        /// <summary>
        /// Takes a ConsultationCall object marshalled as IUnknown, like
        /// SetupSupervisedCallTransfer. The compiler cannot check the object's type.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(103)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes CompleteSupervisedCallTransfer([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)] object ConsultationCall);
        
        /// <summary>
        /// Returns void with no arguments, so there is no status to check after clearing.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(106)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void ClearDetectedTones();
        
        /// <summary>
        /// MinDuration is required. Omitted arguments pass MinSNR 20, MinLevel -30, MaxAM 1 and
        /// MaxFM 1, so EnableSingleToneDetector(100) sends (100, 20, -30, 1, 1). The unit of each
        /// value is defined by the component.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(107)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes EnableSingleToneDetector([System.Runtime.InteropServices.InAttribute()] int MinDuration, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(20)))] int MinSNR, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(-30)))] int MinLevel, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(1)))] int MaxAM, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(1)))] int MaxFM);
        
        /// <summary>
        /// Shares MinDuration, MinSNR and MinLevel, and their defaults, with the single-tone form,
        /// then takes MaxDiffHighToLow and MaxDiffLowToHigh, both defaulting to 10.
        /// EnableDualToneDetector(100) sends (100, 20, -30, 10, 10).
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(108)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes EnableDualToneDetector([System.Runtime.InteropServices.InAttribute()] int MinDuration, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(20)))] int MinSNR, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(-30)))] int MinLevel, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(10)))] int MaxDiffHighToLow, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(10)))] int MaxDiffLowToHigh);
        
        /// <summary>
        /// Takes no arguments, so it names neither the single nor the dual form. It reports through
        /// DivaResultCodes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(109)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes DisableToneDetector();
        
        /// <summary>
        /// Returns an IUnknown pointer as object rather than a DivaResultCodes. The caller must
        /// cast it to the interface it expects, because the binding gives it no static type.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(110)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)]
        public extern virtual object GetToneDetectorResult();
        
        /// <summary>
        /// All three parameters are optional, defaulting to 3000, 5000 and 300.
        /// EnableAMD(MaxHumanTalkerTime: 4000) sends (3000, 4000, 300), which shows how a named
        /// argument keeps the other defaults.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(114)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes EnableAMD([System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(3000)))] int MaxInitialSilence, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(5000)))] int MaxHumanTalkerTime, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int)(300)))] int MaxInterSpeakerTimeout);
        
        /// <summary>
        /// Takes no arguments and reports through DivaResultCodes; its DispId 115 follows
        /// EnableAMD's 114.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(115)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes DisableAMD();
    }
    
    /// <summary>
    /// The DivaCallStates enumeration.
    /// </summary>
    public enum DivaCallStates
    {
        
        /// <summary>
        /// The DivaCallState_Idle constant.
        /// </summary>
        DivaCallState_Idle = 0,
        
        /// <summary>
        /// The DivaCallState_Listening constant.
        /// </summary>
        DivaCallState_Listening = 1,
        
        /// <summary>
        /// The DivaCallState_Connecting constant.
        /// </summary>
        DivaCallState_Connecting = 2,
        
        /// <summary>
        /// The DivaCallState_Ringing constant.
        /// </summary>
        DivaCallState_Ringing = 3,
        
        /// <summary>
        /// The DivaCallState_Offering constant.
        /// </summary>
        DivaCallState_Offering = 4,
        
        /// <summary>
        /// The DivaCallState_Alerting constant.
        /// </summary>
        DivaCallState_Alerting = 5,
        
        /// <summary>
        /// The DivaCallState_Connected constant.
        /// </summary>
        DivaCallState_Connected = 6,
        
        /// <summary>
        /// The DivaCallState_OnHold constant.
        /// </summary>
        DivaCallState_OnHold = 7,
        
        /// <summary>
        /// The DivaCallState_Disconnecting constant.
        /// </summary>
        DivaCallState_Disconnecting = 8,
        
        /// <summary>
        /// The DivaCallState_Disconnected constant.
        /// </summary>
        DivaCallState_Disconnected = 9,
        
        /// <summary>
        /// The DivaCallState_Proceeding constant.
        /// </summary>
        DivaCallState_Proceeding = 10,
    }
    
    /// <summary>
    /// The DivaCallTypes enumeration.
    /// </summary>
    public enum DivaCallTypes
    {
        
        /// <summary>
        /// The DivaCallType_Voice constant.
        /// </summary>
        DivaCallType_Voice = 0,
        /// <summary>
        /// divaCallVoice is a second name for value 0, not a new call type. Passing either name
        /// gives Connect, Answer or SetCallType the same argument, and Enum.ToString on 0 may
        /// return either name.
        /// </summary>
        divaCallVoice = DivaCallType_Voice,
        
        /// <summary>
        /// The DivaCallType_Fax constant.
        /// </summary>
        DivaCallType_Fax = 1,
        
        /// <summary>
        /// The DivaCallType_Modem constant.
        /// </summary>
        DivaCallType_Modem = 2,
        
        /// <summary>
        /// The DivaCallType_DigitalData constant.
        /// </summary>
        DivaCallType_DigitalData = 3,
        
        /// <summary>
        /// The DivaCallType_X75 constant.
        /// </summary>
        DivaCallType_X75 = 4,
        
        /// <summary>
        /// The DivaCallType_V120 constant.
        /// </summary>
        DivaCallType_V120 = 5,
        
        /// <summary>
        /// The DivaCallType_GSM constant.
        /// </summary>
        DivaCallType_GSM = 6,
        
        /// <summary>
        /// The DivaCallType_VoIP constant.
        /// </summary>
        DivaCallType_VoIP = 7,
        
        /// <summary>
        /// The DivaCallType_X25 constant.
        /// </summary>
        DivaCallType_X25 = 8,
        
        /// <summary>
        /// The DivaCallType_AutoDetect constant.
        /// </summary>
        DivaCallType_AutoDetect = 9,
    }
    
    /// <summary>
    /// The DivaConfMemberRights enumeration.
    /// </summary>
    public enum DivaConfMemberRights
    {
        
        /// <summary>
        /// The DivaConfMemberRightSpeak constant.
        /// </summary>
        DivaConfMemberRightSpeak = 1,
        
        /// <summary>
        /// The DivaConfMemberRightListen constant.
        /// </summary>
        DivaConfMemberRightListen = 2,
        
        /// <summary>
        /// The DivaConfMemberRightSpeakListen constant.
        /// </summary>
        DivaConfMemberRightSpeakListen = 3,
    }
    
    /// <summary>
    /// The DivaConferenceClass coclass.
    /// </summary>
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("DIVASDKLib._IDivaConferenceEvents\0\0")]
    [System.Runtime.InteropServices.GuidAttribute("B50EF427-3F51-4208-A61C-A3DCAA39CE61")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial class DivaConferenceClass : DivaConference, IDivaConference, _IDivaConferenceEvents_Event
    {
        
        // Methods:
        [System.Runtime.InteropServices.DispIdAttribute(((int)(1)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Add([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)] object NewMember, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaConfMemberRights.DivaConfMemberRightSpeakListen)] DivaConfMemberRights Rights);
        
        /// <summary>
        /// The parameter is named NewMember even though it identifies an existing member, so
        /// named-argument calls must still write NewMember:. It is marshalled as IUnknown, like the
        /// other member methods.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(2)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Remove([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)] object NewMember);
        
        /// <summary>
        /// Rights is required here, unlike Add, where it defaults to
        /// DivaConfMemberRightSpeakListen. The values 1 and 2 combine to 3, so Speak | Listen
        /// equals SpeakListen numerically, even though the enum carries no Flags attribute.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SetRights([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)] object NewMember, [System.Runtime.InteropServices.InAttribute()] DivaConfMemberRights Rights);
        
        /// <summary>
        /// bDisconnect is optional and passes 0 when omitted. It is an int, so a bool argument does
        /// not compile.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes Clear([System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int) (0)))] int bDisconnect);
        
        /// <summary>
        /// Returns int, not bool, so C# needs an explicit comparison. Using the result directly as
        /// an if condition will not compile.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(6)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual int IsMaster([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)] object Member);
        
        /// <summary>
        /// Has the same int return as IsMaster, so it also needs an explicit comparison in
        /// conditions. The member is passed as an IUnknown pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(7)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual int IsMember([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)] object Member);
        
        /// <summary>
        /// Takes one IUnknown member argument and returns DivaResultCodes. IsMaster is the query
        /// that reads the master back.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(8)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SetMaster([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.IUnknown)] object NewMember);
        
        /// <summary>
        /// Same parameters as DivaCallClass.SendVoiceFile, but under DispId 9 instead of 8, because
        /// dispatch ids are scoped to each interface. Numbers from one class must not be copied
        /// into the other.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(9)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendVoiceFile([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string Filename, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaAudioFmt.DivaAudioDefault)] DivaAudioFmt Format);
        
        /// <summary>
        /// Differs from the call class's SendVoiceFiles by adding optional Continous and
        /// MaxSeconds, both passing 0 when omitted. Code moved between the two classes must adjust
        /// its argument lists.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(10)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes SendVoiceFiles([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string Filenames, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaAudioFmt.DivaAudioDefault)] DivaAudioFmt Format, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int) (0)))] int Continous, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int) (0)))] int MaxSeconds);
        
        /// <summary>
        /// Returns DivaResultCodes like the call class's StopSending, but it sits under DispId 11
        /// of this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(11)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes StopSending();
        
        /// <summary>
        /// Shorter than the call version: only FileFormat and MaxSeconds follow Filename, with no
        /// MaxSilence or DigitsToReturn. Both default to DivaAudioDefault and 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(12)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes RecordVoiceFile([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAsAttribute(UnmanagedType.BStr)] string Filename, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(DivaAudioFmt.DivaAudioDefault)] DivaAudioFmt FileFormat, [System.Runtime.InteropServices.InAttribute()] [Optional()] [DefaultParameterValue(((int) (0)))] int MaxSeconds);
        
        /// <summary>
        /// Takes no arguments and returns DivaResultCodes; late-bound callers reach it as DispId
        /// 13.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(13)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual DivaResultCodes StopRecording();
    }
    
    /// <summary>
    /// The DivaDeviceAnalogStatus enumeration.
    /// </summary>
    public enum DivaDeviceAnalogStatus
    {
        
        /// <summary>
        /// The AnalogNotSupported constant.
        /// </summary>
        AnalogNotSupported = -2147483648,
        
        /// <summary>
        /// The AnalogLineDown constant.
        /// </summary>
        AnalogLineDown = 0,
        
        /// <summary>
        /// The AnalogLineOffHook constant.
        /// </summary>
        AnalogLineOffHook = 1,
        
        /// <summary>
        /// The AnalogLineIdle constant.
        /// </summary>
        AnalogLineIdle = 2,
        
        /// <summary>
        /// The AnalogLineRing constant.
        /// </summary>
        AnalogLineRing = 3,
        
        /// <summary>
        /// The AnalogLinePolarityReverse constant.
        /// </summary>
        AnalogLinePolarityReverse = 4,
    }
    
    /// <summary>
    /// The DivaDeviceClass coclass.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("AF9C8615-10D9-46CC-AFAA-5A90ACF90148")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial class DivaDeviceClass : DivaDevice, IDivaDevice
    {
        
        // Methods:
        [System.Runtime.InteropServices.DispIdAttribute(((int)(23)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void SetServiceState(int bEnable, ref DivaResultCodes pResult);
    }
    
    /// <summary>
    /// The DivaDeviceLayer1Status enumeration.
    /// </summary>
    public enum DivaDeviceLayer1Status
    {
        
        /// <summary>
        /// The L1NotSupported constant.
        /// </summary>
        L1NotSupported = -2147483648,
        
        /// <summary>
        /// The L1Down constant.
        /// </summary>
        L1Down = 0,
        
        /// <summary>
        /// The L1Up constant.
        /// </summary>
        L1Up = 1,
        
        /// <summary>
        /// The L1SyncLost constant.
        /// </summary>
        L1SyncLost = 2,
        
        /// <summary>
        /// The L1Synchronized constant.
        /// </summary>
        L1Synchronized = 3,
    }
    
    /// <summary>
    /// The DivaDeviceLayer2Status enumeration.
    /// </summary>
    public enum DivaDeviceLayer2Status
    {
        
        /// <summary>
        /// The L2NotSupported constant.
        /// </summary>
        L2NotSupported = -2147483648,
        
        /// <summary>
        /// The L2Down constant.
        /// </summary>
        L2Down = 0,
        
        /// <summary>
        /// The L2Up constant.
        /// </summary>
        L2Up = 1,
        
        /// <summary>
        /// The L2Closing constant.
        /// </summary>
        L2Closing = 2,
        
        /// <summary>
        /// The L2Activating constant.
        /// </summary>
        L2Activating = 3,
        
        /// <summary>
        /// The L2Initializing constant.
        /// </summary>
        L2Initializing = 4,
    }
    
    /// <summary>
    /// The DivaDiscReason enumeration.
    /// </summary>
    public enum DivaDiscReason
    {
        
        /// <summary>
        /// The DivaDiscReasonUnspecified constant.
        /// </summary>
        DivaDiscReasonUnspecified = 1,
        
        /// <summary>
        /// The DivaDiscReasonNormalClearing constant.
        /// </summary>
        DivaDiscReasonNormalClearing = 2,
        
        /// <summary>
        /// The DivaDiscReasonUserInitiated constant.
        /// </summary>
        DivaDiscReasonUserInitiated = 3,
        
        /// <summary>
        /// The DivaDiscReasonBusy constant.
        /// </summary>
        DivaDiscReasonBusy = 4,
        
        /// <summary>
        /// The DivaDiscReasonReject constant.
        /// </summary>
        DivaDiscReasonReject = 5,
        
        /// <summary>
        /// The DivaDiscReasonNoAnswer constant.
        /// </summary>
        DivaDiscReasonNoAnswer = 6,
        
        /// <summary>
        /// The DivaDiscReasonCableError constant.
        /// </summary>
        DivaDiscReasonCableError = 7,
        
        /// <summary>
        /// The DivaDiscReasonUnknownNumber constant.
        /// </summary>
        DivaDiscReasonUnknownNumber = 8,
        
        /// <summary>
        /// The DivaDiscReasonInvalidNumber constant.
        /// </summary>
        DivaDiscReasonInvalidNumber = 9,
        
        /// <summary>
        /// The DivaDiscReasonNumberChanged constant.
        /// </summary>
        DivaDiscReasonNumberChanged = 10,
        
        /// <summary>
        /// The DivaDiscReasonIncompatibleDest constant.
        /// </summary>
        DivaDiscReasonIncompatibleDest = 11,
        
        /// <summary>
        /// The DivaDiscReasonNoResource constant.
        /// </summary>
        DivaDiscReasonNoResource = 12,
        
        /// <summary>
        /// The DivaDiscReasonNoDataChannel constant.
        /// </summary>
        DivaDiscReasonNoDataChannel = 13,
        
        /// <summary>
        /// The DivaDiscReasonNoFaxDevice constant.
        /// </summary>
        DivaDiscReasonNoFaxDevice = 14,
        
        /// <summary>
        /// The DivaDiscReasonFaxTrainingFailed constant.
        /// </summary>
        DivaDiscReasonFaxTrainingFailed = 15,
        
        /// <summary>
        /// The DivaDiscReasonFaxLocalAbort constant.
        /// </summary>
        DivaDiscReasonFaxLocalAbort = 16,
        
        /// <summary>
        /// The DivaDiscReasonFaxRemoteAbort constant.
        /// </summary>
        DivaDiscReasonFaxRemoteAbort = 17,
        
        /// <summary>
        /// The DivaDiscReasonModemNegFailed constant.
        /// </summary>
        DivaDiscReasonModemNegFailed = 18,
        
        /// <summary>
        /// The DivaDiscReasonModemNoAnswer constant.
        /// </summary>
        DivaDiscReasonModemNoAnswer = 19,
        
        /// <summary>
        /// The DivaDiscReasonModemCarrierLost constant.
        /// </summary>
        DivaDiscReasonModemCarrierLost = 20,
        
        /// <summary>
        /// The DivaDiscReasonIllegalData constant.
        /// </summary>
        DivaDiscReasonIllegalData = 21,
        
        /// <summary>
        /// The DivaDiscReasonFileAccess constant.
        /// </summary>
        DivaDiscReasonFileAccess = 22,
        
        /// <summary>
        /// The DivaDiscReasonFaxPartialErrors constant.
        /// </summary>
        DivaDiscReasonFaxPartialErrors = 23,
        
        /// <summary>
        /// The DivaDiscReasonFaxSecureNotSupported constant.
        /// </summary>
        DivaDiscReasonFaxSecureNotSupported = 24,
        /// <summary>
        /// These names reuse existing values: divaDiscUserReject is 5, divaDiscUserBusy is 4 and
        /// divaDiscResourceSendingLocalReject is 12. Because values are shared, a switch with both
        /// DivaDiscReasonReject and divaDiscUserReject as case labels does not compile, and
        /// ToString on 5 may return either name.
        /// </summary>
        divaDiscUserReject = DivaDiscReasonReject, divaDiscUserBusy = DivaDiscReasonBusy, divaDiscResourceSendingLocalReject = DivaDiscReasonNoResource,
        /// <summary>
        /// divaDiscResourceFailureLocalSide equals DivaDiscReasonNoDataChannel, 13, and
        /// divaDiscLineSideDisconnect equals DivaDiscReasonCableError, 7. Comparisons by value
        /// treat each pair as one reason.
        /// </summary>
        divaDiscResourceFailureLocalSide = DivaDiscReasonNoDataChannel, divaDiscLineSideDisconnect = DivaDiscReasonCableError,
        /// <summary>
        /// divaDiscTransmissionError aliases DivaDiscReasonIllegalData, 21. divaDiscDisplayGone =
        /// 25 is a distinct value, one past the highest named reason, 24, and it is the only name
        /// in this group that adds a new value.
        /// </summary>
        divaDiscTransmissionError = DivaDiscReasonIllegalData, divaDiscDisplayGone = 25,
    }
}
