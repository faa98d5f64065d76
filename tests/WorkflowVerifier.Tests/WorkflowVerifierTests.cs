using System;
using System.Data.SqlClient;
using Xunit;

// Runs against the SQL Server stand-in that test.sh starts (stubs/SqlServer/start.sh) on 127.0.0.1.
public class WorkflowVerifierTests
{
    const string Connection = "Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa";

    static int Execute(string sql, params object[] values)
    {
        using (var connection = new SqlConnection(Connection))
        using (var cmd = new SqlCommand(sql + "; SELECT CAST(SCOPE_IDENTITY() AS int)", connection))
        {
            for (int i = 0; i < values.Length; i++)
                cmd.Parameters.AddWithValue("@p" + i, values[i]);
            connection.Open();
            object id = cmd.ExecuteScalar();
            return id is DBNull ? 0 : Convert.ToInt32(id);
        }
    }

    // A saved workflow as the designer writes it: a root sequence of ns0: activities.
    static int SaveWorkflow(string name, string activities)
    {
        string xoml = "<SequentialWorkflowActivity x:Name=\"Workflow1\" xmlns:ns0=\"clr-namespace:ActivityLibrary;Assembly=ActivityLibrary\" "
            + "xmlns:x=\"http://schemas.microsoft.com/winfx/2006/xaml\" xmlns=\"http://schemas.microsoft.com/winfx/2006/xaml/workflow\">"
            + activities + "</SequentialWorkflowActivity>";
        return Execute("INSERT INTO Plans (Name, Xoml, XomlStatus) VALUES (@p0, @p1, 0)", name, xoml);
    }

    [Fact]
    public void AHostUsedByASavedWorkflowCannotBeDeleted()
    {
        int used = Execute("INSERT INTO Hosts (Hname) VALUES ('used host')");
        int unused = Execute("INSERT INTO Hosts (Hname) VALUES ('unused host')");
        string name = "Ping " + Guid.NewGuid().ToString("N");
        int plan = SaveWorkflow(name, "<ns0:Ping x:Name=\"ping1\" HostId=\"" + used + "\" TypeName=\"Ping\" />");
        try
        {
            var verifier = new WorkflowVerifier.WorkflowVerifier(Connection);
            Assert.Contains(name, verifier.CanHostBeDeleted(used));
            Assert.DoesNotContain(name, verifier.CanHostBeDeleted(unused));
        }
        finally
        {
            Execute("DELETE FROM Plans WHERE Pnumber = @p0", plan);
        }
    }

    [Fact]
    public void AWorkflowIsNotReportedFreeWhenASavedWorkflowCannotBeRead()
    {
        int target = new Random().Next(100000, 900000);
        string name = "Caller " + Guid.NewGuid().ToString("N");
        int plan = SaveWorkflow(name, "<ns0:RunWorkflow x:Name=\"r1\" WorkflowID=\"" + target + "\" />");
        int broken = Execute("INSERT INTO Plans (Name, Xoml, XomlStatus) VALUES (@p0, @p1, 0)", "Broken " + Guid.NewGuid().ToString("N"), "<SequentialWorkflowActivity");
        try
        {
            Assert.ThrowsAny<System.Xml.XmlException>(() => new WorkflowVerifier.WorkflowVerifier(Connection).CanWorkflowBeDeleted(target));
        }
        finally
        {
            Execute("DELETE FROM Plans WHERE Pnumber IN (@p0, @p1)", plan, broken);
        }
    }

    [Fact]
    public void CommunicateEntriesAndDestinationsAreMatchedOneByOne()
    {
        int user = new Random().Next(100000, 900000), group = user + 1, template = user + 2;
        string name = "Communicate " + Guid.NewGuid().ToString("N");
        // the second entry of a type counts too; a template entry of 11 fields is not read past its end
        string data = "Group<value>" + (group + 10) + "<values>Group<value>" + group
            + "<values>a<value>b<value>c<value>d<value>e<value>f<value>g<value>h<value>i<value>Template<value>k"
            + "<values>a<value>b<value>c<value>d<value>e<value>f<value>g<value>h<value>i<value>Template<value>k<value>l<value>" + template;
        // a Group destination and a User destination: each number belongs to its own type
        int plan = SaveWorkflow(name, "<ns0:Communicate x:Name=\"c1\" TypeName=\"Communicate\" SerializedData=\"" + System.Security.SecurityElement.Escape(data) + "\" />"
            + "<ns0:MakeCall x:Name=\"m1\" DestinationType=\"Group\" DestinationNumber=\"" + (user + 100) + "\" />"
            + "<ns0:MakeCall x:Name=\"m2\" DestinationType=\"User\" DestinationNumber=\"" + user + "\" />");
        try
        {
            var verifier = new WorkflowVerifier.WorkflowVerifier(Connection);
            Assert.Contains(name, verifier.CanGroupBeDeleted(group));
            Assert.Contains(name, verifier.CanTemplateBeDeleted(template));
            Assert.Contains(name, verifier.CanUserBeDeleted(user));
            Assert.DoesNotContain(name, verifier.CanGroupBeDeleted(user));
            Assert.DoesNotContain(name, verifier.CanUserBeDeleted(user + 100));
        }
        finally
        {
            Execute("DELETE FROM Plans WHERE Pnumber = @p0", plan);
        }
    }
}
