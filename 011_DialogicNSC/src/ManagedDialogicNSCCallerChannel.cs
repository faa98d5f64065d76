namespace DialogicNSC
{
  using System.Runtime.InteropServices;
  using CommonCaller.CallerObjects;

  /// <summary>
  /// The rest of the managed caller: it pins its callbacks for the native caller of its channel,
  /// and starts a recognition with the grammar that PrepareRecognition loaded.
  /// </summary>
  public partial class ManagedDialogicNSCCaller
  {
    public unsafe ManagedDialogicNSCCaller(int channelNumber)
    {
      m_channelNumber = channelNumber;
      OnDetectedUserResponseDelegate onDetectedUserResponse = OnDetectedUserResponse_Managed;
      OnCallConnectedDelegate onCallConnected = OnCallConnected_Managed;
      OnCallDisConnectedDelegate onCallDisConnected = OnCallDisConnected_Managed;
      OnVoiceStreamedDelegate onVoiceStreamed = OnVoiceStreamed_Managed;
      OnRecordVoiceEndedDelegate onRecordVoiceEnded = OnRecordVoiceEnded_Managed;
      OnCallInitiatedErrorDelegate onCallInitiatedError = OnCallInitiatedError_Managed;
      OnRecognitionCompletedDelegate onRecognitionCompleted = OnRecognitionCompleted_Managed;
      OnDetectedUserResponseDelegate_handle = GCHandle.Alloc(onDetectedUserResponse);
      OnCallConnectedDelegate_handle = GCHandle.Alloc(onCallConnected);
      OnCallDisConnectedDelegate_handle = GCHandle.Alloc(onCallDisConnected);
      OnVoiceStreamedDelegate_handle = GCHandle.Alloc(onVoiceStreamed);
      OnRecordVoiceEndedDelegate_handle = GCHandle.Alloc(onRecordVoiceEnded);
      OnCallInitiatedErrorDelegate_handle = GCHandle.Alloc(onCallInitiatedError);
      OnRecognitionCompletedDelegate_handle = GCHandle.Alloc(onRecognitionCompleted);
      ipOnDetectedUserResponseDelegate = Marshal.GetFunctionPointerForDelegate(onDetectedUserResponse);
      ipOnCallConnectedDelegate = Marshal.GetFunctionPointerForDelegate(onCallConnected);
      ipOnCallDisConnectedDelegate = Marshal.GetFunctionPointerForDelegate(onCallDisConnected);
      ipOnVoiceStreamedDelegate = Marshal.GetFunctionPointerForDelegate(onVoiceStreamed);
      ipOnRecordVoiceEndedDelegate = Marshal.GetFunctionPointerForDelegate(onRecordVoiceEnded);
      ipOnCallInitiatedErrorDelegate = Marshal.GetFunctionPointerForDelegate(onCallInitiatedError);
      ipOnRecognitionCompletedDelegate = Marshal.GetFunctionPointerForDelegate(onRecognitionCompleted);
      m_umCaller = NewDialogicNSCCaller(m_channelNumber, ipOnDetectedUserResponseDelegate, ipOnCallConnectedDelegate,
        ipOnCallDisConnectedDelegate, ipOnVoiceStreamedDelegate, ipOnRecordVoiceEndedDelegate, ipOnCallInitiatedErrorDelegate,
        ipOnRecognitionCompletedDelegate);
    }

    /// <summary>
    /// A tone the caller pressed arrives as its character code.
    /// </summary>
    public void OnDetectedUserResponse_Managed(int t)
    {
      m_Owner.OnDetectedUserResponse(this, UserReponseType.DTMF, ((char)t).ToString());
    }

    public unsafe virtual void ExecuteAction(RecognizeSpeechAction action)
    {
      RecognizeSpeech(m_umCaller, action.Parameters.NoInputTimeout);
    }
  }
}
