using System.IO;
using System.Linq;
using System.Workflow.Activities;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Serialization;
using System.Xml;
using ActivityLibrary;
using Xunit;

public class XomlTests
{
    [Fact]
    public void WorkflowOfActivitiesRoundTripsThroughXoml()
    {
        var workflow = new SequentialWorkflowActivity { Name = "Workflow1" };
        var ping = new Ping { Name = "ping1", TimeInSeconds = 30 };
        var ifElse = new IfElseActivity { Name = "ifElse1" };
        var branch = new IfElseBranchActivity { Name = "branch1" };
        branch.Activities.Add(new ReturnValue { Name = "returnValue1", Value = "Success", UseStoredValue = true, Type = ActivityLibrary.ValueType.StoredValue });
        ifElse.Activities.Add(branch);
        var disabled = new TSQLQuery { Name = "query1", Query = "SELECT 'a<b'", Enabled = false };
        workflow.Activities.Add(ping);
        workflow.Activities.Add(ifElse);
        workflow.Activities.Add(disabled);

        var text = new StringWriter();
        using (XmlWriter writer = XmlWriter.Create(text))
            new WorkflowMarkupSerializer().Serialize(writer, workflow);
        string xoml = text.ToString();

        var document = new XmlDocument();
        document.LoadXml(xoml);
        XmlElement pingElement = (XmlElement)document.GetElementsByTagName("ns0:Ping")[0];
        Assert.Equal("ping1", pingElement.GetAttribute("x:Name"));
        Assert.Equal("00:00:30", pingElement.GetAttribute("Timeout"));
        Assert.False(pingElement.HasAttribute("Enabled"));
        Assert.Equal("False", ((XmlElement)document.GetElementsByTagName("ns0:TSQLQuery")[0]).GetAttribute("Enabled"));
        Assert.Equal("ns0:ReturnValue", document.GetElementsByTagName("IfElseBranchActivity")[0].FirstChild.Name);

        var read = (SequentialWorkflowActivity)new WorkflowMarkupSerializer().Deserialize(XmlReader.Create(new StringReader(xoml)));
        Assert.Equal(new[] { "ping1", "ifElse1", "query1" }, read.Activities.Select(a => a.Name));
        var readPing = Assert.IsType<Ping>(read.Activities[0]);
        Assert.Equal(System.TimeSpan.FromSeconds(30), readPing.Timeout);
        var readReturn = Assert.IsType<ReturnValue>(((CompositeActivity)((CompositeActivity)read.Activities[1]).Activities[0]).Activities[0]);
        Assert.Equal(ActivityLibrary.ValueType.StoredValue, readReturn.Type);
        Assert.Equal("Success", readReturn.Value);
        Assert.Same(read, readPing.Parent);
        var readQuery = Assert.IsType<TSQLQuery>(read.Activities[2]);
        Assert.False(readQuery.Enabled);
        Assert.Equal("SELECT 'a<b'", readQuery.Query);
    }
}
