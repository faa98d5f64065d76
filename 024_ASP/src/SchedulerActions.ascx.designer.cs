/// <summary>
/// SchedulerActions control.
/// </summary>
/// <remarks>
/// Auto-generated partial class.
/// </remarks>
public partial class SchedulerActions {
    
    /// <summary>
    /// lookcommon control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook lookcommon;
    
    /// <summary>
    /// tb1svlookempty control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook tb1svlookempty;
    
    /// <summary>
    /// RightImagelook control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook RightImagelook;
    
    /// <summary>
    /// tb1svTemplook control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook tb1svTemplook;
    
    /// <summary>
    /// Disabled control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook Disabled;
    
    /// <summary>
    /// tbSchedulerActions control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBar tbSchedulerActions;
}
