using System;
using System.ServiceModel;
using ModuleComm.Commons.DataContracts;

namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// 
    /// </summary>
    [ServiceContract(Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1", Name = "ISettingsContract")]
    public interface ISettingsContract
    {

        /// <summary>
        /// 
        /// </summary>
        [OperationContract]
        string GetConnectionString();

        /// <summary>
        /// 
        /// </summary>
        [OperationContract]
        DateTime GetServerClock();

        /// <summary>
        /// 
        /// </summary>
        /// <param name="moduleInfo"></param>
        /// <returns></returns>
        [OperationContract]
        SerializableDictionary GetModuleConfiguration(SerializableDictionary moduleInfo);


    }
}
