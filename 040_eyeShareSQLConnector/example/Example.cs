// Example of the SQL connector library (040), run by Mono's csharp (see the README): tests a connection to
// the SQL Server named on the command line (server, user, password), saves it as the connection settings
// and reads them back.
var connector = new eyeShareSQLConnector.SQLConnector();
Console.WriteLine("TestConnection: " + connector.TestConnection(Args[0], Args[1], Args[2], true));
connector.SaveConnectionSettings(Args[0], Args[1], Args[2], true);
Console.WriteLine("ReadSettings: " + connector.ReadSettings());
