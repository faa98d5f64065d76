namespace CommonCaller.ServiceContracts.Caller
{
    using System.ServiceModel;
    using CommonCaller.ServiceContracts.Engine;
    using ModuleComm.Commons.ServiceContracts;

    /// <summary>
    /// The caller module's contract as the engine opens it (048): a module (init, keep alive) that
    /// also takes calls, reporting back through the engine caller callback.
    /// </summary>
    [ServiceContract(
            Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1",
            Name = "ICallerModuleService",
            CallbackContract = typeof(IEngineCallerContract)
    )]
    public interface ICallerModuleService : ModuleService, ICallerContract
    {
    }
}
