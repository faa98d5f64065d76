/// <summary>
/// The controls that the markup of Actions declares.
/// </summary>
public partial class Actions {

    protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBar tbActions;
}
