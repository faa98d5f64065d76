/*
 * Base class for a quick-edit panel with start and end date inputs, their validators and an update
 * button. The generated subclass builds these controls and assigns them to the fields below during
 * FrameworkInitialize. The button's client script returns false, so clicking it does not post
 * back.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

public class UserControls_AppointmetQuickEdit : System.Web.UI.UserControl
{
    protected global::Telerik.Web.UI.RadDateInput dtStart;
    protected global::System.Web.UI.WebControls.RequiredFieldValidator dtStartValidator;
    protected global::System.Web.UI.WebControls.CustomValidator startRoundHourValidator;
    protected global::Telerik.Web.UI.RadDateInput dtEnd;
    protected global::System.Web.UI.WebControls.RequiredFieldValidator dtEndValidator;
    protected global::System.Web.UI.WebControls.CustomValidator endRoundHourValidator;
    protected global::System.Web.UI.WebControls.Button btnDoQuickEdit;

    protected void Page_Load(object sender, EventArgs e)
    {
    }
    /// <summary>
    /// Both properties cast the request context's objects to the site's concrete types, and each
    /// cast throws if the context holds another type.
    /// </summary>
    protected new System.Web.Profile.DefaultProfile Profile
    {
        get
        {
            return ((System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }

    protected new ASP.global_asax ApplicationInstance
    {
        get
        {
            return ((ASP.global_asax)(this.Context.ApplicationInstance));
        }
    }
}
