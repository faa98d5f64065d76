/// <summary>
/// Represents an object that holds the grid table and the table rendered for export.
/// </summary>
public interface IExportContainer
{
    /// <summary>
    /// Gets or sets the grid table.
    /// </summary>
    Syncfusion.Web.UI.WebControls.Grid.Grouping.GridTable GridTable { get; set; }

    /// <summary>
    /// Gets or sets the top level table.
    /// </summary>
    System.Web.UI.WebControls.Table TopLevelTable { get; set; }
}
