using Syncfusion.Web.UI.WebControls.Tools;

/// <summary>
/// The report tree beside the report: the page fills Menu and listens to its node selection.
/// </summary>
public partial class UserControls_ReportsMenu : System.Web.UI.UserControl
{
    protected TreeView tvReports;

    public TreeView Menu
    {
        get { return tvReports; }
    }
}
