using System.ServiceModel;
using ModuleComm.Commons.DataContracts;


namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// 
    /// </summary>
    [ServiceContract(Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1", Name = "IActionCallbackContract")]
    public interface IActionCallbackContract
    {
        /// <summary>
        /// 
        /// </summary>
        /// <param name="parameters"></param>
        [OperationContract(IsOneWay = false)]
        string DoActionCallback(SerializableDictionary parameters);
    }
}
