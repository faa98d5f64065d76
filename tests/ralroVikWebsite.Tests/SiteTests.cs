using System;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Web;
using System.Web.SessionState;
using CommonInfrastructure.Enums;
using eyeShareService.DataEntities;
using eyeShareUiInfrastructure.Managers;
using eyeShareUiInfrastructure.State;
using eyeShareUiInfrastructure.Structs;
using eyeShareUiInfrastructure.Structs.FunctionParameters;
using ServicesGateway;
using Xunit;

/// <summary>
/// The site's jobs through its own pages' and services' code, in a request with a session, against
/// the SQL Server stand-in.
/// </summary>
public class SiteTests
{
    public SiteTests()
    {
        RequestContext.Start("ralroVikWebsite.Tests", "http://127.0.0.1/Pages/Main.aspx");
    }

    private static LoggedInUserState LogIn(int user)
    {
        var state = new LoggedInUserState();
        state.UserAccountRow = eyeShareServiceGateway.GetUserForLogin(GsmDatabase.Scalar("SELECT Uname FROM dbo.Accounts WHERE Unumber = @p0", user).ToString()).Accounts[0];
        HttpContext.Current.Session["LoggedInUserState"] = state;
        return state;
    }

    private static object Call(object target, string method, params object[] args)
    {
        return target.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(target, args);
    }

    [Fact]
    public void LogsInWithItsOwnHashAndRefusesAWrongPassword()
    {
        string hash = new eyeShare_Encr.eyeShare_Encr().ComputeHash("secret", "SHA512", null);
        var login = new Login();

        Assert.True((bool)Call(login, "AuthenticateUser", "admin", "secret", hash, true, ""));
        Assert.False((bool)Call(login, "AuthenticateUser", "admin", "wrong", hash, true, ""));
    }

