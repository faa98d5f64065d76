using System;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Workflow.Activities;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary;
using Xunit;

// Mono's WinForms and libgdiplus crash natively ("double free or corruption") when the dialog and view
// tests build controls on two threads at once: they run one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

// Opens an activity's settings dialog the way the designer does (a double click on the activity in
// the workflow view), fills it and presses OK from a timer while the dialog runs.
public class DialogTests
{
    const string Connection = "Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa";

    static DialogTests()
    {
        ActivityLibrary.DAL.ConnectionString = Connection;
        ActivityLibraryUserControls.DAL.ConnectionString = Connection;
    }

    static T Find<T>(Control parent, string name) where T : Control
    {
        return (T)parent.Controls.Find(name, true).First();
    }

    // Double-clicks the activity in a view of the workflow; fill runs on each open dialog until it returns true.
    static void EditInDesigner(Activity activity, Func<Form, bool> fill)
    {
        var workflow = new SequentialWorkflowActivity { Name = "Workflow1" };
        workflow.Activities.Add(activity);
        using (var host = new Form())
        using (var view = new WorkflowView { Dock = DockStyle.Fill })
        {
            host.Controls.Add(view);
            view.CreateControl();
            view.RootActivity = workflow;
            ActivityDesigner designer = view.GetDesigner(activity);
            Exception failure = null;
            int ticks = 0;
            var timer = new Timer { Interval = 200 };
            timer.Tick += (s, e) =>
            {
                timer.Stop();
                if (++ticks > 100)
                {
                    // Nothing answered for 20 s: close what is open so the test fails instead of hanging.
                    failure = new TimeoutException("The dialog did not close");
                    foreach (Form open in Application.OpenForms.Cast<Form>().Where(f => f != host).ToArray())
                        open.Close();
                    return;
                }
                try
                {
                    if (!Application.OpenForms.Cast<Form>().ToArray().Any(open => open != host && open.Visible && fill(open)))
                        timer.Start();
                }
                catch (Exception ex) { failure = ex; }
            };
            timer.Start();
            var click = new MouseEventArgs(MouseButtons.Left, 2, designer.Location.X + 5, designer.Location.Y + 5, 0);
            typeof(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(view, new object[] { click });
            timer.Dispose();
            if (failure != null)
                throw failure;
        }
    }

    static int AddHost(string name)
    {
        using (var connection = new SqlConnection(Connection))
        using (var command = new SqlCommand("INSERT INTO Hosts (Hname, Deleted, DeviceType) VALUES (@name, 0, 0); SELECT CAST(SCOPE_IDENTITY() AS int)", connection))
        {
            command.Parameters.AddWithValue("@name", name);
            connection.Open();
            return (int)command.ExecuteScalar();
        }
    }

    [Fact]
    public void PingDialogSavesHostAndTimeout()
    {
        string hostName = "ping-host-" + Guid.NewGuid().ToString("N").Substring(0, 8);
        int hostId = AddHost(hostName);
        var ping = new Ping();
        Assert.False(ping.IsValid);

        EditInDesigner(ping, form =>
        {
            if (!(form is FormPing))
                return false;
            Find<ComboBox>(form, "cmbHostName").Text = hostName;
            Find<TextBox>(form, "txtTimeout").Text = "00:02:00";
            Find<Button>(form, "btnOk").PerformClick();
            return true;
        });

        Assert.True(ping.IsValid);
        Assert.Equal(hostName, ping.HostName);
        Assert.Equal(hostId, ping.HostId);
        Assert.Equal(TimeSpan.FromMinutes(2), ping.Timeout);
        Assert.Equal(120, ping.TimeInSeconds);
    }

    [Fact]
    public void ProblemStatusDialogShowsAndKeepsStoredProblem()
    {
        string name = "problem-" + Guid.NewGuid().ToString("N").Substring(0, 8);
        int problemId;
        using (var connection = new SqlConnection(Connection))
        using (var command = new SqlCommand("INSERT INTO TBL_Problems (Name) VALUES (@name); SELECT CAST(SCOPE_IDENTITY() AS int)", connection))
        {
            command.Parameters.AddWithValue("@name", name);
            connection.Open();
            problemId = (int)command.ExecuteScalar();
        }
        var status = new ProblemStatus { ProblemId = problemId };
        string shown = null;
        EditInDesigner(status, form =>
        {
            if (!(form is FormProblemStatus))
                return false;
            shown = Find<ComboBox>(form, "cmbProblem").Text;
            Find<Button>(form, shown == name ? "btnOk" : "btnCancel").PerformClick();
            return true;
        });

        Assert.Equal(name, shown);
        Assert.True(status.IsValid);
        Assert.Equal(problemId, status.ProblemId);
    }

    [Fact]
    public void SqlQueryDialogSavesQueryAndConnection()
    {
        var query = new TSQLQuery();
        EditInDesigner(query, form =>
        {
            if (!(form is FormSQLQuery))
                return false;
            Find<TextBox>(form, "txtSqlStatement").Text = "SELECT Hname FROM Hosts";
            Find<TextBox>(form, "UCconnectionString").Text = Connection;
            Find<Button>(form, "btnOk").PerformClick();
            return true;
        });

        Assert.True(query.IsValid);
        Assert.Equal("SELECT Hname FROM Hosts", query.Query);
        Assert.Equal(Connection, query.ConnectionString);
    }

    [Fact]
    public void ReturnValueDialogMadeWithoutADesignerClosesOnOk()
    {
        using (var form = new FormReturnValue())
        {
            form.Show();
            Find<RadioButton>(form, "chkUserDefinedValue").Checked = true;
            Find<TextBox>(form, "tbUserDefined").Text = "Done";
            Find<Button>(form, "btnOK").PerformClick();
            Assert.True(form.IsDisposed);
        }
    }

    [Fact]
    public void EmptyRequiredFieldKeepsDialogOpenAndActivityUnchanged()
    {
        var query = new TSQLQuery { Query = "SELECT 1" };
        int step = 0;
        EditInDesigner(query, form =>
        {
            if (form is FormSQLQuery && step == 0)
            {
                Find<TextBox>(form, "txtSqlStatement").Text = "";
                step = 1;
                form.BeginInvoke((Action)(() => Find<Button>(form, "btnOk").PerformClick()));
                return false;
            }
            if (!(form is FormSQLQuery) && step == 1)
            {
                // The error message box: the dialog under it must still be open.
                Assert.Contains(Application.OpenForms.Cast<Form>(), f => f is FormSQLQuery);
                form.Close();
                step = 2;
                return false;
            }
            if (form is FormSQLQuery && step == 2)
            {
                Assert.True(form.Visible);
                form.Close();
                return true;
            }
            return false;
        });

        Assert.Equal(2, step);
        Assert.False(query.IsValid);
        Assert.Equal("SELECT 1", query.Query);
    }
}
