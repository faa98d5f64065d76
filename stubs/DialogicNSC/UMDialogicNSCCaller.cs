// Stand-in for the native half of DialogicNSCCaller.dll (the C++ caller over the Dialogic NSC
// board, which is missing and needs the board). One caller per channel: a dial connects, a voice
// file plays for the length its WAV header gives, and after the first prompt of a call the far end
// presses the digits of the appSetting "NSC.Digits"; a recording writes a mu-law WAV of the asked
// length; a recognition hears the words of the appSetting "NSC.Words" (empty: no input). Each ends
// through the callback the managed caller gave, a recognition before its call returns.
global using static DialogicNSC.NativeDialogicNSC;

namespace DialogicNSC
{
  using System;
  using System.Collections.Concurrent;
  using System.Configuration;
  using System.IO;
  using System.Linq;
  using System.Runtime.InteropServices;
  using System.Threading;

  [StructLayout(LayoutKind.Sequential)]
  public struct UMDialogicNSCCaller
  {
    public int Channel;
    public int Connected;
    public int DigitsPressed;
    public IntPtr OnDetectedUserResponse, OnCallConnected, OnCallDisConnected, OnVoiceStreamed, OnRecordVoiceEnded, OnCallInitiatedError, OnRecognitionCompleted;
  }

  public static unsafe class NativeDialogicNSC
  {
    private delegate void IntCallback(int value);

    private const int DigitMilliseconds = 300;

    private static readonly ConcurrentDictionary<IntPtr, ManualResetEvent> s_Stop = new ConcurrentDictionary<IntPtr, ManualResetEvent>();

    private static void Raise(IntPtr callback, int value)
    {
      Marshal.GetDelegateForFunctionPointer(callback, typeof(IntCallback)).DynamicInvoke(value);
    }

    private static string Setting(string name)
    {
      return ConfigurationManager.AppSettings["NSC." + name] ?? string.Empty;
    }

    private static ManualResetEvent Stop(UMDialogicNSCCaller* p)
    {
      return s_Stop.GetOrAdd((IntPtr)p, _ => new ManualResetEvent(false));
    }

    private static void Later(ThreadStart work)
    {
      new Thread(work) { IsBackground = true }.Start();
    }

    public static UMDialogicNSCCaller* NewDialogicNSCCaller(int channel, IntPtr onDetectedUserResponse, IntPtr onCallConnected, IntPtr onCallDisConnected,
      IntPtr onVoiceStreamed, IntPtr onRecordVoiceEnded, IntPtr onCallInitiatedError, IntPtr onRecognitionCompleted)
    {
      var p = (UMDialogicNSCCaller*)Marshal.AllocHGlobal(sizeof(UMDialogicNSCCaller));
      *p = new UMDialogicNSCCaller
      {
        Channel = channel, OnDetectedUserResponse = onDetectedUserResponse, OnCallConnected = onCallConnected, OnCallDisConnected = onCallDisConnected,
        OnVoiceStreamed = onVoiceStreamed, OnRecordVoiceEnded = onRecordVoiceEnded, OnCallInitiatedError = onCallInitiatedError, OnRecognitionCompleted = onRecognitionCompleted,
      };
      return p;
    }

    public static void OpenDialogicNSCCaller(UMDialogicNSCCaller* p)
    {
      Stop(p).Reset();
    }

    public static void CloseDialogicNSCCaller(UMDialogicNSCCaller* p)
    {
      DropCall(p);
    }

    public static void delete(UMDialogicNSCCaller* p)
    {
      ManualResetEvent stop;
      if (s_Stop.TryRemove((IntPtr)p, out stop)) stop.Set();
      Marshal.FreeHGlobal((IntPtr)p);
    }

    public static void DialPhoneDialogicNSC(UMDialogicNSCCaller* p, sbyte* number)
    {
      var stop = Stop(p);
      p->DigitsPressed = 0;
      Later(() =>
      {
        if (stop.WaitOne(300)) return;
        p->Connected = 1;
        Raise(p->OnCallConnected, 0);
      });
    }

    public static void DropCall(UMDialogicNSCCaller* p)
    {
      p->Connected = 0;
      Stop(p).Set();
    }

    public static void PlayPlayer(UMDialogicNSCCaller* p, sbyte* wavFile, bool infinite)
    {
      var stop = Stop(p);
      var play = new ManualResetEvent(false);
      s_Stop[(IntPtr)p + 1] = play;
      byte[] header = File.ReadAllBytes(new string(wavFile)).Take(44).ToArray();
      var length = TimeSpan.FromSeconds((double)BitConverter.ToInt32(header, 40) / BitConverter.ToInt32(header, 28));
      Later(() =>
      {
        while (WaitHandle.WaitAny(new WaitHandle[] { stop, play }, length) == WaitHandle.WaitTimeout && infinite) { }
        if (p->Connected != 1) return;
        Raise(p->OnVoiceStreamed, 0);
        if (p->DigitsPressed++ > 0) return;
        foreach (char digit in Setting("Digits"))
        {
          if (stop.WaitOne(DigitMilliseconds)) return;
          Raise(p->OnDetectedUserResponse, digit);
        }
      });
    }

    public static void StopPlay(UMDialogicNSCCaller* p)
    {
      ManualResetEvent play;
      if (s_Stop.TryGetValue((IntPtr)p + 1, out play)) play.Set();
    }

    public static void StartRecord(UMDialogicNSCCaller* p, sbyte* recordFile, ushort digitsToStop, int seconds)
    {
      var stop = Stop(p);
      string file = new string(recordFile);
      Later(() =>
      {
        DateTime start = DateTime.UtcNow;
        int samples = stop.WaitOne(TimeSpan.FromSeconds(seconds)) ? (int)((DateTime.UtcNow - start).TotalSeconds * 8000) : seconds * 8000;
        using (var writer = new BinaryWriter(File.Create(file)))
        {
          writer.Write("RIFF".ToCharArray()); writer.Write(36 + samples); writer.Write("WAVE".ToCharArray());
          writer.Write("fmt ".ToCharArray()); writer.Write(16); writer.Write((short)7); writer.Write((short)1);
          writer.Write(8000); writer.Write(8000); writer.Write((short)1); writer.Write((short)8);
          writer.Write("data".ToCharArray()); writer.Write(samples); writer.Write(Enumerable.Repeat((byte)0xFF, samples).ToArray());
        }
        Raise(p->OnRecordVoiceEnded, 0);
      });
    }

    public static void SaveVoice(UMDialogicNSCCaller* p, int channel, sbyte* voiceFile)
    {
    }

    public static void SendDTMFDialogicNSC(UMDialogicNSCCaller* p, sbyte* digits)
    {
    }

    public static void PrepareRecognition(UMDialogicNSCCaller* p, sbyte* grammarFile, sbyte* dialect)
    {
    }

    /// <summary>
    /// The far end says the configured words; with none, the recognition ends after the no-input
    /// time with no text. The call returns once the recognition has ended.
    /// </summary>
    public static void RecognizeSpeech(UMDialogicNSCCaller* p, ushort noInputTimeout)
    {
      string words = Setting("Words");
      if (Stop(p).WaitOne(words.Length == 0 ? noInputTimeout : 0)) return;
      fixed (char* text = words)
        ((delegate* unmanaged[Stdcall]<char*, void>)p->OnRecognitionCompleted)(text);
    }
  }
}
