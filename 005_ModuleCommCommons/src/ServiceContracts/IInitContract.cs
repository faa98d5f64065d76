using System;
using System.ServiceModel;
using ModuleComm.Commons.DataContracts;

namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// 
    /// </summary>
    [ServiceContract(Name = "IInitContract")]
    public interface IInitContract
    {
        /// <summary>
        /// 
        /// </summary>
        /// <param name="initData"></param>
        [OperationContract(Action = "http://renvelin.ModuleComm.Commons.Contracts/IInitContract/Init")]
        SerializableDictionary Init(InitData initData);
    }
}
