/*
 * Gives each call host of this manager a ManagedDialogicNSCCaller that is created from the host's
 * id plus one and is owned by that host.
 */
namespace DialogicNSC
{
  using AbstractCaller;
  using CommonCaller;
  using System.Runtime.InteropServices;

  public class DialogicNSCCallHost : CallHost
  {
    private int m_chId;
    
    public DialogicNSCCallHost(int id, [MarshalAs(UnmanagedType.U1)] bool force_all_lines, object inst, CallManager cm)
      : base(id, force_all_lines, inst, cm)
    {
      m_chId = id;
    }
    
    protected override ICallerHandler CreateCallHandler(ICallEventsDispatcher dispatcher)
    {
      // The caller gets id + 1, so a host with id 0 creates its caller with 1.
      ICallerHandler pCallHandler = new ManagedDialogicNSCCaller(m_chId + 1);
      pCallHandler.SetOwner(this);
      return pCallHandler;
    }
  }
}
