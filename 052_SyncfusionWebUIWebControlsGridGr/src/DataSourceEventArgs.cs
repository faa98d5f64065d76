/*
 * Declares the handler signatures for a grid data source control's row events. They come in
 * before-and-after pairs for adding, deleting and updating a row, and each takes the sender plus
 * its own event-args type.
 */
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	public delegate void GridDataSourceControlRowAddingEventHandler(object sender,GridDataSourceControlRowAddingEventArgs e);
	public delegate void GridDataSourceControlRowAddedEventHandler(object sender,GridDataSourceControlRowAddedEventArgs e);

	public delegate void GridDataSourceControlRowDeleteEventHandler(object sender,GridDataSourceControlRowDeleteEventArgs e);
	public delegate void GridDataSourceControlRowDeletedEventHandler(object sender,GridDataSourceControlRowDeletedEventArgs e);

	public delegate void GridDataSourceControlRowUpdateEventHandler(object sender,GridDataSourceControlRowUpdateEventArgs e);
	public delegate void GridDataSourceControlRowUpdatedEventHandler(object sender,GridDataSourceControlRowUpdatedEventArgs e);
}
