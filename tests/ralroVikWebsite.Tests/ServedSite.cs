using System;
using System.Collections.Specialized;
using System.IO;
using System.Reflection;
using System.Web;
using System.Web.Hosting;

/// <summary>
/// A site served as stubs/WebServer serves it, in the state that its licensed start leaves (the engine
/// stand-in refuses the licence, so the test sets that state itself). Lives in the site's domain.
/// </summary>
public abstract class LicensedSite : ApplicationServer
{
    public void Start(string prefix, string connectionString)
    {
        ConfigManager.ConfigCollection.Instance["License"] = "true";
        ConfigManager.ConfigCollection.Instance["ConnectionString"] = connectionString;
        CommonUiInfrastructure.Helpers.NavigationHelper.InitUrlPrefix(prefix);
        var settings = new NameValueCollection();
        foreach (eyeShareService.DataEntities.dsSettings.SettingsRow row in ServicesGateway.eyeShareServiceGateway.FillSettingsData().Settings)
        {
            settings.Add(row.Name, row.Value);
        }
        HttpApplicationState application = new HttpContext(new SimpleWorkerRequest("", "", new StringWriter())).Application;
        application["ApplicationSettings"] = settings;
        SetUp(application);
        typeof(ConfigModule).GetField("_hasApplicationStarted", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, true);
        Listen(prefix);
    }

    /// <summary>What the site's own start does beyond reading the product's settings.</summary>
    protected abstract void SetUp(HttpApplicationState application);

    /// <summary>Serves the site of this folder (from the repository's root) at the prefix.</summary>
    public static T Serve<T>(string folder, string prefix) where T : LicensedSite
    {
        string root = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../..", folder));
        foreach (Assembly assembly in new[] { typeof(T).Assembly, typeof(ApplicationServer).Assembly, typeof(Xunit.Assert).Assembly })
        {
            File.Copy(assembly.Location, Path.Combine(root, "bin", Path.GetFileName(assembly.Location)), true);
        }
        var site = (T)ApplicationHost.CreateApplicationHost(typeof(T), "/", root);
        site.Start(prefix, GsmDatabase.Connection);
        return site;
    }
}
