/*
 * Declares the delegate types and sequential-layout wrappers for passing callbacks to native code
 * as function pointers. It also declares a call manager that builds DialogicNSCCallHost hosts and
 * forwards log messages, given as narrow strings or UTF-16 strings, into TextLogger.
 */
using System;
using System.Runtime.InteropServices;

/// <summary>
/// Its one field is marshaled as a function pointer, so the native side sees a struct that holds
/// only that pointer.
/// </summary>
[StructLayout(LayoutKind.Sequential)]
public class LoggerBridgeDelegate_Wrapper
{
  [MarshalAs(UnmanagedType.FunctionPtr)]
  public LoggerBridgeDelegate _Delegate;
}

[StructLayout(layoutKind: LayoutKind.Sequential, CharSet = CharSet.Unicode)]
public class LoggerBridgeDelegateW_Wrapper
{
  [MarshalAs(UnmanagedType.FunctionPtr)]
  public LoggerBridgeDelegateW _Delegate;
}

public unsafe delegate void LoggerBridgeDelegate(Int32 level, sbyte* msg);

public unsafe delegate void LoggerBridgeDelegateW(Int32 level, char* msg);

public unsafe delegate void CallbackDelegate(Int32 data);

public unsafe delegate void CallbackDelegatepChar(sbyte* data);

namespace DialogicNSC
{
  using AbstractCaller;
  using brilaVik.Logger;

  public class DialogicNSCCallManager : CallManager
  {
    public LoggerBridgeDelegate_Wrapper m_loggerDelegateWrapper;
    public LoggerBridgeDelegateW_Wrapper m_loggerDelegateWrapperW;

    protected override CallHost CreateCallHost(int t, [MarshalAs(UnmanagedType.U1)] bool f, object i, CallManager cm)
    {
      return new DialogicNSCCallHost(t, f, i, cm);
    }

    protected override object CreateSystemInstance()
    {
      // The manager supplies no system instance.
      return null;
    }

    unsafe public void LogMessageBridge(Int32 level, sbyte* msg)
    {
      // The level int is cast straight to TextLogger.Level with no range check. msg must be a
      // null-terminated narrow string.
      TextLogger.Append((TextLogger.Level)level, new string(msg));
    }

    unsafe public void LogMessageBridgeW(Int32 level, char* msg)
    {
      // Same as LogMessageBridge, but msg is a null-terminated UTF-16 string.
      TextLogger.Append((TextLogger.Level)level, new string(msg));
    }
  }
}
