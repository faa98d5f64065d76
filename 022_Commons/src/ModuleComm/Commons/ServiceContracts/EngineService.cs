using System.ServiceModel;

namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// the engine server's contract, as the engine clients (012, 007) open it: the settings contract
    /// </summary>
    [ServiceContract(Name = "EngineService", Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1")]
    public interface EngineService : ISettingsContract
    {
    }
}
