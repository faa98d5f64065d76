/*
 * Wraps a channel created by ModuleProxy and exposes its init, keep-alive and action operations by
 * casting the held channel to each contract and forwarding the call. Close and CheckStatus swallow
 * failures, while Init and DoAction let exceptions reach the caller.
 */
using ModuleProxy.CallbackInterfaces;
using System;
using System.ServiceModel;
using ModuleComm.Commons.DataContracts;
using ModuleComm.Commons.ServiceContracts;


namespace ModuleProxy
{
    public class ModuleServiceProxy : ModuleService,
        IInitContract, IKeepAliveContract, IActionContract
    {

        private ModuleService _moduleService;

        public ModuleServiceProxy(ModuleService moduleService)
        {
            this._moduleService = moduleService;
        }

        public void Close()
        {
            // Errors while closing are ignored.
            try
            {
                ((ICommunicationObject)_moduleService).Close();
            }
            catch
            {
            }
        }

        /// <summary>
        /// Returns null when the held channel does not implement the caller contract.
        /// </summary>
        public CommonCaller.ServiceContracts.Caller.ICallerModuleService GetAsCallerModule()
        {
            return _moduleService as CommonCaller.ServiceContracts.Caller.ICallerModuleService;
        }

        #region IInitContract Members

        public SerializableDictionary Init(ModuleComm.Commons.DataContracts.InitData initData)
        {
            return ((IInitContract)_moduleService).Init(initData);
        }

        #endregion

        #region IKeepAliveContract Members

        public string CheckStatus()
        {
            try
            {
                return ((IKeepAliveContract)_moduleService).CheckStatus();
            }
            catch (Exception e)
            {
                // Failures come back as text starting with "error" instead of as an exception, so
                // callers tell health from failure by the returned string.
                return "error " + e.Message;
            }
        }

        #endregion

        #region IActionContract Members

        public string DoAction(SerializableDictionary parameters)
        {
            return ((IActionContract)_moduleService).DoAction(parameters);
        }

        #endregion
    }
}
