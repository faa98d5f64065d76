using System;
using System.Collections.Specialized;
using System.IO;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Web;
using System.Web.Hosting;
using Xunit;

// The site's own application domain is not started while other tests set up a request in this one.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// The reporting site served as stubs/WebServer serves it, started as a licensed start leaves it (the
/// engine stand-in refuses the licence, so the test sets that state itself), used as a browser uses it.
/// </summary>
public class ServedReportsTests
{
    /// <summary>Lives in the site's domain: sets up what ConfigModule's licensed start sets, then serves.</summary>
    public class LicensedSite : ApplicationServer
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
            new HttpContext(new SimpleWorkerRequest("", "", new StringWriter())).Application["ApplicationSettings"] = settings;
            new ReportSynchronizer(new ReportManager(), new DbSyncInfoPersistor()).SynchronizeReports();
            typeof(ConfigModule).GetField("_hasApplicationStarted", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, true);
            Listen(prefix);
        }
    }

    static readonly string Prefix = "http://127.0.0.1:" + (19000 + new Random().Next(1000)) + "/";
    static readonly object Started = StartSite();

    static object StartSite()
    {
        string root = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../../025_ASP/src"));
        foreach (Assembly assembly in new[] { typeof(ServedReportsTests).Assembly, typeof(ApplicationServer).Assembly, typeof(Xunit.Assert).Assembly })
        {
            File.Copy(assembly.Location, Path.Combine(root, "bin", Path.GetFileName(assembly.Location)), true);
        }
        var site = (LicensedSite)ApplicationHost.CreateApplicationHost(typeof(LicensedSite), "/", root);
        site.Start(Prefix, GsmDatabase.Connection);
        return site;
    }

    [Fact]
    public void PicksAReportOfTheTreeAfterItsFirstLoad()
    {
        string name = GsmDatabase.Unique("plan");
        int planner = GsmDatabase.AddUser(name, new eyeShare_Encr.eyeShare_Encr().ComputeHash("plan", "SHA512", null));
        GsmDatabase.Scalar("UPDATE dbo.Accounts SET Role = 4 WHERE Unumber = @p0", planner);
        string duty = GsmDatabase.Unique("Duty ");
        GsmDatabase.AddDuty(duty, planner);
        Browser browser = new Browser(Prefix).SignIn(name, "plan");
        Assert.Contains("Reports.aspx", browser.Url);
        Match node = Regex.Match(browser.Page, "__doPostBack\\(&#39;([^&]+)&#39;,&#39;([\\d.]+)&#39;\\)\"[^>]*>Duty members<");

        browser.PostBack(node.Groups[1].Value, node.Groups[2].Value);

        Assert.Contains("<td>" + duty + "</td>", browser.Page);
    }
}
