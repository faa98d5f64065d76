/// <summary>
/// The controls of Pages/Reports.aspx.
/// </summary>
public partial class Pages_Reports
{
    protected UserControls_ReportsMenu ucMenu;
    protected UserControls_ReportsWelcomeScreen welcomeScreen;
    protected Microsoft.Reporting.WebForms.ReportViewer ReportViewer1;
}
