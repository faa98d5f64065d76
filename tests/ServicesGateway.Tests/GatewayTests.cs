using System;
using System.Linq;
using eyeShareService.DataEntities;
using ServicesGateway;
using Xunit;

public class GatewayTests
{
    static GatewayTests()
    {
        GsmDatabase.Scalar("SELECT 1");
    }

    [Fact]
    public void LoginFindsTheUserByNameWithItsHash()
    {
        string name = GsmDatabase.Unique("login");
        int user = GsmDatabase.AddUser(name, "hash-of-" + name);

        dsAccount account = eyeShareServiceGateway.GetUserForLogin(name);

        Assert.Equal(1, account.Accounts.Count);
        Assert.Equal(user, account.Accounts[0].Unumber);
        Assert.Equal("hash-of-" + name, account.Accounts[0].Password1);
        Assert.Equal(0, eyeShareServiceGateway.GetUserForLogin(name + "x").Accounts.Count);
    }

    [Fact]
    public void FillsADutyWithItsFiveTables()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"));
        int member = GsmDatabase.AddUser(GsmDatabase.Unique("mem"));
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor, member);
        GsmDatabase.AddShift(duty, member, new DateTime(2030, 1, 1, 8, 0, 0), new DateTime(2030, 1, 1, 16, 0, 0));

        dsDutyData data = eyeShareServiceGateway.FillDutyDataByDutyId(duty);

        Assert.Equal(duty, data.Duty[0].Dnumber);
        Assert.Equal(2, data.Accounts.Count);
        Assert.NotNull(data.Accounts.FindByUnumber(member));
        Assert.Equal(2, data.Duty_Users.Count);
        Assert.Equal(1, data.DutyDetails.Count);
        Assert.Equal(1, data.DutyTimeFrames.Count);
        Assert.Contains(eyeShareServiceGateway.GetAllDuties().Duty, d => d.Dnumber == duty);
    }

    [Fact]
    public void SavesAddedAndDeletedShifts()
    {
        int supervisor = GsmDatabase.AddUser(GsmDatabase.Unique("sup"));
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), supervisor);
        GsmDatabase.AddShift(duty, supervisor, new DateTime(2030, 2, 1, 8, 0, 0), new DateTime(2030, 2, 1, 16, 0, 0));

        dsDutyData data = eyeShareServiceGateway.FillDutyDataByDutyId(duty);
        data.DutyDetails[0].Delete();
        var row = data.DutyDetails.NewDutyDetailsRow();
        row.DutyId = duty;
        row.UserId = supervisor;
        row.UserLevel = 2;
        row.StartTime = new DateTime(2030, 2, 2, 0, 0, 0);
        row.EndTime = new DateTime(2030, 2, 2, 8, 0, 0);
        data.DutyDetails.AddDutyDetailsRow(row);
        eyeShareServiceGateway.DutyTablesUpdate(data);

        var stored = eyeShareServiceGateway.FillDutyDataByDutyId(duty).DutyDetails.Single();
        Assert.Equal(2, stored.UserLevel);
        Assert.Equal(new DateTime(2030, 2, 2, 0, 0, 0), stored.StartTime);
        Assert.Equal(1, eyeShareServiceGateway.FillPartialDutyDetailsByDutyId(duty, 2, new DateTime(2030, 2, 1), new DateTime(2030, 3, 1)).Count);
        Assert.Equal(0, eyeShareServiceGateway.FillPartialDutyDetailsByDutyId(duty, 1, new DateTime(2030, 2, 1), new DateTime(2030, 3, 1)).Count);
    }

    [Fact]
    public void FindsWhoIsOnDutyInATimeWindow()
    {
        string name = GsmDatabase.Unique("onduty");
        int user = GsmDatabase.AddUser(name, null, "0501234567");
        int duty = GsmDatabase.AddDuty(GsmDatabase.Unique("Duty "), user);
        GsmDatabase.AddShift(duty, user, new DateTime(2031, 5, 5, 8, 0, 0), new DateTime(2031, 5, 5, 16, 0, 0));

        var found = eyeShareServiceGateway.GetDutyDataByTimeFrame(new DateTime(2031, 5, 5, 10, 0, 0), new DateTime(2031, 5, 5, 11, 0, 0)).DutiesSearchResult;
        var missed = eyeShareServiceGateway.GetDutyDataByTimeFrame(new DateTime(2031, 5, 5, 17, 0, 0), new DateTime(2031, 5, 5, 18, 0, 0)).DutiesSearchResult;

        Assert.Contains(found.Rows.Cast<System.Data.DataRow>(), r => ((string)r["UserFullName"]).StartsWith(name) && (string)r["MobilePhoneNumber"] == "0501234567");
        Assert.DoesNotContain(missed.Rows.Cast<System.Data.DataRow>(), r => ((string)r["UserFullName"]).StartsWith(name));
    }

    [Fact]
    public void RefusesAPhoneNumberAnotherUserHas()
    {
        string phone = GsmDatabase.Unique("05");
        GsmDatabase.AddUser(GsmDatabase.Unique("owner"), null, phone);
        string name = GsmDatabase.Unique("other");
        GsmDatabase.AddUser(name);
        var account = eyeShareServiceGateway.GetUserForLogin(name);
        string error = null;

        account.Accounts[0].Pnumber2 = phone;
        Assert.False(eyeShareServiceGateway.AccountUpdateValidate(account.Accounts[0], ref error));
        Assert.Contains("SMS Number", error);

        account.Accounts[0].Pnumber2 = GsmDatabase.Unique("06");
        Assert.True(eyeShareServiceGateway.AccountUpdateValidate(account.Accounts[0], ref error));
        eyeShareServiceGateway.AccountUpdate(account);
        Assert.Equal(account.Accounts[0].Pnumber2, eyeShareServiceGateway.GetUserForLogin(name).Accounts[0].Pnumber2);
    }

    [Fact]
    public void ReadsTheSettingsAndUserDetails()
    {
        Assert.True(eyeShareServiceGateway.FillSettingsData().Settings.Count > 0);
        Assert.True(eyeShareServiceGateway.FillUserData().UserDetails.Rows.Count > 0);
    }

    [Fact]
    public void TheDutyManagersRowComparerHashesRowsOfOneIdAlike()
    {
        var comparer = (System.Collections.Generic.IEqualityComparer<dsDutyData.DutyDetailsRow>)Activator.CreateInstance(
            typeof(eyeShareUiInfrastructure.Managers.DutyManager).Assembly.GetType("eyeShareUiInfrastructure.Utils.RowComparer"));
        var saved = new dsDutyData().DutyDetails;
        var changes = new dsDutyData().DutyDetails;
        var row = saved.NewDutyDetailsRow();
        var copy = changes.NewDutyDetailsRow();
        var deleted = changes.NewDutyDetailsRow();
        row.ID = copy.ID = 5;
        saved.AddDutyDetailsRow(row);
        changes.AddDutyDetailsRow(copy);
        changes.AddDutyDetailsRow(deleted);
        deleted.AcceptChanges();
        deleted.Delete();

        Assert.Single(new[] { row, copy }.Distinct(comparer));
        Assert.Equal(2, new[] { row, deleted }.Distinct(comparer).Count());
        Assert.False(comparer.Equals(row, deleted));
    }
}
