using System;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using TextBox = System.Web.UI.WebControls.TextBox;
using CommonInfrastructure.Enums;
using eyeShareUiInfrastructure.State;
using Microsoft.Reporting.WebForms;
using Syncfusion.Web.UI.WebControls.Tools;
using Xunit;

/// <summary>
/// The reporting site's jobs through its own pages' code, in a request with a session, against the SQL
/// Server and report server stand-ins. The engine refuses the licence, so each test begins where a
/// licensed start leaves the site: started, with the product's settings in the application state.
/// </summary>
public class ReportsTests
{
    private const BindingFlags Members = BindingFlags.Instance | BindingFlags.Static | BindingFlags.NonPublic | BindingFlags.Public;

    public ReportsTests()
    {
        HttpContext context = RequestContext.Start("eyeShareReportServer.Tests", "http://127.0.0.1/Pages/Login.aspx");
        typeof(ConfigModule).GetField("_hasApplicationStarted", Members).SetValue(null, true);
        NameValueCollection settings = new NameValueCollection();
        settings["ActiveDirectoryAuthentication"] = "eyeShare";
        context.Application["ApplicationSettings"] = settings;
        new ReportSynchronizer(new ReportManager(), new DbSyncInfoPersistor()).SynchronizeReports();
    }

    /// <summary>A page of the site with the controls its markup declares.</summary>
    private static T NewPage<T>() where T : Page, new()
    {
        T page = new T();
        // The request a page processes, as ProcessRequest hands it.
        typeof(Page).GetField("_context", Members).SetValue(page, HttpContext.Current);
        typeof(Page).GetField("_application", Members).SetValue(page, HttpContext.Current.Application);
        typeof(Page).GetField("_response", Members).SetValue(page, HttpContext.Current.Response);
        typeof(Page).GetField("_request", Members).SetValue(page, HttpContext.Current.Request);
        foreach (FieldInfo field in typeof(T).GetFields(Members).Where(f => typeof(Control).IsAssignableFrom(f.FieldType) && !f.IsStatic))
        {
            Control control = (Control)Activator.CreateInstance(field.FieldType);
            field.SetValue(page, control);
        }
        UserControls_ReportsMenu menu = typeof(T).GetField("ucMenu", Members)?.GetValue(page) as UserControls_ReportsMenu;
        if (menu != null)
        {
            typeof(UserControls_ReportsMenu).GetField("tvReports", Members).SetValue(menu, new TreeView());
        }
        return page;
    }

    private static object Call(object target, string method, params object[] args)
    {
        return target.GetType().GetMethod(method, Members).Invoke(target, args);
    }

    private static T Field<T>(object target, string name)
    {
        return (T)target.GetType().GetField(name, Members).GetValue(target);
    }

    private static int AddUser(string password, int role)
    {
        int user = GsmDatabase.AddUser(GsmDatabase.Unique("rep"), new eyeShare_Encr.eyeShare_Encr().ComputeHash(password, "SHA512", null));
        GsmDatabase.Scalar("UPDATE dbo.Accounts SET Role = @p0 WHERE Unumber = @p1", role, user);
        return user;
    }

    private static LoggedInUserState LogIn(int user, string password)
    {
        HttpContext.Current.Session.Clear();
        Login login = NewPage<Login>();
        Field<TextBox>(login, "txtUsername").Text = GsmDatabase.Scalar("SELECT Uname FROM dbo.Accounts WHERE Unumber = @p0", user).ToString();
        Field<TextBox>(login, "txtPassword").Text = password;
        Call(login, "btnLogin_Click", login, EventArgs.Empty);
        return HttpContext.Current.Session["LoggedInUserState"] as LoggedInUserState;
    }

    private static Pages_Reports OpenReports()
    {
        Pages_Reports reports = NewPage<Pages_Reports>();
        Call(reports, "OnInit", EventArgs.Empty);
        Call(reports, "Page_Load", reports, EventArgs.Empty);
        return reports;
    }

    private static string[] Texts(System.Collections.Generic.IEnumerable<TreeViewNode> nodes)
    {
        return nodes.SelectMany(n => new[] { n.Text }.Concat(Texts(n.Items))).ToArray();
    }

