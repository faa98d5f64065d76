namespace brilaVik.UserControls.Toolbars
{
    public partial class GeneralInfo
    {
        protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBar tbGeneralInfo;

        protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook tb1svlookcommon;

        protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook tb1svlookempty;

        protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook tb1svRightImagelook;

        protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook tb1svTemplook;

        protected global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook Disabled;
    }
}
