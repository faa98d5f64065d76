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
    /// <summary>Synchronises the report definitions, as ConfigModule's licensed start does.</summary>
    public class ReportsSite : LicensedSite
    {
        protected override void SetUp(HttpApplicationState application)
        {
            new ReportSynchronizer(new ReportManager(), new DbSyncInfoPersistor()).SynchronizeReports();
        }
    }

    static readonly string Prefix = "http://127.0.0.1:" + (19000 + new Random().Next(1000)) + "/";
    static readonly ReportsSite Site = LicensedSite.Serve<ReportsSite>("025_ASP/src", Prefix);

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
