/*
 * Builds duplex net.tcp client channels to a named module service and wraps them in
 * ModuleServiceProxy. The callback object passed in receives server-initiated calls through the
 * InstanceContext. The delegate overload instead stores the delegate as a static handler and
 * passes a new ModuleProxy, whose DoActionCallback forwards each callback to it. Because the
 * handler is static, every ModuleProxy uses whichever delegate was set last.
 */
using System;
using System.ServiceModel;
using ModuleComm.Commons.DataContracts;
using ModuleComm.Commons.ServiceContracts;
using ModuleProxy.CallbackInterfaces;


namespace ModuleProxy
{
    public delegate string ServerCallbackMethod(SerializableDictionary dic);
    public class ModuleProxy : EngineCallback
    {

        /// <summary>
        /// Shared by every ModuleProxy instance; if it was never set, DoActionCallback throws
        /// NullReferenceException.
        /// </summary>
        public static ServerCallbackMethod serverCallbackMethod;


        /// <summary>
        /// For a host that answers the server's callbacks with a method: it becomes the shared handler.
        /// </summary>
        public static ModuleServiceProxy GetModuleService(String IPAddress, String Port, String Name, ServerCallbackMethod callbackMethod, params int[] type)
        {
            serverCallbackMethod = callbackMethod;
            return GetModuleService(IPAddress, Port, Name, new ModuleProxy(), type);
        }

        public static ModuleServiceProxy GetModuleService(String IPAddress, String Port, String Name, EngineCallback engineCallback, params int[] type)
        {
            InstanceContext instanceContext = new InstanceContext(engineCallback);
            EndpointAddress endpoint = new EndpointAddress(String.Format("net.tcp://{0}:{1}/{2}", IPAddress, Port, Name));
            // Only the number of type values matters: with none the plain ModuleService contract
            // is used, and with any value the caller contract is used.
            if (type.Length == 0)
            {
                var factory = new DuplexChannelFactory<ModuleService>(instanceContext, "clientConf", endpoint);
                
                ModuleService moduleService;
                try
                {
                    moduleService = factory.CreateChannel();
                }
                catch (Exception)
                {                    
                    // A failed channel creation yields null rather than an exception, so callers
                    // must check the result.
                    return null;
                }
                return new ModuleServiceProxy(moduleService);
            }
            else
            {
                var factory = new DuplexChannelFactory<CommonCaller.ServiceContracts.Caller.ICallerModuleService>(instanceContext, "clientConf", endpoint);

                ModuleService callerModuleService;
                try
                {
                    callerModuleService = factory.CreateChannel();
                }
                catch (Exception)
                {
                    return null;
                }
                return new ModuleServiceProxy(callerModuleService);
            }

        }       


        public String DoActionCallback(SerializableDictionary parameters)
        {
            return serverCallbackMethod(parameters);
        }

     
    }
}
