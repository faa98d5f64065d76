/*
 * Wraps a native caller object behind the ICallerHandler interface. It turns each call action into
 * a call on the native caller, and turns native events back into notifications on the owning
 * CallHost. Actions arrive through ExecuteAction(CallerAction), which hands dispatch to the
 * action. The typed overloads copy their string arguments into unmanaged ANSI memory only for the
 * length of the native call. The *_Managed methods take the int or string an event carries and
 * forward a result to m_Owner, so SetOwner has to run before any of them. End, reached through
 * Dispose, closes and deletes the native caller and frees the GCHandle fields.
 */
namespace DialogicNSC
{
  using System;
  using AbstractCaller;

  using CommonCaller.CallerObjects;
  using System.Runtime.InteropServices;
  using System.Runtime.ExceptionServices;
  using System.Security.Permissions;
  using System.Runtime.ConstrainedExecution;

  public partial class ManagedDialogicNSCCaller : ICallerHandler
  {
    /// <summary>
    /// Callback signatures: all but the recognition delegate carry a single int, while the
    /// recognition delegate carries a char pointer.
    /// </summary>
    public unsafe delegate void OnCallConnectedDelegate(int p0);
    public unsafe delegate void OnCallDisConnectedDelegate(int p0);
    public unsafe delegate void OnRecognitionCompletedDelegate(char* p0);
    public unsafe delegate void OnVoiceStreamedDelegate(int p0);
    public unsafe delegate void OnRecordVoiceEndedDelegate(int p0);
    public unsafe delegate void OnCallInitiatedErrorDelegate(int p0);
    public unsafe delegate void OnDetectedUserResponseDelegate(int p0);
    /// <summary>
    /// End frees each of these handles, but only if it is allocated. A default-constructed instance
    /// leaves all of them unallocated, so End skips them.
    /// </summary>
    GCHandle OnDetectedUserResponseDelegate_handle;
    GCHandle OnCallConnectedDelegate_handle;
    GCHandle OnCallDisConnectedDelegate_handle;
    GCHandle OnVoiceStreamedDelegate_handle;
    GCHandle OnRecordVoiceEndedDelegate_handle;
    GCHandle OnCallInitiatedErrorDelegate_handle;
    GCHandle OnRecognitionCompletedDelegate_handle;
    IntPtr ipOnDetectedUserResponseDelegate;
    IntPtr ipOnCallConnectedDelegate;
    IntPtr ipOnCallDisConnectedDelegate;
    IntPtr ipOnVoiceStreamedDelegate;
    IntPtr ipOnRecordVoiceEndedDelegate;
    IntPtr ipOnCallInitiatedErrorDelegate;
    IntPtr ipOnRecognitionCompletedDelegate;
    private int m_channelNumber;
    /// <summary>
    /// Passed to every native action and to the Open and Close calls. End deletes it and sets it to
    /// null, so a later End leaves the native side alone.
    /// </summary>
    private unsafe UMDialogicNSCCaller* m_umCaller;
    /// <summary>
    /// Set by SetOwner. Every *_Managed method and the PlayAudio overload dereference it, so it
    /// must be set before they run.
    /// </summary>
    private CallHost m_Owner;

    /// <summary>
    /// Leaves m_umCaller null and every GCHandle unallocated, so End on such an instance does no
    /// native work.
    /// </summary>
    public ManagedDialogicNSCCaller()
    {
    }

    /// <summary>
    /// Closes the native caller before deleting it, and frees the callback handles only after that,
    /// so no callback can arrive through a released delegate. Nulling m_umCaller stops a second End
    /// from deleting the caller again. GCHandle.Free throws InvalidOperationException on a handle
    /// that is not allocated, so each handle is freed only while it is still allocated.
    /// </summary>
    unsafe void End()
    {
      UMDialogicNSCCaller* pCaller = m_umCaller;
      if (pCaller != null)
      {
        CloseDialogicNSCCaller(pCaller);
        delete(pCaller);
        m_umCaller = null;
      }

      if (OnDetectedUserResponseDelegate_handle.IsAllocated) OnDetectedUserResponseDelegate_handle.Free();
      if (OnCallConnectedDelegate_handle.IsAllocated) OnCallConnectedDelegate_handle.Free();
      if (OnCallDisConnectedDelegate_handle.IsAllocated) OnCallDisConnectedDelegate_handle.Free();
      if (OnVoiceStreamedDelegate_handle.IsAllocated) OnVoiceStreamedDelegate_handle.Free();
      if (OnRecordVoiceEndedDelegate_handle.IsAllocated) OnRecordVoiceEndedDelegate_handle.Free();
      if (OnCallInitiatedErrorDelegate_handle.IsAllocated) OnCallInitiatedErrorDelegate_handle.Free();
      if (OnRecognitionCompletedDelegate_handle.IsAllocated) OnRecognitionCompletedDelegate_handle.Free();
    }

