/*
 * Carries the values for a row about to be added, with Cancel starting as false. NewValues is
 * created empty on first read, so it is never null.
 */
using System.ComponentModel;
using System.Collections.Specialized;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping;

public class GridDataSourceControlRowAddingEventArgs : CancelEventArgs
{
    private OrderedDictionary values;

    public GridDataSourceControlRowAddingEventArgs() : base (false)
    {
    }

    public IOrderedDictionary NewValues
    {
        get
        {
            if (values == null)
            {
                values = new OrderedDictionary();
            }
            return values;
        }
    }
}
