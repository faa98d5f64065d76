/*
 * Handles clicks on the general-info toolbar. An About click shows the About dialog control: in
 * place when the current page is the About page, otherwise by redirecting there with the control
 * path left in session. A Help click registers a client script that opens a help popup. Any
 * exception goes to the shared handler and is rethrown.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using CommonInfrastructure.ExceptionHandling;
using brilaVikUiInfrastructure.SkinHelpers;

namespace brilaVik.UserControls.Toolbars
{
    public partial class GeneralInfo : System.Web.UI.UserControl
    {
        #region Members
        #endregion

        #region Events

        protected void tbGeneralInfo_Click(object sender, Syncfusion.Web.UI.WebControls.Tools.ToolBar.ClickEventArgs e)
        {
            try
            {
                switch (e.EventTarget)
                {
                    case "About":
                        {
                            Session["designMode"] = BrilaVik.UI.DesignMode.Dialog;
                            Session["editMode"] = BrilaVik.UI.EditMode.Manage;

                            // The master page's hidden field names the current page, and
                            // upper-casing it makes the comparison case-insensitive.
                            var logHomePage =
                                ((HtmlInputHidden) Page.Master.FindControl("hidLogHomePage")).Value.ToUpper();

                            BasePageSkin dialog = null;

                            if (logHomePage == @"ABOUT.ASPX")
                            {
                                Session["LoadUserControl"] = "~/UserControls/Dialogs/About/About.ascx";
                                // This cast assumes the page derives from BasePageSkin; if it does
                                // not, the InvalidCastException reaches the catch below.
                                dialog = (BasePageSkin) Page;
                            }
                            else
                                Session["LoadUserControl"] = null;

                            // The session value is null exactly when the page is not the About
                            // page, so this branch handles the redirect.
                            if (Session["LoadUserControl"] == null)
                            {
                                Session["LoadUserControl"] = "~/UserControls/Dialogs/About/About.ascx";
                                // Redirect ends the response by throwing ThreadAbortException,
                                // which the catch below logs and rethrows.
                                Response.Redirect("~/Home/About.aspx");
                            }
                            else
                            {
                                // The path is cleared so it does not linger in session after the
                                // in-place load.
                                Session["LoadUserControl"] = null;
                                dialog.LoadNestedUserControl("~/UserControls/Dialogs/About/About.ascx");
                            }                       

                            break;
                        }
                    case "Help":
                        {
                            // The type and key identify the script, so a second registration with
                            // the same pair in one render is ignored.
                            Page.ClientScript.RegisterStartupScript(
                                Type.GetType("System.String"),
                                "HelpNewWindows",
                                "<script>HelpPopup('http://store.example/product_help.htmx');</script>");

                            break;
                        }
                }
            }
            catch (Exception ex)
            {
                ExceptionHandler.HandledException(ex);

                // A bare throw keeps the original stack trace after logging.
                throw;
            }
        }
        #endregion
    }
}