    public unsafe virtual void ExecuteAction(PrepareRecognitionAction action)
    {
      // Both pointers start null so the finally block can free whatever was allocated. FreeHGlobal
      // on a zero pointer does nothing, and StringToHGlobalAnsi returns zero for a null string.
      sbyte* pchGrammarFile = null;
      sbyte* pstrDialect = null;
      try
      {
        IntPtr icsGrammarFile = Marshal.StringToHGlobalAnsi(action.GrammarFile);
        pchGrammarFile = (sbyte*)icsGrammarFile.ToPointer();
        IntPtr icsDialect = Marshal.StringToHGlobalAnsi(action.Dialect);
        pstrDialect = (sbyte*)icsDialect.ToPointer();
        PrepareRecognition(m_umCaller, pchGrammarFile, pstrDialect);
      }
      finally
      {
        Marshal.FreeHGlobal((IntPtr)pchGrammarFile);
        Marshal.FreeHGlobal((IntPtr)pstrDialect);
      }
    }

    public unsafe virtual void ExecuteAction(DisconnectAction action)
    {
      // The status is set before the drop, so OnCallDisConnected_Managed(0) sees
      // IDC_CS_CALLDISCONNECTED and reports IDC_DAR_SUCCESSFULLYDISCONNECTED, provided this
      // session is the owner's assigned session. Otherwise case 0 may report IDC_DAR_BUSY.
      action.AttachedCallSession.CallStatus = ECallStatus.IDC_CS_CALLDISCONNECTED;
      DropCall(m_umCaller);
      // Reports the disconnect at once with code 0 after DropCall returns.
      OnCallDisConnected_Managed(0);
    }

    public unsafe virtual void ExecuteAction(RecordVoiceAction action)
    {

      // The stop digits become a bit mask, so "#1" gives 4096 | 2 = 4098. MaxSeconds is passed
      // through unchanged.
      ushort ush_digitsflags = ConvertStringDigitsToFlags(action.DigitsToStop);
      int m_iSeconds = action.MaxSeconds;

      sbyte* RecordFile = null;
      // The ANSI copy lives only across the StartRecord call and is freed as soon as that call
      // returns.
      IntPtr icsRecordFile = Marshal.StringToHGlobalAnsi(action.RecordFilePath);
      RecordFile = (sbyte*)icsRecordFile.ToPointer();

      StartRecord(m_umCaller, RecordFile, ush_digitsflags, m_iSeconds);
      Marshal.FreeHGlobal((IntPtr)RecordFile);
    }
    public unsafe virtual void ExecuteAction(SendDTMFAction action)
    {
      sbyte* chDigitsToSend = null;
      IntPtr icsDigitsToSend = Marshal.StringToHGlobalAnsi(action.DigitsToSend);
      chDigitsToSend = (sbyte*)icsDigitsToSend.ToPointer();
      SendDTMFDialogicNSC(m_umCaller, chDigitsToSend);
      Marshal.FreeHGlobal((IntPtr)chDigitsToSend);
    }

    public virtual void ExecuteAction(GetDTMFAction action)
    { }

    public unsafe virtual void ExecuteAction(PlayAudioAction action)
    {
      sbyte* WavFilePath = null;
      IntPtr icsWavFilePath = Marshal.StringToHGlobalAnsi(action.WavFilePath);
      WavFilePath = (sbyte*)icsWavFilePath.ToPointer();

      // PlayInfinite is passed as is. The owner gets OnVoicePlaying only after PlayPlayer has
      // returned and the path copy has been freed.
      bool bplayinfinite = action.PlayInfinite;

      PlayPlayer(m_umCaller, WavFilePath, bplayinfinite);
      Marshal.FreeHGlobal((IntPtr)WavFilePath);
      m_Owner.OnVoicePlaying();
    }

    public unsafe virtual void ExecuteAction(DialAction action)
    {
      sbyte* pchPhoneNumber = null;
      IntPtr icsSavePath = Marshal.StringToHGlobalAnsi(action.PhoneNumber);
      pchPhoneNumber = (sbyte*)icsSavePath.ToPointer();
      DialPhoneDialogicNSC(m_umCaller, pchPhoneNumber);
      Marshal.FreeHGlobal((IntPtr)pchPhoneNumber);
    }

    public virtual void ExecuteAction(CallerAction action)
    {
      // Hands dispatch to the action's visit method, passing this handler.
      action.visit(this);
    }

    public virtual void SetOwner(CallHost owner)
    {
      m_Owner = owner;
    }

    public unsafe virtual void StartRecordingChannel(int recordingChannel, string strRecordingFilePath)
    {
      sbyte* chSaveVoiceFile = null;
      IntPtr icsSavePath = Marshal.StringToHGlobalAnsi(strRecordingFilePath);
      chSaveVoiceFile = (sbyte*)icsSavePath.ToPointer();
      // Adds 2 to the channel number before passing it, so recordingChannel 0 goes to the native
      // call as 2.
      SaveVoice(m_umCaller, (recordingChannel + 2), chSaveVoiceFile);
      Marshal.FreeHGlobal((IntPtr)chSaveVoiceFile);
    }

    public unsafe virtual void StopPlayedAudio()
    {
      StopPlay(m_umCaller);
    }

