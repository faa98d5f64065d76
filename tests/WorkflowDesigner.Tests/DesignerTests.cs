using System;
using System.Data.SqlClient;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Workflow.Activities;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using WorkflowDesigner;
using Xunit;

// Runs under a display (xvfb-run) against the SQL Server stand-in that test.sh starts on 127.0.0.1.
// The shell is driven as a user drives it: toolbox double clicks, clicks on the surface, its tool buttons.
public class DesignerTests
{
    const string Connection = "Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa";
    // the engine's toolbox XML: the activities the designer may place
    const string Toolbox = "<Toolbox><Category Name=\"Flow\"><Item Type=\"System.Workflow.Activities.ParallelActivity\" Name=\"Parallel\" />"
        + "<Item Type=\"ActivityLibrary.Wait\" Name=\"Wait\" /></Category></Toolbox>";

    static T Field<T>(object owner, string name)
    {
        return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).GetValue(owner);
    }

    static void Raise(Control control, string method, EventArgs e)
    {
        typeof(Control).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { e });
        Application.DoEvents();
    }

    static WorkflowDesignerControl.WorkflowDesignerControl Designer(DesignerShell shell)
    {
        return Field<WorkflowDesignerControl.WorkflowDesignerControl>(shell, "workflowDesignerControl");
    }

    static void AddFromToolbox(DesignerShell shell, string item)
    {
        ListBox toolbox = Designer(shell).Controls.OfType<ListBox>().Single();
        toolbox.SelectedIndex = toolbox.FindStringExact(item);
        Raise(toolbox, "OnDoubleClick", EventArgs.Empty);
    }

    static void Select(DesignerShell shell, string activity)
    {
        WorkflowView view = Designer(shell).WorkflowView;
        Rectangle bounds = view.Designers.Single(d => d.Activity.Name == activity).Bounds;
        Raise(view, "OnMouseClick", new MouseEventArgs(MouseButtons.Left, 1, bounds.X + 5 + view.AutoScrollPosition.X, bounds.Y + 5 + view.AutoScrollPosition.Y, 0));
    }

    static string Verify(DesignerShell shell)
    {
        Field<ToolStripButton>(shell, "buttonVerify").PerformClick();
        Application.DoEvents();
        string summary = Field<Label>(shell, "lblWorkflowSummary").Text;
        Field<ToolStripButton>(shell, "buttonVerify").PerformClick();
        return summary + "\n" + string.Join("\n", Field<Panel>(shell, "panelWorkflowValidation").Controls.OfType<Label>().Select(l => l.Text));
    }

    static DesignerShell Open(DesignerShell shell)
    {
        shell.WindowState = FormWindowState.Normal;
        shell.Show();
        Application.DoEvents();
        return shell;
    }

    [Fact]
    public void DesignsSavesAndReopensAWorkflowAndVerifiesItsParallelBranches()
    {
        string name = "Flow '" + Guid.NewGuid().ToString("N").Substring(0, 8);
        DesignerShell shell = Open(new DesignerShell(Connection, Toolbox, WorkflowType.Standard, -1));
        AddFromToolbox(shell, "Wait");
        AddFromToolbox(shell, "Parallel");
        Select(shell, "sequenceActivity1");
        AddFromToolbox(shell, "Wait");
        Assert.Contains("1 error(s)", Verify(shell));
        Assert.Contains("Parallel activity (parallelActivity1) cannot have an empty branch (sequenceActivity2).", Verify(shell));
        Select(shell, "sequenceActivity2");
        AddFromToolbox(shell, "Wait");
        Assert.StartsWith("Workflow status: OK", Verify(shell));

        Field<ToolStripTextBox>(shell, "tbName").Text = name;
        Field<ToolStripButton>(shell, "buttonJustSave").PerformClick();
        shell.Hide();

        string xoml;
        using (var connection = new SqlConnection(Connection))
        using (var cmd = new SqlCommand("SELECT Xoml, XomlStatus FROM Plans WHERE Name = @name AND WorkflowType = 0", connection))
        {
            cmd.Parameters.AddWithValue("@name", name);
            connection.Open();
            using (var reader = cmd.ExecuteReader())
            {
                Assert.True(reader.Read());
                xoml = reader.GetString(0);
                Assert.Equal(0, reader.GetInt32(1));
            }
        }

        DesignerShell reopened = Open(new DesignerShell(name, "", xoml, Connection, Toolbox, WorkflowType.Standard));
        var root = (CompositeActivity)Designer(reopened).WorkflowView.RootActivity;
        Assert.IsType<ActivityLibrary.Wait>(root.Activities[0]);
        var parallel = Assert.IsType<ParallelActivity>(root.Activities[1]);
        Assert.Equal(new[] { "wait2", "wait3" }, parallel.Activities.Cast<CompositeActivity>().Select(b => b.Activities.Single().Name));
        Assert.Equal(7, Designer(reopened).designSurface.ComponentContainer.Components.Count);

        // removing a branch's only activity leaves that branch empty
        Select(reopened, "wait3");
        Field<ToolStripButton>(reopened, "buttonRemoveActivity").PerformClick();
        Assert.Contains("cannot have an empty branch (sequenceActivity2)", Verify(reopened));
        reopened.Hide();
    }

    // A loaded workflow: C# code, a wait, then an IfElse with one branch that starts with a ReturnValue;
    // when not valid, the code is not compiled and the ReturnValue's input is invalid.
    static string LoadedWorkflow(bool valid)
    {
        var workflow = new SequentialWorkflowActivity { Name = "Workflow1" };
        workflow.Activities.Add(new ActivityLibrary.CSharpCode { Name = "cSharpCode1", IsCompiled = valid, IsValid = true });
        workflow.Activities.Add(new ActivityLibrary.Wait { Name = "wait1" });
        var ifElse = new IfElseActivity { Name = "ifElseActivity1" };
        var branch = new IfElseBranchActivity { Name = "ifElseBranchActivity1" };
        branch.Activities.Add(new ActivityLibrary.ReturnValue { Name = "returnValue1", Value = "Success", UseBranchWhenTimeout = true, IsValid = valid });
        ifElse.Activities.Add(branch);
        workflow.Activities.Add(ifElse);
        var xoml = new System.IO.StringWriter();
        using (var writer = System.Xml.XmlWriter.Create(xoml))
            new System.Workflow.ComponentModel.Serialization.WorkflowMarkupSerializer().Serialize(writer, workflow);
        return xoml.ToString();
    }

    [Fact]
    public void VerifiesAOneBranchIfElseAndFlagsUncompiledCodeAndInvalidInput()
    {
        ActivityLibrary.DAL.ConnectionString = Connection;
        DesignerShell shell = Open(new DesignerShell("loaded", "", LoadedWorkflow(true), Connection, Toolbox, WorkflowType.General));
        Assert.StartsWith("Workflow status: OK", Verify(shell));
        shell.Hide();

        shell = Open(new DesignerShell("loaded", "", LoadedWorkflow(false), Connection, Toolbox, WorkflowType.General));
        string verification = Verify(shell);
        Assert.Contains("2 error(s)", verification);
        Assert.Contains("Code activity (cSharpCode1) must be compiled before saving the workflow.", verification);
        Assert.Contains("The input data in activity returnValue1 is invalid", verification);
        shell.Hide();
    }
}
