/// <summary>
/// Shown in place of the report until one is chosen.
/// </summary>
public partial class UserControls_ReportsWelcomeScreen : System.Web.UI.UserControl
{
}