    public virtual void StopRecording()
    {
    }

    public virtual unsafe void Terminate()
    {
      // Drops the call without changing the session status or notifying the owner, unlike the
      // DisconnectAction overload.
      DropCall(m_umCaller);
    }

    public virtual unsafe int InitHandler(object obj)
    {
      // Opens the native caller held in m_umCaller. obj is ignored and the result is always 0.
      OpenDialogicNSCCaller(m_umCaller);
      return 0;
    }

    public void OnCallConnected_Managed(int t)
    {
      m_Owner.OnCallConnected();
    }

    public void OnCallDisConnected_Managed(Int32 t)
    {
      // Maps the disconnect code. Code 0 gives SUCCESSFULLYDISCONNECTED when the session status is
      // CALLABANDONED or CALLDISCONNECTED, and BUSY otherwise. Code 1 gives BUSY and code 2 gives
      // NOANSWER. Any other code keeps IDC_DAR_NONE.
      EDialActionResult eREsult = EDialActionResult.IDC_DAR_NONE;
      switch (t)
      {
        case 0:
          {
            if (m_Owner.CallSessionAssigned.CallStatus == ECallStatus.IDC_CS_CALLABANDONED)
            {
              eREsult = EDialActionResult.IDC_DAR_SUCCESSFULLYDISCONNECTED;
            }
            else
            {
              eREsult = (m_Owner.CallSessionAssigned.CallStatus == ECallStatus.IDC_CS_CALLDISCONNECTED) ?
                                EDialActionResult.IDC_DAR_SUCCESSFULLYDISCONNECTED : EDialActionResult.IDC_DAR_BUSY;
            }
          } break;
        case 1:
          {
            eREsult = EDialActionResult.IDC_DAR_BUSY;
          } break;
        case 2:
          {
            eREsult = EDialActionResult.IDC_DAR_NOANSWER;
          } break;
      }
      // The enum name, for example "IDC_DAR_BUSY", also serves as the text passed with the result.
      m_Owner.OnCallDisconnected(eREsult, eREsult.ToString());
    }

    public void OnVoiceStreamed_Managed(Int32 t)
    {
      // The native int is passed to the owner unchanged.
      m_Owner.OnVoicePlayed(t);
    }

    public void OnRecordVoiceEnded_Managed(Int32 t)
    {
      // The native int is ignored, and the owner gets this handler with an empty string.
      m_Owner.OnRecordVoiceEnded(this, String.Empty);
    }

    public void OnCallInitiatedError_Managed(Int32 t)
    {
      // The native int is ignored.
      m_Owner.OnCallInitiatedError();
    }

    unsafe public void OnRecognitionCompleted_Managed(Char* t)
    {
      // new string(char*) reads UTF-16 characters up to the first null, so t must point to a
      // null-terminated string. A null t gives an empty string.
      string str = new string(t);
      m_Owner.OnRecognizeSpeechEnded(str);
    }

    /// <summary>
    /// Builds a bit mask in which digit d from 1 to 9 sets value 2^d, '0' sets 1024, '*' sets 2048
    /// and '#' sets 4096, so bit 0 is never set. Other characters are skipped and repeats change
    /// nothing, so "55x" gives 32. An empty string gives 0, and a null string throws
    /// NullReferenceException at ToCharArray.
    /// </summary>
    private static UInt16 ConvertStringDigitsToFlags(string digits)
    {
      UInt16 ush_digitsflags = 0;
      {
        char[] chDigitsToStop = digits.ToCharArray();
        int coll_len = chDigitsToStop.Length;
        for (int i = 0; i < coll_len; ++i)
        {
          switch (chDigitsToStop[i])
          {
            case '#':
              {
                ush_digitsflags |= 4096;
              } break;
            case '*':
              {
                ush_digitsflags |= 2048;
              } break;
            case '0':
              {
                ush_digitsflags |= 1024;
              } break;
            case '1':
              {
                ush_digitsflags |= 2;
              } break;
            case '2':
              {
                ush_digitsflags |= 4;
              } break;
            case '3':
              {
                ush_digitsflags |= 8;
              } break;
            case '4':
              {
                ush_digitsflags |= 16;
              } break;
            case '5':
              {
                ush_digitsflags |= 32;
              } break;
            case '6':
              {
                ush_digitsflags |= 64;
              } break;
            case '7':
              {
                ush_digitsflags |= 128;
              } break;
            case '8':
              {
                ush_digitsflags |= 256;
              } break;
            case '9':
              {
                ush_digitsflags |= 512;
              } break;
          }
        }
      }
      return ush_digitsflags;
    }
    #region IDisposable Implementation
    /// <summary>
    /// Both branches call End, so disposing true and false release the native caller and the
    /// handles in the same way.
    /// </summary>
    [HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      if (disposing)
      {
        End();
      }
      else
      {
        End();
      }
    }

    public void Dispose()
    {
      this.Dispose(true);
      // Suppresses finalization once End has run through Dispose(true).
      GC.SuppressFinalize(this);
    }
    #endregion
  }
}
