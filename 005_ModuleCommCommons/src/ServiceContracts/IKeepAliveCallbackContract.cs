using System.ServiceModel;
using ModuleComm.Commons.DataContracts;

namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// 
    /// </summary>
    [ServiceContract(Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1", Name = "IKeepAliveCallbackContract")]
    public interface IKeepAliveCallbackContract
    {
        /// <summary>
        /// 
        /// </summary>
        /// <param name="status"></param>
        [OperationContract]
        void CheckStatusCallback(SerializableDictionary status);
    }
}
