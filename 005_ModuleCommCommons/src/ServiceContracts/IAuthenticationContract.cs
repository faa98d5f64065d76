using System.ServiceModel;

namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// 
    /// </summary>
    [ServiceContract(Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1", Name = "IAuthenticationContract")]
    public interface IAuthenticationContract
    {
        /// <summary>
        /// 
        /// </summary>
        /// <param name="username"></param>
        /// <param name="password"></param>
        [OperationContract]
        string AuthUser(string username, string password);

    }
}
