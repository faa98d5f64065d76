using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// The content of a column header: its text, its sort image and its group button, in a one-row table.
    /// </summary>
    public class HeaderControl : System.Web.UI.WebControls.Table
    {
        private readonly GridGroupingControl grid;
        private readonly Label label = new Label();

        public HeaderControl(GridGroupingControl grid, string key)
        {
            this.grid = grid;
            ID = key + "_hc";
            CellPadding = 0;
            CellSpacing = 0;
        }

        public string Text { get { return label.Text; } set { label.Text = value; } }
        public int ColumnWidth { get; set; }
        public VerticalAlign VerticalAlign { get; set; }
        public string SortingImgSrc { get; set; }
        public string GroupingBtnId { get; set; }
        public string GroupingBtnOnClick { get; set; }
        public string GroupingImgSrc { get; set; }
        public string GroupingBtnClass { get; set; }

        public void SetCssToInnerLabel(string cssClass) { label.CssClass = cssClass; }

        /// <summary>Builds the row: the text, then the sort image, then the group button.</summary>
        public void EnsureControls()
        {
            Rows.Clear();
            TableRow row = new TableRow();
            TableCell text = new TableCell();
            text.VerticalAlign = VerticalAlign;
            if (ColumnWidth > 0) text.Width = ColumnWidth;
            text.Controls.Add(label);
            row.Cells.Add(text);
            if (!string.IsNullOrEmpty(SortingImgSrc)) row.Cells.Add(ImageCell(SortingImgSrc, null, null, null));
            if (!string.IsNullOrEmpty(GroupingBtnId)) row.Cells.Add(ImageCell(GroupingImgSrc, GroupingBtnId, GroupingBtnOnClick, GroupingBtnClass));
            Rows.Add(row);
        }

        private static TableCell ImageCell(string src, string id, string onclick, string cssClass)
        {
            TableCell cell = new TableCell();
            HtmlImage img = new HtmlImage();
            img.Src = src;
            img.Alt = "";
            if (id != null) img.ID = id;
            if (onclick != null) img.Attributes["onclick"] = onclick;
            if (cssClass != null) img.Attributes["class"] = cssClass;
            cell.Controls.Add(img);
            return cell;
        }
    }
}
