using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;
using Xunit;

/// <summary>
/// ixnoTo run as an administrator runs it, against the SQL Server stand-in, with the connection string
/// stored encrypted in the registry.
/// </summary>
public class ResetAdminTests
{
    const string Connection = "Data Source=127.0.0.1;Initial Catalog=brilaVik;User ID=sa;Password=sa";
    static readonly string Root = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."));
    readonly EyeShare_Encr.EyeShare_Encr encr = new EyeShare_Encr.EyeShare_Encr();

    static string AdminPassword(string set = null)
    {
        using (var connection = new SqlConnection(Connection))
        {
            connection.Open();
            if (set != null)
                new SqlCommand("UPDATE accounts SET password1 = @p WHERE unumber = 1", connection) { Parameters = { new SqlParameter("@p", set) } }.ExecuteNonQuery();
            return (string)new SqlCommand("SELECT password1 FROM accounts WHERE unumber = 1", connection).ExecuteScalar();
        }
    }

    static int Run(string answer)
    {
        var start = new ProcessStartInfo("mono", "ixnoTo.exe") { WorkingDirectory = Path.Combine(Root, "out"), UseShellExecute = false, RedirectStandardInput = true, RedirectStandardOutput = true };
        using (var reset = Process.Start(start))
        {
            reset.StandardInput.Write(answer + "\n\n");
            reset.StandardInput.Close();
            reset.StandardOutput.ReadToEnd();
            reset.WaitForExit();
            return reset.ExitCode;
        }
    }

    [Fact]
    public void ResetsTheAdminPasswordOnlyWhenAsked()
    {
        using (RegistryKey key = Registry.LocalMachine.CreateSubKey("Software\\brilaVik"))
            key.SetValue("ConnectionString", encr.Enc(Connection, 0));
        string before = AdminPassword();
        AdminPassword("forgotten");
        try
        {
            Run("n");
            Assert.Equal("forgotten", AdminPassword());

            Run("y");
            Assert.True(encr.VerifyHash("Admin", "SHA512", AdminPassword()));
        }
        finally { AdminPassword(before); }
    }
}
