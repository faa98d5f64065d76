using System;
using Syncfusion.Windows.Forms.Grid;
using System.Windows.Forms;
using Syncfusion.Runtime.Serialization;
using Page = System.Web.UI.Page;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	/// <summary>
	/// Provide the method to employ pagerclickeventargs
	/// </summary>
	public delegate void GridPagerItemEventHandler(object sender, GridPagerClickEventArgs e);

    /// <summary>
    /// This event handles to invoke event before renewing record
    /// </summary>
    public delegate void GridQueryAddColumnEventHandler(object sender, GridQueryAddColumnEventArgs e); 
 
    /// <summary>
    /// Delegate for QueryAddVisibleColumn event
    /// </summary>
	public delegate void GridQueryAddVisibleColumnEventHandler(object sender, GridQueryAddVisibleColumnEventArgs e); 

    /// <summary>
    /// Delegate for QueryCustomSummary event
    /// </summary>
    public delegate void GridQueryCustomSummaryEventHandler(object sender, GridQueryCustomSummaryEventArgs e);

	/// <summary>
	/// Enables a GridTableCellRenderer to invoke the method GridEngine.OnQueryFilterBarChoices.
	/// </summary>
	public delegate void GridQueryFilterBarChoicesEventHandler(
		object sender, GridQueryFilterBarChoicesEventArgs e);
    
    /// <summary>
    /// HTMLUI handler for TableCellStyleInfo
    /// </summary>
    public delegate void GridTableCellStyleInfoEventHandler(
        object sender, GridTableCellStyleInfoEventArgs e);

    /// <summary>
    /// HtmlUI Delegate for TableCellStyleInfoChanged event
    /// </summary>
    public delegate void GridTableCellStyleInfoChangedEventHandler(
        object sender, GridTableCellStyleInfoChangedEventArgs e);

    /// <summary>
    /// HTMLUI Delegate for TableCellStyleInfoChanged event
    /// </summary>
    public delegate void GridTableQueryCoveredRangeEventHandler(
        object sender, GridTableQueryCoveredRangeEventArgs e);

    /// <summary>
    /// Delegate for the click event of a button bar item
    /// </summary>
    public delegate void BarButtonItemClickEventHandler(object source, ButtonBarItemClickEventArgs e);

    /// <summary>
    /// Delegate for button bar events
    /// </summary>
    public delegate void BarEventHandler(object sender, BarEventArgs e);

    /// <summary>
    /// Delegate for CreateEngine event
    /// </summary>
    public delegate void CreateEngineEventHandler(object sender, CreateEngineEventArgs args);

    /// <summary>
    /// Delegate for the filter text changed event
    /// </summary>
    public delegate void OnFilterTextChanged(object sender, FilterTextChangedEventArgs args);

    /// <summary>
    /// Delegate for the search event
    /// </summary>
    public delegate void OnSearchTextEventHandler(object sender, SearchEventArgs args);

    /// <summary>
    /// Delegate for the page size event
    /// </summary>
    public delegate void PageSizeEventHandler(object source, PageSizeEventArgs e);

    /// <summary>
    /// Delegate for RowDataBound event
    /// </summary>
    public delegate void RowDataBoundEventHandler(object sender, RowDataBoundEventArgs e);
}
