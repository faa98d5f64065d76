using ModuleComm.Commons.ServiceContracts;

namespace ModuleProxy.CallbackInterfaces
{
    /// <summary>
    /// What a module calls back on the one that opened it (the engine, or a tool through ModuleProxy):
    /// the action callback.
    /// </summary>
    public interface EngineCallback : IActionCallbackContract
    {
    }
}
