using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using eyeShareService.ServiceInterface;
using eyeShareService.DataEntities;
using ServicesGateway;
using CommonInfrastructure.Helpers;


/// <summary>
/// The Grid-view control is used for displaying all the duties in the database.
/// The user would be able to choose any duty and view the shifts that are assigned for the given duty.
/// </summary>
public partial class GridViewDuty : System.Web.UI.UserControl
{
    #region Methods
    protected void Page_Init(object sender, EventArgs e)
    {
      // Wired in Init so the handler is in place before postback events are raised later in the
      // page life cycle.
      gvDuty.PageIndexChanging += new GridViewPageEventHandler(gvDuties_PageIndexChanging);
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        
    }
    #endregion

    #region Event Handlers
    /// <summary>
    /// Binds all the duties in the database to the Grid View control.
    /// </summary>
    protected void Page_PreRender(object sender, EventArgs e)
    {
        // Binding happens in PreRender, after postback events have run, so the page index set by
        // paging or by the PageIndex property is already in place. The result is read from the
        // cache when available.
        dsDutyData ds = GetAllDuties();
        gvDuty.DataSource = ds.Duty;
        gvDuty.DataBind();
    }

    /// <summary>
    /// This event is invoked when the page index of the Grid View control
    /// changes. It is required, because the paging functionality is rendered on the
    /// server-side.
    /// </summary>
    protected void gvDuties_PageIndexChanging(object sender, GridViewPageEventArgs e)
    {
        gvDuty.PageIndex = e.NewPageIndex;
        // Rebinds with the existing DataSource. PreRender binds again with fresh data anyway.
        gvDuty.DataBind();
    }

    /// <summary>
    ///  Sets the row style properties and the
    ///  row javascript behaviors.
    /// </summary>
    protected void gvDuty_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        switch (e.Row.RowType)
        {
            case DataControlRowType.DataRow:
                SetRowBehaviour(e);
                // The key passed to the client is the row's "Dnumber" data key. DataKeys holds
                // entries only for rows already bound, so the value is indexed by the current
                // RowIndex during binding. The value ends up inside single quotes in script, so a
                // key containing a quote would break that script.
                e.Row.Attributes[HtmlTextWriterAttribute.Onclick.ToString()] = String.Format("OnGridViewRowSelected('{0}','{1}');",
                                                                                    gvDuty.ClientID,
                                                                                    gvDuty.DataKeys[e.Row.RowIndex].Value.ToString());
                break;
        }
    }

    #endregion

    #region Private Methods 
    /// <summary>
    /// This method returns all the duties that are defined in the system.
    /// </summary>
    private dsDutyData GetAllDuties()
    {
        //check with the cache first
        dsDutyData ds = CacheHelper.GetObject<dsDutyData>("AllDutyDataSet");
        // A cache miss, or an expired entry, reloads every duty from the service and caches it for
        // ten minutes. Edits to duties may therefore show up to ten minutes late.
        if (ds == null)
        {
            ds = ServicesGateway.eyeShareServiceGateway.GetAllDuties();
            CacheHelper.SetObject("AllDutyDataSet", ds, DateTime.Now.AddMinutes(10));
        }
        return ds;
    }

    /// <summary>
    /// This method sets the row style properties and the
    /// row javascript behaviors.
    /// </summary>
    private void SetRowBehaviour(GridViewRowEventArgs e)
    {
        string rowStyle = string.Empty;
        string selectedStyle = "GridViewRowSelectedStyle";
        string overStyle = "GridViewRowOverStyle";
        // Selected, edit or combined states fall through with rowStyle left empty, so mouseout
        // restores no base class for those rows.
        switch (e.Row.RowState)
        {
            case DataControlRowState.Normal:
                rowStyle = "GridViewRowStyle";
                break;
            case DataControlRowState.Alternate:
                rowStyle = "GridViewAlternatingRowStyle";
                break;
        }
        // The id is built from RowIndex, which restarts at 0 on each page. It is unique within one
        // grid only, so two of these grids on one page would produce duplicate ids.
        e.Row.Attributes["id"] = string.Format("row_{0}", e.Row.RowIndex);
        e.Row.Attributes["onmouseover"] = string.Format("SetRowHighlightInGridView ( 'row_{0}','{1}','{2}' );",
                                                          e.Row.RowIndex,
                                                          overStyle,
                                                          selectedStyle);
        // "DisableRowHighlightInGrisView" must match the client-side function name exactly as
        // written.
        e.Row.Attributes["onmouseout"] = string.Format("DisableRowHighlightInGrisView ( 'row_{0}','{1}','{2}' );",
                                                          e.Row.RowIndex,
                                                          rowStyle,
                                                          selectedStyle);
    }

    #endregion

    #region Properties
    /// <summary>
    /// This property is used for setting the page index of the grid view control.
    /// The paging functionality is implemented using a combination of user-control display
    /// and the paging features provided by the Grid View control.
    /// </summary>
    public int PageIndex
    {
        // There is only a setter. Binding in PreRender picks up the value it sets.
        set { gvDuty.PageIndex = value; }
    }
    #endregion
}