    [Fact]
    public void OpensADutyAsItsSupervisorAndRefusesASecondSupervisor()
    {
        int first = GsmDatabase.AddUser(GsmDatabase.Unique("sup"));
        int second = GsmDatabase.AddUser(GsmDatabase.Unique("sup"));
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), first);
        int otherDuty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), first);
        GsmDatabase.Scalar("INSERT INTO dbo.Duty_Users (DutyId, UserId, PermissionId, Deleted) VALUES (@p0, @p1, 1, 0)", duty, second);
        LoggedInUserState firstState = LogIn(first);
        LoggedInUserState holder;

        Assert.Equal(PermissionLevel.Manager, PermissionManager.GetCurrentUserPermissionOnDuty(duty));
        Assert.True(ConcurrentSupervisorsManager.Instance.TryViewDutyAsSupervisor(duty, firstState, out holder));
        Assert.True(ConcurrentSupervisorsManager.Instance.TryViewDutyAsSupervisor(otherDuty, firstState, out holder));

        LoggedInUserState secondState = LogIn(second);
        Assert.False(ConcurrentSupervisorsManager.Instance.TryViewDutyAsSupervisor(duty, secondState, out holder));
        Assert.Equal(first, holder.UserId);
        ConcurrentSupervisorsManager.Instance.ClearSupervisorEntries(first);

        // Signing out releases every duty the first supervisor held, not only the last opened.
        Assert.True(ConcurrentSupervisorsManager.Instance.TryViewDutyAsSupervisor(duty, secondState, out holder));
        ConcurrentSupervisorsManager.Instance.ClearSupervisorEntries(second);
    }

    [Fact]
    public void AssignsAShiftOnAnotherAndRefusesOneOverlappingTheUsersShift()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"));
        int member = GsmDatabase.AddUser(GsmDatabase.Unique("mem"));
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor, member);
        DateTime day = new DateTime(2032, 3, 10);
        GsmDatabase.AddShift(duty, supervisor, day.AddHours(8), day.AddHours(16));
        GsmDatabase.AddShift(duty, member, day.AddHours(10), day.AddHours(12));
        GsmDatabase.AddShift(duty, supervisor, day.AddDays(1).AddHours(8), day.AddDays(1).AddHours(16));
        var service = new SchedulerWebService();
        var rows = DutyManager.Instance.GetDutyDetails(day, day.AddDays(2), duty, 1, true).ToList();
        int onFirstDay = rows.Single(r => r.StartTime == day.AddHours(8)).ID;
        int onSecondDay = rows.Single(r => r.StartTime == day.AddDays(1).AddHours(8)).ID;

        // The member's 10:00-12:00 shift lies inside 08:00-16:00.
        Assert.False(service.AddAppointmentOnAppointment(duty, onFirstDay, member, 1, day.AddHours(8), day.AddHours(16)));
        Assert.True(service.AddAppointmentOnAppointment(duty, onSecondDay, member, 1, day.AddDays(1).AddHours(8), day.AddDays(1).AddHours(16)));

        DutyManager.Instance.SaveDutyDetails(duty);
        var saved = eyeShareServiceGateway.FillDutyDataByDutyId(duty).DutyDetails;
        Assert.Equal(4, saved.Count);
        Assert.Contains(saved, r => r.UserId == member && r.StartTime == day.AddDays(1).AddHours(8));
    }

    [Fact]
    public void FindsTheShiftOfATimeFrameAndItsConflicts()
    {
        var frames = new dsDutyData().DutyTimeFrames;
        frames.Rows.Add(1, 0, new DateTime(2000, 1, 1, 0, 0, 0), new DateTime(2000, 1, 1, 8, 0, 0));
        frames.Rows.Add(1, 1, new DateTime(2000, 1, 1, 8, 0, 0), new DateTime(2000, 1, 2, 0, 0, 0));
        var details = new dsDutyData().DutyDetails;
        details.Rows.Add(null, 1, 7, 1, new DateTime(2033, 1, 1, 9, 0, 0), new DateTime(2033, 1, 1, 10, 0, 0));

        var shift = ShiftsManager.AddShiftInTime(new DateTime(2033, 1, 1, 12, 0, 0), 1, 7, 1, details, frames);

        Assert.Equal(new DateTime(2033, 1, 1, 10, 0, 0), shift.StartTime);
        Assert.Equal(new DateTime(2033, 1, 2, 0, 0, 0), shift.EndTime);
        Assert.Single(ShiftsManager.GetConflictingRows(new DateTime(2033, 1, 1, 8, 0, 0), new DateTime(2033, 1, 1, 11, 0, 0), 7, 1, 1, int.MaxValue, details));
        Assert.Empty(ShiftsManager.GetConflictingRows(new DateTime(2033, 1, 1, 8, 0, 0), new DateTime(2033, 1, 1, 11, 0, 0), 8, 1, 1, int.MaxValue, details));
        // A click inside the user's own entry is refused.
        Assert.Null(ShiftsManager.AddShiftInTime(new DateTime(2033, 1, 1, 9, 30, 0), 1, 7, 1, details, frames));

        // Only the time after the longer of two nested conflicts is free.
        var conflicts = new[] { new Shift(new DateTime(2033, 1, 1, 8, 0, 0), new DateTime(2033, 1, 1, 15, 0, 0)), new Shift(new DateTime(2033, 1, 1, 10, 0, 0), new DateTime(2033, 1, 1, 11, 0, 0)) };
        var free = ShiftsManager.ResolveConflict(new Shift(new DateTime(2033, 1, 1, 8, 0, 0), new DateTime(2033, 1, 1, 16, 0, 0)), conflicts.OrderBy(c => c.StartTime)).Single();
        Assert.Equal(new DateTime(2033, 1, 1, 15, 0, 0), free.StartTime);
    }

    [Fact]
    public void EditsADutyAndRefusesTimeFramesThatDoNotCoverADay()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"));
        int member = GsmDatabase.AddUser(GsmDatabase.Unique("mem"));
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor);
        LoggedInUserState state = LogIn(supervisor);
        state.CurrLoggedInDuty = duty;
        state.CurrPermissionOnDuty = PermissionLevel.Manager;
        var service = new DutyManagementWebService();
        var edit = new DutyDetails { DutyId = duty, Site = 1, FollowTheSun = 1, Users = new[] { new User { Id = member } } };

        edit.TimeFrames = new[] { new TimeFrame { StartTimeHour = "0", StartTimeMinute = "0", EndTimeHour = "8", EndTimeMinute = "0" } };
        Assert.Equal("err", service.UpdateDutyData(edit).Text);

        edit.TimeFrames = new[]
        {
            new TimeFrame { StartTimeHour = "0", StartTimeMinute = "0", EndTimeHour = "8", EndTimeMinute = "0.5" },
            new TimeFrame { StartTimeHour = "8", StartTimeMinute = "0.5", EndTimeHour = "0", EndTimeMinute = "0" }
        };
        Assert.Equal("ok", service.UpdateDutyData(edit).Text);

        dsDutyData stored = eyeShareServiceGateway.FillDutyDataByDutyId(duty);
        Assert.Equal(1, stored.Duty[0].FollowTheSun);
        Assert.Equal(2, stored.Duty[0].DutyTimeFramesNumber);
        Assert.Equal(2, stored.DutyTimeFrames.Count);
        Assert.Contains(stored.Duty_Users, u => u.UserId == member && u.PermissionId == (int)PermissionLevel.Scheduler);
    }

    [Fact]
    public void RefusesToEditADutyWithoutTheSupervisorsPermission()
    {
        int user = GsmDatabase.AddUser(GsmDatabase.Unique("usr"));
        LoggedInUserState state = LogIn(user);
        state.CurrLoggedInDuty = 1;
        state.CurrPermissionOnDuty = PermissionLevel.Read;

        Assert.ThrowsAny<Exception>(() => new DutyManagementWebService().UpdateDutyData(new DutyDetails()));
    }
}
