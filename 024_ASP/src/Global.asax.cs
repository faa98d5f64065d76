/*
 * Application-level handlers: application state is cleared at shutdown, unhandled errors are
 * logged and shown on an error page, and a manager's concurrent supervisor entries are cleared
 * when the session ends. GetVersionInfo builds a version string from application state.
 */
using System;
using System.Linq;
using System.Web;
using System.Web.SessionState;
using Microsoft.Practices.EnterpriseLibrary.Logging;
using eyeShareUiInfrastructure.Managers;
using CommonUiInfrastructure.Helpers;
using eyeShareUiInfrastructure.State;
using CommonInfrastructure.Enums;

public class Global : System.Web.HttpApplication
{

    public Global()
    {

    }

    private void Application_Start(object sender, EventArgs e)
    {
    }

  
    private void Application_End(object sender, EventArgs e)
    {
        Application.Contents.Clear();

    }

    /// <summary>
    /// Uses the innermost exception, and errors whose message contains "invalid webresource" are
    /// neither logged nor redirected. Others are logged under "Exception" with source, target site
    /// and stack trace, then the request moves to the error page.
    /// </summary>
    private void Application_Error(object sender, EventArgs e)
    {
        Exception exc = Server.GetLastError().GetBaseException();
        if (!exc.Message.Contains("invalid webresource")) //Swallow this import error
        {
            // write the base exception info into the log
            string message = exc.Message +
           "\nSOURCE: " + exc.Source + "\nTARGETSITE: " + exc.TargetSite + "\nSTACKTRACE: " + exc.StackTrace;
            Logger.Write(message, "Exception");
            // show the error page
            Server.Transfer("~/Pages/Error.aspx");
        }
    }

    private void Session_Start(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// Acts only when the session's stored user had Manager permission; the clearing is logged
    /// before and after, with its outcome, under "General".
    /// </summary>
    private void Session_End(object sender, EventArgs e)
    {
        LoggedInUserState loggedinUserState = Session["LoggedInUserState"] as LoggedInUserState;

        // clear Concurrent Supervisor data.
        if (loggedinUserState != null && loggedinUserState.CurrPermissionOnDuty == PermissionLevel.Manager)
        {
            string log = String.Format("Clearing value from Concurrent Supervisors tables, user Id {0}", loggedinUserState.UserId);
            Logger.Write(log, "General");
            bool success = ConcurrentSupervisorsManager.Instance.ClearSupervisorEntries(loggedinUserState.UserId);
            log = String.Format("Clearing value from Concurrent Supervisors tables, user Id {0} {1}", loggedinUserState.UserId, (success) ? "succeeded" : "failed");
            Logger.Write(log, "General");
        }
    }

    public static string GetVersionInfo()
    {
        System.Collections.Specialized.NameValueCollection versionInfo = HttpContext.Current.Application["VersionInfo"] as System.Collections.Specialized.NameValueCollection;
        string ver;

        if (versionInfo == null)
            return "Could not determine version";

        ver = versionInfo[0] + "." + versionInfo[1] + "." + versionInfo[2] + "." + versionInfo[3];
        return ver;
    }
}
