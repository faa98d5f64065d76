/*
 * Installer that service installation tools find through the RunInstaller attribute; it registers
 * the service to start automatically under the LocalSystem account with the same service name used
 * by the service class.
 */
using System.Configuration.Install;
using System.ComponentModel;
using System.ServiceProcess;

[RunInstaller(true)]
public class eyeShareCallerServiceInstaller : Installer
{
    public eyeShareCallerServiceInstaller()
    {
        ServiceProcessInstaller serviceProcessInstaller = new ServiceProcessInstaller();
        ServiceInstaller serviceInstaller = new ServiceInstaller();

        //set the privileges
        serviceProcessInstaller.Account = ServiceAccount.LocalSystem;
        // The LocalSystem account chosen above needs no credentials, so no user name or password
        // is supplied.
        serviceProcessInstaller.Username = null;
        serviceProcessInstaller.Password = null;
        serviceInstaller.Description = "eyeShare Caller Server";
        serviceInstaller.DisplayName = "eyeShare Caller Server";
        serviceInstaller.StartType = ServiceStartMode.Automatic;

        //must be the same as what was set in the service's constructor
        serviceInstaller.ServiceName = "eyeShareCallerServer";
        this.Installers.Add(serviceProcessInstaller);
        this.Installers.Add(serviceInstaller);
    }
}
