using System;
using System.IO;
using System.Web;
using CommonInfrastructure.Helpers;
using CommonUiInfrastructure.Helpers;
using CommonUiInfrastructure.Utilities;
using Xunit;

public class SlipTests
{
    [Fact]
    public void ConvertsToASitesTimeZoneWithMinutesAndNegativeOffsets()
    {
        DateTime noon = new DateTime(2030, 1, 1, 12, 0, 0);

        Assert.Equal(new DateTime(2030, 1, 1, 14, 55, 0), CommonUiUtilities.ConvertUtcToSiteTimeZone(noon, "GMT+02:55", false));
        Assert.Equal(new DateTime(2030, 1, 1, 6, 30, 0), CommonUiUtilities.ConvertUtcToSiteTimeZone(noon, "GMT-05:30", false));
        Assert.Equal(new DateTime(2030, 1, 1, 8, 0, 0), CommonUiUtilities.ConvertUtcToSiteTimeZone(noon, "GMT-05:00", true));
        Assert.Equal(noon, CommonUiUtilities.ConvertUtcToSiteTimeZone(noon, "UTC", true));
    }

    [Fact]
    public void BuildsLinksOfASiteAtTheRoot()
    {
        AppDomain.CurrentDomain.SetData(".appPath", AppDomain.CurrentDomain.BaseDirectory);
        AppDomain.CurrentDomain.SetData(".appVPath", "/");
        var worker = new System.Web.Hosting.SimpleWorkerRequest("/", AppDomain.CurrentDomain.BaseDirectory, "Pages/Main.aspx", "", new StringWriter());

        NavigationHelper.InitUrlPrefix(new HttpContext(worker).Request);

        Assert.Equal("http://127.0.0.1/Pages/Login.aspx", NavigationHelper.GetAbsoluteUrl("/Pages/Login.aspx"));
    }

    [Fact]
    public void DoesNotCacheAMissingValue()
    {
        int calls = 0;
        CacheHelper.CacheMethodDelegate<string> method = p => { calls++; return null; };

        Assert.Null(CacheHelper.CallCacheMethod("missing-" + Guid.NewGuid(), method, false));
        Assert.Null(CacheHelper.CallCacheMethod("missing-" + Guid.NewGuid(), method, CommonInfrastructure.Enums.ExpiryType.None, null, true));
        Assert.Equal(2, calls);
    }

    [Fact]
    public void ClearsTheCacheButForTheIgnoredKeys()
    {
        foreach (string key in new[] { "Settings_1", "Users_1", "Other" }) CacheHelper.AddObjectInCache(key, key);

        CacheHelper.ClearAllObjectsFromCache(new[] { "Settings_", "Users_" });

        Assert.NotNull(CacheHelper.Cache["Settings_1"]);
        Assert.NotNull(CacheHelper.Cache["Users_1"]);
        Assert.Null(CacheHelper.Cache["Other"]);
    }
}
