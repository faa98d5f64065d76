using System.ServiceModel;

namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// a module's contract, as the engine and the alert tools open it (048): init, keep alive and actions,
    /// the module answering through the action callback
    /// </summary>
    [ServiceContract(Name = "ModuleService", Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1", CallbackContract = typeof(IActionCallbackContract))]
    public interface ModuleService : IInitContract, IKeepAliveContract, IActionContract
    {
    }
}
