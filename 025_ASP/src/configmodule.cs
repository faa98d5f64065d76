/*
 * Runs the application start-up once per app domain behind a static flag and lock, and offers a
 * license check. Start-up loads the "eyeShareReportServer" configuration and rejects an invalid
 * license. It then copies the product settings into application state, picks where the base URL
 * comes from, and synchronizes reports. If any step throws, the flag stays false, so the next
 * DoInit tries the whole start-up again.
 */
using System;
using System.Web;

using evriZo.DataAccess;

public class ConfigModule 
{
  #region C'tor
  public ConfigModule() 
  {}

  #endregion
  
  #region Private methods

    /// <summary>
    /// The check is repeated inside the lock because another thread may have finished start-up
    /// while this one waited.
    /// </summary>
    private void EnsureStarted(HttpApplication context)
    {
        // This condition prevents a thread from entering the lock
        if (_hasApplicationStarted)
            return;

        // Put the critical code inside a lock to make it thread-safe
        lock (_locker)
        {
            if (_hasApplicationStarted)
                return;
            try
            {
                DoApplicationStart(context);
                _hasApplicationStarted = true;
            }
            catch (Exception exc)
            {
                // The failure is not remembered; the next request retries everything, including
                // the settings load and the report sync.
                _hasApplicationStarted = false;
                throw exc;
            }
        }
    }

    private void DoApplicationStart(HttpApplication context)
    {
        ConfigManager.ConfigCollection config = ConfigManager.ConfigCollection.Instance;
        config.FillConfiguration("eyeShareReportServer");

        // A missing License entry passes; only a value other than "true" stops start-up.
        if (config["License"] != null && config["License"] != "true")
        {
            throw new Exception("No valid license could be found, please install a valid license to eyeShare Server and restart the eyeShare Reporting web site");
        }

        // The login page reads the product's settings (the authentication method) from here.
        System.Collections.Specialized.NameValueCollection appSettings = new System.Collections.Specialized.NameValueCollection();
        foreach (eyeShareService.DataEntities.dsSettings.SettingsRow setting in ServicesGateway.eyeShareServiceGateway.FillSettingsData().Settings)
            appSettings.Add(setting.Name, setting.Value);
        // Application state is shared by all sessions, so every page reads the same settings copy.
        context.Application["ApplicationSettings"] = appSettings;

        // Define base url resolution
        System.Collections.Specialized.NameValueCollection baseUrlCfg = 
            (System.Collections.Specialized.NameValueCollection)System.Configuration.ConfigurationManager.GetSection("General/BaseUrlResolver");
        // The check is case-insensitive, so "TRUE" or "True" also turns automatic resolution on.
        string isAutomaticResolve = baseUrlCfg != null ? baseUrlCfg["AutomaticResolve"] : null;
        string eyeShareReportServerBaseUrl = config["eyeShareReportServerBaseUrl"];
        // The request's URL is used when the section is absent, automatic resolution is on, or no
        // base URL is set.
        if (baseUrlCfg == null ||
            string.Equals(isAutomaticResolve, "true",
                                      StringComparison.CurrentCultureIgnoreCase) ||
            string.IsNullOrEmpty(eyeShareReportServerBaseUrl))
        {
            CommonUiInfrastructure.Helpers.NavigationHelper.InitUrlPrefix(System.Web.HttpContext.Current.Request);
        }
        else
        {
            CommonUiInfrastructure.Helpers.NavigationHelper.InitUrlPrefix(eyeShareReportServerBaseUrl);
        }


        // Sync reports
        ReportManager reportManager = new ReportManager();
        // Synchronization runs last, after the settings and URL prefix are in place.
        ReportSynchronizer reportSynchronizer = new ReportSynchronizer(reportManager, new  DbSyncInfoPersistor());
        try
        {
            reportSynchronizer.SynchronizeReports();
        }
        catch (Exception exc)
        {
            // The failure is recorded in application state before rethrowing, and start-up stays
            // marked as not done.
            context.Application["SyncError"] = "1";
            throw exc;
        }
    }

  #endregion
  #region Private fields
    /// <summary>
    /// Both fields are static, so every ConfigModule instance in the app domain shares one flag and
    /// one lock.
    /// </summary>
    private static bool _hasApplicationStarted = false;
    private static object _locker = new object();

  #endregion

  #region Public methods
    public void DoInit()
    {
        EnsureStarted(HttpContext.Current.ApplicationInstance as HttpApplication);
    }
    public void CheckLicense()
    {
        ConfigManager.ConfigCollection config = ConfigManager.ConfigCollection.Instance;
        if (config["License"] != null && config["License"] != "true")
        {
            throw new Exception("No valid license could be found, please install a valid license to eyeShare Server and restart the eyeShare Reporting web site");
        }

    }

  #endregion
}
