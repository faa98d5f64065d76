using System.ServiceModel;
using ModuleComm.Commons.DataContracts;

namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// 
    /// </summary>
    [ServiceContract(Name = "IActionContract", CallbackContract = typeof(IActionCallbackContract))]
    public interface IActionContract
    {
        /// <summary>
        /// 
        /// </summary>
        /// <param name="parameters"></param>
        [OperationContract(Action = "http://renvelin.ModuleComm.Commons.Contracts/IActionContract/DoAction")]
        string DoAction(SerializableDictionary parameters);
    }
}
