using System.Drawing.Design;
using Syncfusion.Web.UI.WebControls.Shared.Common;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>Registers the grid's scripts and style sheets, embedded under its Resources namespace.</summary>
    internal class GroupingGridWebResourceManager : WebResourceManager
    {
        public GroupingGridWebResourceManager(GridGroupingControl grid) : base(grid, "Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources.") { }
    }
}

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources
{
    /// <summary>The grid's embedded resource files.</summary>
    internal static class Resource { }
}

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Common
{
    /// <summary>How the grid's buttons are drawn.</summary>
    public enum FlatStyle { Standard, Flat }
}

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Design
{
    /// <summary>Edits an image URL of the grid in the designer.</summary>
    public class ImageUrlEditor : System.Web.UI.Design.ImageUrlEditor { }

    /// <summary>Edits the grid's bars in the designer.</summary>
    public class BarCollectionEditor : System.ComponentModel.Design.CollectionEditor
    {
        public BarCollectionEditor() : base(typeof(BarCollection)) { }
    }
}