    [Fact]
    public void LogsInADutyPlannerAndRefusesAMemberWithoutWritePermission()
    {
        int planner = AddUser("plan", 4);
        int member = AddUser("member", 4);
        GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), planner, member);

        LoggedInUserState state = LogIn(planner, "plan");
        Assert.NotNull(state);
        Assert.Equal(PermissionLevel.Write, state.CurrPermissionOnDuty);

        Assert.Null(LogIn(member, "member"));
        Assert.Null(LogIn(planner, "wrong"));
    }

    [Fact]
    public void ShowsTheAdminEveryReportAndAPlannerTheDutiesReports()
    {
        LogIn(AddUser("admin", (int)UserRole.Admin), "admin");
        TreeView adminTree = OpenReports().Menu();
        Assert.Equal(new[] { "Duties", "Duty members", "Accounts" }, Texts(adminTree.Items));
        Assert.False(adminTree.Items[0].Selectable);

        int planner = AddUser("plan", 4);
        GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), planner);
        LogIn(planner, "plan");
        Assert.Equal(new[] { "Duty members" }, Texts(OpenReports().Menu().Items));
    }

    [Fact]
    public void ShowsAReportOfThePermittedTreeOnly()
    {
        int planner = AddUser("plan", 4);
        string duty = GsmDatabase.Unique("Duty ");
        GsmDatabase.AddDuty(duty, planner);
        LogIn(planner, "plan");
        Pages_Reports reports = OpenReports();
        ReportViewer viewer = Field<ReportViewer>(reports, "ReportViewer1");

        Call(reports, "DisplayReport", new TreeViewNode { Value = "/Accounts" });
        Assert.False(viewer.Visible);

        Call(reports, "DisplayReport", reports.Menu().Items[0]);
        StringWriter html = new StringWriter();
        viewer.RenderControl(new HtmlTextWriter(html));
        Assert.True(viewer.Visible);
        Assert.Contains("<td>" + duty + "</td>", html.ToString());
    }

    [Fact]
    public void SynchronisingTwiceWritesTheSyncDatesOnceAndThenSkips()
    {
        ReportManager manager = new ReportManager();
        LocalReportDetails local = manager.GetLocalReports().Single(r => r.FullPath == "/Duties/Duty members");
        string stored = Path.Combine(Environment.GetEnvironmentVariable("REPORTSTUB_DATA") ?? Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".local/share/reportstub"), "Duties/Duty members.rdl");
        GsmDatabase.Scalar("DELETE FROM dbo.TBL_ReportSyncInfo WHERE ReportFullPath = @p0", local.FullPath);

        new ReportSynchronizer(manager, new DbSyncInfoPersistor()).SynchronizeReports();
        DateTime uploaded = File.GetLastWriteTimeUtc(stored);
        Assert.Equal(local.RdlLastWrite, Convert.ToDateTime(GsmDatabase.Scalar("SELECT ReportDate FROM dbo.TBL_ReportSyncInfo WHERE ReportFullPath = @p0", local.FullPath)));

        System.Threading.Thread.Sleep(1100);
        new ReportSynchronizer(manager, new DbSyncInfoPersistor()).SynchronizeReports();
        Assert.Equal(uploaded, File.GetLastWriteTimeUtc(stored));
        Assert.Equal(1, Convert.ToInt32(GsmDatabase.Scalar("SELECT COUNT(*) FROM dbo.TBL_ReportSyncInfo WHERE ReportFullPath = @p0", local.FullPath)));
    }

    [Fact]
    public void KeepsTheSyncDatesOfAKnownPathAndPassesOnAnInsertThatFailsOtherwise()
    {
        string path = "/Duties/" + Guid.NewGuid();
        DateTime day = new DateTime(2030, 1, 1);
        evriZo.DataAccess.ReportSyncInfoDAL.AddReportSyncInfo(path, day, day, day);

        evriZo.DataAccess.ReportSyncInfoDAL.AddReportSyncInfo(path, day.AddDays(1), day, day);
        Assert.Equal(day, Convert.ToDateTime(GsmDatabase.Scalar("SELECT MetaDataDate FROM dbo.TBL_ReportSyncInfo WHERE ReportFullPath = @p0", path)));
        // A date before the database's first one is refused, and the caller learns it.
        Assert.ThrowsAny<Exception>(() => evriZo.DataAccess.ReportSyncInfoDAL.AddReportSyncInfo(path + "/new", DateTime.MinValue, day, day));
        GsmDatabase.Scalar("DELETE FROM dbo.TBL_ReportSyncInfo WHERE ReportFullPath LIKE @p0", path + "%");
    }
}

internal static class ReportsPageExtensions
{
    public static TreeView Menu(this Pages_Reports reports)
    {
        return ((UserControls_ReportsMenu)reports.GetType().GetField("ucMenu", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(reports)).Menu;
    }
}
