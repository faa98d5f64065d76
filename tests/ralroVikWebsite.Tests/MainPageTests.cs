using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Configuration;
using System.IO;
using System.Net;
using System.Net.Http;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Web;
using System.Web.Hosting;
using Xunit;

// The site's own application domain is not started while other tests set up a request in this one.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// The site served as stubs/WebServer serves it, in the state that a licensed start leaves (the
/// engine stand-in refuses the licence, so the test sets that state itself): its pages render.
/// </summary>
public class MainPageTests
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
            HttpApplicationState application = new HttpContext(new SimpleWorkerRequest("", "", new StringWriter())).Application;
            application["ApplicationSettings"] = settings;
            application["GeneralSettings"] = ConfigurationManager.GetSection("General/GeneralSettings");
            application["SessionTimeOutWarning"] = ConfigurationManager.GetSection("General/SessionTimeOutWarning");
            application["Init"] = "1";
            typeof(ConfigModule).GetField("_hasApplicationStarted", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, true);
            Listen(prefix);
        }
    }

    static readonly string Prefix = "http://127.0.0.1:" + (18000 + new Random().Next(1000)) + "/";
    static readonly object Started = StartSite();

    static object StartSite()
    {
        string root = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../../024_ASP/src"));
        foreach (Assembly assembly in new[] { typeof(MainPageTests).Assembly, typeof(ApplicationServer).Assembly, typeof(Xunit.Assert).Assembly })
        {
            File.Copy(assembly.Location, Path.Combine(root, "bin", Path.GetFileName(assembly.Location)), true);
        }
        var site = (LicensedSite)ApplicationHost.CreateApplicationHost(typeof(LicensedSite), "/", root);
        site.Start(Prefix, GsmDatabase.Connection);
        return site;
    }

    static string Field(string page, string name)
    {
        Match match = Regex.Match(page, "id=\"" + name + "\" value=\"([^\"]*)\"");
        return match.Success ? WebUtility.HtmlDecode(match.Groups[1].Value) : "";
    }

    [Fact]
    public void ListsTheDutiesOnTheMainPageAfterSigningIn()
    {
        string name = GsmDatabase.Unique("main");
        int user = GsmDatabase.AddUser(name, new eyeShare_Encr.eyeShare_Encr().ComputeHash("secret", "SHA512", null));
        GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), user);
        // The list shows its first page of duties by name.
        string duty = (string)GsmDatabase.Scalar("SELECT TOP 1 Dname FROM dbo.Duty ORDER BY Dname");
        var client = new HttpClient(new HttpClientHandler { CookieContainer = new CookieContainer() }) { BaseAddress = new Uri(Prefix) };

        string login = client.GetStringAsync("Pages/Login.aspx").Result;
        var form = new Dictionary<string, string> {
            { "__VIEWSTATE", Field(login, "__VIEWSTATE") }, { "__EVENTVALIDATION", Field(login, "__EVENTVALIDATION") },
            { "txtUsername", name }, { "txtPassword", "secret" }, { "btnLogin", "Sign in" } };
        HttpResponseMessage signedIn = client.PostAsync("Pages/Login.aspx", new FormUrlEncodedContent(form)).Result;
        string main = signedIn.Content.ReadAsStringAsync().Result;

        Assert.Contains("Main.aspx", signedIn.RequestMessage.RequestUri.AbsolutePath);
        Assert.Contains(duty, main);
        Assert.Contains("Welcome, " + name, main);
    }
}
