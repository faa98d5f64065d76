/*
 * Defines a Windows service whose start and stop handlers do nothing; the constructor only runs
 * designer setup, which sets the service name.
 */
using System.ServiceProcess;

namespace ActivityLibrary.Activities
{
    internal partial class Service1 : ServiceBase
    {
        public Service1()
        {
            InitializeComponent();
        }

        protected override void OnStart(string[] args)
        {
           
        }

        protected override void OnStop()
        {
           
        }
    }
}
