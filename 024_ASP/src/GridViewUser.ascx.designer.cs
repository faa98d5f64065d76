/// <summary>
/// GridViewUser control.
/// </summary>
/// <remarks>
/// Auto-generated partial class.
/// </remarks>
public partial class GridViewUser {
    /// <summary>
    /// gvUser control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::System.Web.UI.WebControls.GridView gvUser;
}
