using System;
using System.Data.SqlClient;

/// <summary>
/// The SQL Server stand-in (stubs/SqlServer, started by test.sh) as the site's configuration names it,
/// and rows of a duty of the tests' own.
/// </summary>
public static class GsmDatabase
{
    public const string Connection = "Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa";

    static GsmDatabase()
    {
        ConfigManager.ConfigCollection.Instance["ConnectionString"] = Connection;
    }

    public static object Scalar(string sql, params object[] values)
    {
        using (var connection = new SqlConnection(Connection))
        using (var command = new SqlCommand(sql, connection))
        {
            for (int i = 0; i < values.Length; i++)
            {
                command.Parameters.AddWithValue("@p" + i, values[i] ?? DBNull.Value);
            }
            connection.Open();
            return command.ExecuteScalar();
        }
    }

    /// <summary>A user with the given password hash; returns its number.</summary>
    public static int AddUser(string name, string passwordHash = null, string mobile = null)
    {
        return Convert.ToInt32(Scalar("INSERT INTO dbo.Accounts (Uname, FName, LName, Role, Password1, Deleted, Site, Pnumber2, MobilePhoneNumber) VALUES (@p0, @p0, 'Tester', 2, @p1, 0, 1, @p2, @p2); SELECT SCOPE_IDENTITY()", name, passwordHash, mobile));
    }

    /// <summary>A duty with a supervisor (permission 1) and members (permission 2); returns its number.</summary>
    public static int AddDuty(string name, int supervisor, params int[] members)
    {
        int duty = Convert.ToInt32(Scalar("INSERT INTO dbo.Duty (Dname, Ddescp, Site, DutyTimeFramesNumber, FollowTheSun) VALUES (@p0, 'test duty', 1, 1, 0); SELECT SCOPE_IDENTITY()", name));
        Scalar("INSERT INTO dbo.DutyTimeFrames (DutyId, TimeFrameIndex, StartTime, EndTime) VALUES (@p0, 0, '2000-01-01 00:00:00', '2000-01-02 00:00:00')", duty);
        Scalar("INSERT INTO dbo.Duty_Users (DutyId, UserId, PermissionId, Deleted) VALUES (@p0, @p1, 1, 0)", duty, supervisor);
        foreach (int member in members)
        {
            Scalar("INSERT INTO dbo.Duty_Users (DutyId, UserId, PermissionId, Deleted) VALUES (@p0, @p1, 2, 0)", duty, member);
        }
        return duty;
    }

    public static void AddShift(int duty, int user, DateTime start, DateTime end, int level = 1)
    {
        Scalar("INSERT INTO dbo.DutyDetails (DutyId, UserId, UserLevel, StartTime, EndTime) VALUES (@p0, @p1, @p2, @p3, @p4)", duty, user, level, start, end);
    }

    public static string Unique(string prefix)
    {
        return prefix + Guid.NewGuid().ToString("N").Substring(0, 8);
    }
}
