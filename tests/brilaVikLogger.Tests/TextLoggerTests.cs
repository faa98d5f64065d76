using System;
using System.IO;
using System.Reflection;
using brilaVik.Logger;
using Xunit;

public class TextLoggerTests
{
    private static string TodaysLog()
    {
        string dir = Path.Combine(Path.GetDirectoryName(typeof(TextLogger).Assembly.Location), "Logs");
        string path = Path.Combine(dir, "TestLog_" + DateTime.Now.ToString("ddMMyyyy") + ".log");
        using (var s = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            return new StreamReader(s).ReadToEnd();
    }

    [Fact]
    public void AppendsToTheDailyLogUpToTheConfiguredLevel()
    {
        string id = Guid.NewGuid().ToString("N");
        TextLogger.Append(TextLogger.Level.LOW, "low " + id);
        TextLogger.Append(TextLogger.Level.HIGH, "high " + id);
        TextLogger.Append(TextLogger.Level.OFF, "off " + id);
        string log = TodaysLog();
        Assert.Contains("low " + id, log);
        Assert.Contains("off " + id, log);
        Assert.DoesNotContain("high " + id, log);

        FieldInfo level = typeof(TextLogger).GetField("logLevel", BindingFlags.NonPublic | BindingFlags.Static);
        level.SetValue(null, (int)TextLogger.Level.OFF);
        try
        {
            TextLogger.Append(TextLogger.Level.OFF, "when off " + id);
            Assert.DoesNotContain("when off " + id, TodaysLog());
        }
        finally { level.SetValue(null, (int)TextLogger.Level.LOW); }
    }
}
