// Stand-in for the engine server (not part of the product): a console program that hosts the engine's
// contracts on the address of its app.config, the licence web service's refusing stand-in, and the links
// to the modules. It runs until it is stopped.
using System;
using System.Configuration;
using System.ServiceModel;
using System.ServiceModel.Description;
using ModuleComm.Commons.ServiceContracts;
using System.Threading;

namespace EngineStandIn
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            ModuleLinks modules = new ModuleLinks();
            ServiceHost host = new ServiceHost(new EngineServer(modules));
            ServiceEndpoint engine = host.Description.Endpoints[0];
            host.AddServiceEndpoint(typeof(ModuleService), engine.Binding, engine.Address.Uri);
            host.Open();
            LicenseWebService.Start(ConfigurationManager.AppSettings["LicenseServiceUrl"]);
            modules.Start();
            foreach (var endpoint in host.Description.Endpoints)
                Console.WriteLine("engine stand-in: " + endpoint.Contract.Name + " at " + endpoint.Address);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
