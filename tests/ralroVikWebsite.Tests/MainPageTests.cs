using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Configuration;
using System.IO;
using System.Linq;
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
/// engine stand-in refuses the licence, so the test sets that state itself): its jobs as a browser
/// does them, through its pages' forms and postbacks.
/// </summary>
public class MainPageTests
{
    /// <summary>Sets up what ConfigModule's licensed start sets.</summary>
    public class GsmSite : LicensedSite
    {
        protected override void SetUp(HttpApplicationState application)
        {
            application["GeneralSettings"] = ConfigurationManager.GetSection("General/GeneralSettings");
            application["SessionTimeOutWarning"] = ConfigurationManager.GetSection("General/SessionTimeOutWarning");
            application["Init"] = "1";
        }

        public void RemoveCached(string key)
        {
            HttpRuntime.Cache.Remove(key);
        }
    }

    static readonly string Prefix = "http://127.0.0.1:" + (18000 + new Random().Next(1000)) + "/";
    static readonly GsmSite Site = LicensedSite.Serve<GsmSite>("024_ASP/src", Prefix);

    static readonly string Hash = new eyeShare_Encr.eyeShare_Encr().ComputeHash("secret", "SHA512", null);

    static string Name(int user)
    {
        return GsmDatabase.Scalar("SELECT Uname FROM dbo.Accounts WHERE Unumber = @p0", user).ToString();
    }

    static int Saved(int duty, int user)
    {
        return Convert.ToInt32(GsmDatabase.Scalar("SELECT COUNT(*) FROM dbo.DutyDetails WHERE DutyId = @p0 AND UserId = @p1", duty, user));
    }

