using System;
using System.Collections.Specialized;
using System.Configuration;
using System.Web;
using ConfigManager;
using eyeShareService.DataEntities;
using ServicesGateway;

/// <summary>
/// Ensure the application inits only once.
/// </summary>
public class ConfigModule : IHttpModule
{
    private static bool _hasApplicationStarted = false;
    private static object _locker = new object();

    private string textStr;

    /// <summary>
    /// Must be called before a request is processed.
    /// Peforms locking and once-ness logic.
    /// </summary>
    /// <param name="context"></param>
    private void EnsureStarted(HttpApplication context)
    {
        if (_hasApplicationStarted)
            return;

        lock (_locker)
        {
            if (_hasApplicationStarted)
                return;

            try
            {
                DoApplicationStart(context);
                _hasApplicationStarted = true;
            }
            catch (Exception ex)
            {
                // DO NOT swallow this exception, leave the application in an undetermined state.
                // Or deal with this exception by setting a flag as part of the exception handling logic.
                _hasApplicationStarted = false;
                throw ex;
            }
        }
    }

    /// <summary>
    /// Perform the Application_Start logic.
    /// </summary>
    /// <param name="context"></param>
    void DoApplicationStart(HttpApplication context)
    {
        //Load Configuration file when the application start:
        ConfigCollection config = ConfigCollection.Instance;
        config.FillConfiguration("ralroVik");
        if (config["License"] != "true")
            throw new Exception("No valid license could be found, please install a valid license to eyeShare Server and restart the eyeShare GSM web site");

        // Global BaseUrl registration.
        NameValueCollection BaseUrlResolver = (NameValueCollection) ConfigurationManager.GetSection("General/BaseUrlResolver");
        string AutomaticResolve = BaseUrlResolver == null ? null : BaseUrlResolver["AutomaticResolve"];
        string ralroVikBaseUrl = config["ralroVikBaseUrl"];
        if (BaseUrlResolver == null || String.Equals(AutomaticResolve, "true", StringComparison.CurrentCultureIgnoreCase) || String.IsNullOrEmpty(ralroVikBaseUrl))
        {
            CommonUiInfrastructure.Helpers.NavigationHelper.InitUrlPrefix(HttpContext.Current.Request);
        }
        else
        {
            CommonUiInfrastructure.Helpers.NavigationHelper.InitUrlPrefix(ralroVikBaseUrl);
        }


        dsSettings dsSet = ServicesGateway.eyeShareServiceGateway.FillSettingsData();
        System.Collections.Specialized.NameValueCollection appSettings = new System.Collections.Specialized.NameValueCollection();
        for (int i = 0; i < dsSet.Settings.Count; i++)
        {
            appSettings.Add(dsSet.Settings[i].Name, dsSet.Settings[i].Value);
        }

        // Add Application Settings
        context.Application.Add("ApplicationSettings", appSettings);
        // Add general Settings
        context.Application.Add("GeneralSettings", (NameValueCollection) ConfigurationManager.GetSection("General/GeneralSettings"));
        // Add session timeout warning settings
        context.Application.Add("SessionTimeOutWarning", (NameValueCollection) ConfigurationManager.GetSection("General/SessionTimeOutWarning"));

        // Log "application started", unrelated to any session/request context.
        Microsoft.Practices.EnterpriseLibrary.Logging.Logger.Write("Application started", "General");
        
        //Init common libraries:
        context.Application["Init"] = "1";
    }

    #region IHttpModule Members
    public void Dispose()
    {
    }

    public void Init(HttpApplication context)
    {
        context.PreRequestHandlerExecute += new EventHandler(Context_PreRequestHandlerExecute);
        context.PostRequestHandlerExecute += new EventHandler(Context_PostRequestHandlerExecute);
        try
        {
            EnsureStarted(context);
        }
        catch (Exception ex)
        {
            //generate an error and transfer execution to an error page
            context.Server.ClearError();

            System.IO.StringWriter tw = new System.IO.StringWriter();
            context.Application["InitErrorMessage"] = ex.Message;
            context.Server.Execute("~/Pages/Error.aspx", tw);
            textStr = tw.ToString();
        }
    }
    #endregion

    #region Public Methods
    public void DoInit()
    {
        EnsureStarted(HttpContext.Current.ApplicationInstance);
    }

    public void CheckLicense()
    {
        ConfigCollection config = ConfigCollection.Instance;
        if (config["License"] != null && config["License"] != "true")
            throw new Exception("No valid license could be found, please install a valid license to eyeShare Server and restart the eyeShare GSM web site");
    }
    #endregion Public Methods

    #region Private Methods
    void Context_PreRequestHandlerExecute(object sender, EventArgs e)
    {
        if (HttpContext.Current.Request.AppRelativeCurrentExecutionFilePath.EndsWith("aspx"))
        {
            //Check Configuration file before each page:
            ConfigCollection config = ConfigCollection.Instance;
            if (config["License"] != null && config["License"] != "true")
                throw new Exception("No valid license could be found, please install a valid license to eyeShare Server and restart the eyeShare GSM web site");
        }
    }    

    void Context_PostRequestHandlerExecute(object sender, EventArgs e)
    {
        if (!String.IsNullOrEmpty(textStr))
        {
            HttpContext.Current.Response.ClearContent();
            HttpContext.Current.Response.Write(textStr);
            textStr = null;
        }
    }
    #endregion Private Methods
}
