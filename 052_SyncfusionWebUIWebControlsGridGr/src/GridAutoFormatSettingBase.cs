using Syncfusion.Web.UI.WebControls.Shared.Common;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// The settings of the grid's auto format: its CSS classes, all named after the format (its style sheet's
    /// name), its cell appearance, its row options and its button images.
    /// </summary>
    internal class GridAutoFormatSettingBase : CommonAutoFormatBase
    {
        private readonly string baseCssClass;
        private readonly GridTableCellAppearance appearance = new GridTableCellAppearance();

        public GridAutoFormatSettingBase(IAutoFormat iHost) : base(iHost)
        {
            string link = iHost.GetAutoFormatCSSLink(iHost.AutoFormat);
            baseCssClass = "GGC_" + (link.Length > 0 ? System.IO.Path.GetFileNameWithoutExtension(link) : "default");
            appearance.ColumnHeaderCell.CssClass = baseCssClass + "ColumnHeader";
            appearance.RecordFieldCell.CssClass = baseCssClass + "Record";
            appearance.AlternateRecordFieldCell.CssClass = baseCssClass + "AlternateRecord";
            appearance.GroupCaptionCell.CssClass = baseCssClass + "GroupCaption";
            appearance.SummaryFieldCell.CssClass = baseCssClass + "Summary";
            appearance.SummaryTitleCell.CssClass = baseCssClass + "Summary";
            appearance.EmptyCell.CssClass = baseCssClass + "Empty";
        }

        public string BaseCssClass { get { return baseCssClass; } }
        public GridTableCellAppearance Appearance { get { return appearance; } }
        public virtual GridTableOptionsStyleInfo Skin { get { return new GridTableOptionsStyleInfo(); } }
        public string GroupDropAreaCssClass { get { return baseCssClass + "GroupDropArea"; } }
        public string ButtonBarCssClass { get { return baseCssClass + "ButtonBar"; } }
        public string ButtonBarEditCssClass { get { return baseCssClass + "ButtonBarEdit"; } }
        public string CustomButtonCssClass { get { return baseCssClass + "CustomButton"; } }
        public string EditFormCaptionCssClass { get { return baseCssClass + "EditFormCaption"; } }
        public string EditFormColumnCssClass { get { return baseCssClass + "EditFormColumn"; } }
        public string EditFormFieldCssClass { get { return baseCssClass + "EditFormField"; } }
        public string FilterBarAreaCssClass { get { return baseCssClass + "FilterBarArea"; } }
        public string FilterBarCellCssClass { get { return baseCssClass + "FilterBarCell"; } }
        private Images Images { get { return ((GridGroupingControl)Host).Images; } }
        public string SortUpImg { get { return Images.SortAsc; } }
        public string SortDownImg { get { return Images.SortDesc; } }
        public string ExpandButtonImgSrc { get { return Images.EBExpand; } }
        public string CollapseButtonImgSrc { get { return Images.EBCollapse; } }
    }
}