    [Fact]
    public void ListsTheDutiesOnTheMainPageAfterSigningIn()
    {
        int user = GsmDatabase.AddUser(GsmDatabase.Unique("main"), Hash);
        GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), user);
        // The list is cached for ten minutes: an earlier test's list may lack this duty.
        Site.RemoveCached("AllDutyDataSet");

        Browser browser = new Browser(Prefix).SignIn(Name(user), "secret");

        // The first page of duties by name, each row opening its duty.
        Assert.Contains("Main.aspx", browser.Url);
        string first = Regex.Match(browser.Page, "OnGridViewRowSelected\\(&#39;ucDutyGrid_gvDuty&#39;,&#39;(\\d+)&#39;\\);\">\\s*<td>([^<]*)</td>").Groups[1].Value;
        Assert.Contains(">" + GsmDatabase.Scalar("SELECT Dname FROM dbo.Duty WHERE Dnumber = @p0", int.Parse(first)) + "</td>", browser.Page);
        Assert.Contains("Welcome, " + Name(user), browser.Page);
    }

    [Fact]
    public void AssignsAShiftByItsSlotMovesItSavesAndDeletesIt()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"), Hash);
        int member = GsmDatabase.AddUser(GsmDatabase.Unique("mem"));
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor, member);
        DateTime day = DateTime.UtcNow.Date.AddDays(1);
        Browser browser = new Browser(Prefix).SignIn(Name(supervisor), "secret").OpenDuty(duty);
        string scheduler = "ucRadScheduler$RadScheduler1";

        // A click on 10:00 gives the member the duty's time frame around it (the whole day).
        browser.PostBack(scheduler, "insert|" + day.AddHours(10).Ticks, "ucRadScheduler$ddlUsers", member.ToString());
        Assert.Equal(new[] { Tuple.Create(day, day.AddDays(1)) }, browser.Shifts());
        browser.PostBack(scheduler, "insert|" + day.AddHours(12).Ticks, "ucRadScheduler$ddlUsers", member.ToString());
        Assert.Contains("This user is already assigned", browser.Page);
        Assert.Equal(0, Saved(duty, member));

        string id = Regex.Match(browser.Page, "class=\"rsApt\" data-id=\"(-?\\d+)\"").Groups[1].Value;
        browser.PostBack(scheduler, "update|" + id + "|" + day.AddHours(6).Ticks + "|" + day.AddDays(1).Ticks);
        browser.PostBack("ucRadScheduler$tbSchedulerAction$tbSchedulerActions", "0");
        Assert.Equal(day.AddHours(6), Convert.ToDateTime(GsmDatabase.Scalar("SELECT StartTime FROM dbo.DutyDetails WHERE DutyId = @p0 AND UserId = @p1", duty, member)));

        // The shift clicked in the browser is the selected one in the schedule's state bag.
        string state = browser.Fields()["ucRadScheduler$sbSched"];
        string selected = Regex.Match(state, "\"CurrApps\":\\[(\\{.*?\\})\\]").Groups[1].Value;
        browser.PostBack("ucRadScheduler$tbSchedulerAction$tbSchedulerActions", "1", "ucRadScheduler$sbSched", state.Replace("\"SelectedApp\":null", "\"SelectedApp\":" + selected));
        browser.PostBack("ucRadScheduler$tbSchedulerAction$tbSchedulerActions", "0");
        Assert.Empty(browser.Shifts());
        Assert.Equal(0, Saved(duty, member));
    }

    [Fact]
    public void ShowsTheScheduleByDayWeekAndMonth()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"), Hash);
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor);
        DateTime today = DateTime.UtcNow.Date;
        GsmDatabase.AddShift(duty, supervisor, today.AddHours(1), today.AddHours(2));
        Browser browser = new Browser(Prefix).SignIn(Name(supervisor), "secret").OpenDuty(duty);
        string views = "ucRadScheduler$tbSchedulerType$tbSchedulerType";

        Assert.Equal(7, Regex.Matches(browser.Page, "<th class=\"rsHeader\">[A-Z][a-z][a-z],").Count);
        browser.PostBack(views, "0");
        Assert.Single(browser.Shifts());
        browser.PostBack("ucRadScheduler$lnkNextPeriod");
        Assert.Empty(browser.Shifts());
        Assert.Contains(today.AddDays(1).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) + "</span>", browser.Page);
        browser.PostBack(views, "2");
        Assert.Single(browser.Shifts());
        Assert.DoesNotContain("insert|", browser.Page);
    }

    [Fact]
    public void AddsAndRemovesShiftsOverARangeByTimeFramesAndWeekdays()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"), Hash);
        int member = GsmDatabase.AddUser(GsmDatabase.Unique("mem"));
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor, member);
        GsmDatabase.Scalar("UPDATE dbo.DutyTimeFrames SET EndTime = '2000-01-01 08:00:00' WHERE DutyId = @p0", duty);
        GsmDatabase.Scalar("INSERT INTO dbo.DutyTimeFrames (DutyId, TimeFrameIndex, StartTime, EndTime) VALUES (@p0, 1, '2000-01-01 08:00:00', '2000-01-02 00:00:00')", duty);
        DateTime monday = DateTime.UtcNow.Date.AddDays(8 - (int)DateTime.UtcNow.DayOfWeek);
        Browser browser = new Browser(Prefix).SignIn(Name(supervisor), "secret").OpenDuty(duty);
        string[] range = { "ucShiftAssignment$ddlUsers", member.ToString(), "ucShiftAssignment$txtStartDate", monday.ToString("yyyy-MM-dd"),
            "ucShiftAssignment$txtEndDate", monday.AddDays(6).ToString("yyyy-MM-dd"), "ucShiftAssignment$repShifts$ctl00$chkShiftInclude", null };
        Func<string, string[], string[]> days = (action, weekdays) => range.Concat(new[] { "ucShiftAssignment$rblActionType", action })
            .Concat(Enumerable.Range(0, 7).SelectMany(i => new[] { "ucShiftAssignment$cblDaysOfWeek$" + i, weekdays.Contains(i.ToString()) ? ((i + 1) % 7).ToString() : null })).ToArray();

        // The second time frame (08:00-24:00) on Monday to Friday.
        browser.PostBack("ucRadScheduler$tbSchedulerAction$tbSchedulerActions", "2");
        browser.PostBack("ucShiftAssignment$btnOk", "", days("add", new[] { "0", "1", "2", "3", "4" }));
        browser.PostBack("ucRadScheduler$tbSchedulerAction$tbSchedulerActions", "0");
        Assert.Equal(5, Saved(duty, member));
        Assert.Equal(0, Convert.ToInt32(GsmDatabase.Scalar("SELECT COUNT(*) FROM dbo.DutyDetails WHERE DutyId = @p0 AND StartTime = @p1", duty, monday)));

        // Tuesday and Wednesday removed.
        browser.PostBack("ucRadScheduler$tbSchedulerAction$tbSchedulerActions", "2");
        browser.PostBack("ucShiftAssignment$btnOk", "", days("del", new[] { "1", "2" }));
        browser.PostBack("ucRadScheduler$tbSchedulerAction$tbSchedulerActions", "0");
        Assert.Equal(3, Saved(duty, member));
    }

    [Fact]
    public void SearchesWhoIsOnDutyInATimeWindow()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"), Hash, GsmDatabase.Unique("05"));
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor);
        DateTime start = DateTime.UtcNow.Date.AddDays(3).AddHours(9);
        GsmDatabase.AddShift(duty, supervisor, start, start.AddHours(8));
        Browser browser = new Browser(Prefix).SignIn(Name(supervisor), "secret").PostBack("tbNavigation$tbNavigation", "0");

        browser.PostBack("ucDutySummaryView$btnSearch", "", "ucDutySummaryView$txtStartDateTime", start.AddHours(1).ToString("yyyy-MM-ddTHH:mm"),
            "ucDutySummaryView$txtEndDateTime", start.AddHours(2).ToString("yyyy-MM-ddTHH:mm"));

        Assert.Contains(Name(supervisor), browser.Page);
        Assert.Contains(GsmDatabase.Scalar("SELECT Pnumber2 FROM dbo.Accounts WHERE Unumber = @p0", supervisor).ToString(), browser.Page);
    }

    [Fact]
    public void EditsADutysTimeFramesAndMembersThroughItsScriptService()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"), Hash);
        int member = GsmDatabase.AddUser(GsmDatabase.Unique("mem"));
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor);
        Browser browser = new Browser(Prefix).SignIn(Name(supervisor), "secret").OpenDuty(duty).PostBack("ucRadScheduler$tbSchedulerAction$tbSchedulerActions", "3");
        Assert.Contains("BuildTimeFrameRow(", browser.Page);

        string answer = browser.CallService("Services/DutyManagementWebService.asmx/UpdateDutyData", "{\"dutyData\":{\"Site\":1,\"FollowTheSun\":0,\"TimeFrames\":["
            + "{\"StartTimeHour\":\"0\",\"StartTimeMinute\":\"0\",\"EndTimeHour\":\"12\",\"EndTimeMinute\":\"0\"},"
            + "{\"StartTimeHour\":\"12\",\"StartTimeMinute\":\"0\",\"EndTimeHour\":\"0\",\"EndTimeMinute\":\"0\"}],"
            + "\"Users\":[{\"Id\":" + supervisor + "},{\"Id\":" + member + "}]}}");

        Assert.Contains("\"Text\":\"ok\"", answer);
        Assert.Equal(2, Convert.ToInt32(GsmDatabase.Scalar("SELECT COUNT(*) FROM dbo.DutyTimeFrames WHERE DutyId = @p0", duty)));
        Assert.Equal(1, Convert.ToInt32(GsmDatabase.Scalar("SELECT COUNT(*) FROM dbo.Duty_Users WHERE DutyId = @p0 AND UserId = @p1 AND Deleted = 0", duty, member)));
    }

    [Fact]
    public void ShowsTheProfileAndSavesItsPhoneNumbers()
    {
        int user = GsmDatabase.AddUser(GsmDatabase.Unique("prof"), Hash, GsmDatabase.Unique("052"));
        // A profile as the console keeps it: every detail filled in.
        GsmDatabase.Scalar("UPDATE dbo.Accounts SET Descp = '', Email = '', EmployeeNumber = '', HomePhoneNumber = '', Office = '', Pnumber1 = '', SMSLength = 70, Skypeuser = '', UserColor = '1,2,3', WorkPhoneNumber = '' WHERE Unumber = @p0", user);
        Browser browser = new Browser(Prefix).SignIn(Name(user), "secret").PostBack("tbNavigation$tbNavigation", "1");
        Assert.Equal(Name(user), browser.Fields()["ucUserDetails$txtUserName"]);

        string mobile = GsmDatabase.Unique("054"), phone = GsmDatabase.Unique("031"), home = GsmDatabase.Unique("032");
        string answer = browser.CallService("Services/UserWebService.asmx/UpdateUserAccount",
            "{\"sUserNumber\":\"" + user + "\",\"phoneNumber\":\"" + phone + "\",\"mobileNumber\":\"" + mobile + "\",\"homeNumber\":\"" + home + "\"}");

        Assert.Contains("\"Text\":\"ok\"", answer);
        Assert.Equal(mobile, GsmDatabase.Scalar("SELECT Pnumber2 FROM dbo.Accounts WHERE Unumber = @p0", user));

        // Another user's mobile number is refused.
        string taken = GsmDatabase.Unique("054");
        GsmDatabase.AddUser(GsmDatabase.Unique("other"), null, taken);
        answer = browser.CallService("Services/UserWebService.asmx/UpdateUserAccount",
            "{\"sUserNumber\":\"" + user + "\",\"phoneNumber\":\"" + phone + "\",\"mobileNumber\":\"" + taken + "\",\"homeNumber\":\"" + home + "\"}");
        Assert.Contains("\"Text\":\"err\"", answer);
        Assert.Equal(mobile, GsmDatabase.Scalar("SELECT Pnumber2 FROM dbo.Accounts WHERE Unumber = @p0", user));
    }

    [Fact]
    public void LetsAGuestViewADutyWithoutEditing()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"), Hash);
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor);

        Browser guest = new Browser(Prefix).Get("Pages/Login.aspx").PostBack("lbAnnonLogin").OpenDuty(duty);

        Assert.Contains("Welcome Anonymous", guest.Page);
        Assert.Contains("ucRadScheduler_RadScheduler1", guest.Page);
        Assert.DoesNotContain("insert|", guest.Page);
        Assert.DoesNotContain("Edit Duty", guest.Page);
    }

    [Fact]
    public void SigningOutReleasesTheDutyToAnotherSupervisor()
    {
        int first = GsmDatabase.AddUser(GsmDatabase.Unique("sup"), Hash);
        int second = GsmDatabase.AddUser(GsmDatabase.Unique("sup"), Hash);
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), first);
        GsmDatabase.Scalar("INSERT INTO dbo.Duty_Users (DutyId, UserId, PermissionId, Deleted) VALUES (@p0, @p1, 1, 0)", duty, second);
        Browser firstBrowser = new Browser(Prefix).SignIn(Name(first), "secret").OpenDuty(duty);
        Browser secondBrowser = new Browser(Prefix).SignIn(Name(second), "secret").OpenDuty(duty);
        Assert.Contains("is already logged in to this duty", secondBrowser.Page);
        Assert.DoesNotContain("insert|", secondBrowser.Page);

        firstBrowser.Get("Pages/Logout.aspx");

        Assert.Contains("Login.aspx", firstBrowser.Url);
        Assert.Contains("insert|", secondBrowser.Get("Pages/Main.aspx").OpenDuty(duty).Page);
    }

    [Fact]
    public void ShowsTheErrorPageForAFailedRequest()
    {
        Browser browser = new Browser(Prefix).Get("Pages/Missing.aspx");

        Assert.Contains("eyeShare GSM Error", browser.Page);
        Assert.Contains("does not exist", browser.Page);
    }

    [Fact]
    public void ShowsTheAdministratorsProfileAsAFreshInstallSeedsIt()
    {
        // The password the console's first login gives the administrator.
        GsmDatabase.Scalar("UPDATE dbo.Accounts SET Password1 = @p0 WHERE Unumber = 1", new eyeShare_Encr.eyeShare_Encr().ComputeHash("Admin", "SHA512", null));
        Browser browser = new Browser(Prefix).SignIn("Admin", "Admin").PostBack("tbNavigation$tbNavigation", "1");
        Assert.Equal("Default Site", browser.Fields()["ucUserDetails$txtSite"]);
    }
}
