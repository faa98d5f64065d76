using System.ServiceModel;
using ModuleComm.Commons.DataContracts;

namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// 
    /// </summary>
    [ServiceContract(Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1", Name = "IKeepAliveContract")]
    public interface IKeepAliveContract
    {
        /// <summary>
        /// 
        /// </summary>
        [OperationContract]
        string CheckStatus();
    }
}
