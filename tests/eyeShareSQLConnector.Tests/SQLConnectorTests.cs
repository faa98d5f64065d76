using System.Data.SqlClient;
using eyeShareSQLConnector;
using Xunit;

/// <summary>
/// Against the SQL Server stand-in on 127.0.0.1:1433.
/// </summary>
public class SQLConnectorTests
{
    [Fact]
    public void SavesAWorkingConnectionStringAndReportsAWrongOne()
    {
        var connector = new SQLConnector();
        Assert.Equal("True", connector.TestConnection("127.0.0.1", "sa", "sa", true));
        Assert.NotEqual("True", connector.TestConnection("127.0.0.1,1", "sa", "sa", true));

        connector.SaveConnectionSettings("127.0.0.1", "sa", "sa", true);
        string saved = connector.ReadSettings();
        Assert.Contains("Data Source=127.0.0.1", saved);
        using (var connection = new SqlConnection(saved))
        {
            connection.Open();
            Assert.Equal(1, new SqlCommand("SELECT COUNT(*) FROM accounts WHERE unumber = 1", connection).ExecuteScalar());
        }
    }
}
