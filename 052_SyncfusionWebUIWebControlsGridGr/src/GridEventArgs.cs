/*
 * Event argument types for the grouping grid: search text, engine creation, template and cell
 * commands, button bar rows and items, page size changes and row data binding. SearchEventArgs and
 * PageSizeEventArgs derive from CancelEventArgs, so a handler can cancel the action. The other
 * types carry values from the code that raises the event to the handler. CreateEngineEventArgs and
 * ControlElementEventArgs also let the handler set a value that the raising code can read back.
 */
using System;
using System.ComponentModel;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    public class SearchEventArgs: CancelEventArgs
    {
        private string _searchString = null;

        public string SearchString
        {
            get { return _searchString; }
        }

        /// <summary>
        /// Cancel starts false, from the parameterless CancelEventArgs constructor. The search text
        /// is fixed at construction.
        /// </summary>
        public SearchEventArgs(string searchString)
        {
            _searchString = searchString;
        }

    }

    public class CreateEngineEventArgs: EventArgs
    {
        /// <summary>
        /// Starts null. A handler can supply an engine through GridEngine; if no handler sets it,
        /// it stays null.
        /// </summary>
        GridEngine engine = null;

        public GridEngine GridEngine
        {
            get
            {
                return engine;
            }
            set
            {
                engine = value;
            }
        }

        public CreateEngineEventArgs(){}
    }

    public class TemplateCommandEventArgs: EventArgs
    {
        GridRow gridRow = null;
        GridCellBase gridCell = null;
        System.Web.UI.WebControls.CommandEventArgs orgEventArgs = null;

        public TemplateCommandEventArgs(GridRow gridRow, GridCellBase gridCell, System.Web.UI.WebControls.CommandEventArgs orgEventArgs)
        {
            this.gridRow = gridRow;
            this.gridCell = gridCell;
            this.orgEventArgs = orgEventArgs;
        }

        public GridRow GridRow
        {
            get{ return gridRow;}
        }

        public GridCellBase GridCell
        {
            get{return gridCell;}
        }

        /// <summary>
        /// The command name and argument are read from the original args on each access, so those
        /// args must be non-null before either property is read.
        /// </summary>
        public string CommandName
        {
            get{return orgEventArgs.CommandName;}
        }

        public object CommandArgument
        {
            get{return orgEventArgs.CommandArgument;}
        }

    }

	/// <summary>
	/// Event Args passed with Cell Commands
	/// </summary>
    internal class CellCommandEventArgs: EventArgs
    {
        GridCellBase gridCell = null;
        System.Web.UI.WebControls.CommandEventArgs cmdArgs = null;

        public CellCommandEventArgs(GridCellBase gridCell, System.Web.UI.WebControls.CommandEventArgs cmdArgs)
        {
            this.gridCell = gridCell;
            this.cmdArgs = cmdArgs;
        }

        public GridCellBase GridCell
        {
            get{return gridCell;}
        }

        public System.Web.UI.WebControls.CommandEventArgs OriginalEventArgs
        {
            get{return cmdArgs;}
        }
    }

	/// <summary>
	/// Event Args used by the Bar Row
	/// </summary>
    public sealed class BarEventArgs: EventArgs
    {
        private ButtonBarRow bar;

        public BarEventArgs(ButtonBarRow bar)
        {
            this.bar = bar;
        }

        public ButtonBarRow BarRow
        {
            get{return bar;}
        }
    }


    public class ControlElementEventArgs: EventArgs
    {

        /// <summary>
        /// False until a handler sets it.
        /// </summary>
        private bool handled;

        public bool Handled
        {
            get{return this.handled;}
            set{this.handled = value;}
        }

        public ControlElementEventArgs(){}
    }

    public class ButtonBarItemClickEventArgs: ControlElementEventArgs
    {
        private ButtonBarItem buttonBarItem;
        private object newValue;

        public ButtonBarItem ButtonBarItem
        {
            get{return buttonBarItem;}
        }

        public object NewValue
        {
            get{return newValue;}
        }

        /// <summary>
        /// Chains to the two-argument constructor with a null new value.
        /// </summary>
        public ButtonBarItemClickEventArgs(ButtonBarItem buttonBarItem)
            :this(buttonBarItem, null)
        {
        }

        public ButtonBarItemClickEventArgs(ButtonBarItem buttonBarItem, object newValue)
        {
            this.buttonBarItem = buttonBarItem;
            this.newValue = newValue;
        }
    }

    public class PageSizeEventArgs: CancelEventArgs
    {
        private int pageSize;

        public int PageSize
        {
            get{return this.pageSize;}
        }

        /// <summary>
        /// Cancel starts false. The proposed size is fixed at construction and cannot be changed by
        /// the handler.
        /// </summary>
        public PageSizeEventArgs(int pageSize)
        {
            this.pageSize = pageSize;
        }
    }

    public class RowDataBoundEventArgs : EventArgs
    {
        private System.Web.UI.WebControls.TableRow _row;
        private Syncfusion.Grouping.Element _element;

        public GridRow Row
        {
            get
            {
                // Returns null when the stored TableRow is not a GridRow, because the constructor
                // accepts any TableRow.
                return _row as GridRow;
            }
        }

        public Syncfusion.Grouping.Element Element
        {
            get
            {
                return _element;
            }
        }

        public RowDataBoundEventArgs(System.Web.UI.WebControls.TableRow tRow, Syncfusion.Grouping.Element elem)
        {
            _element = elem;
            _row = tRow;
        }

   
    }
}
