/*
 * Supplies table-skin settings for three groups of grid auto-formats. Each class overrides Skin by
 * first taking the base skin, then setting the record row height, the column header height and the
 * row header. Advanced and Vista derive from Simple, so their base.Skin already carries Simple's
 * values before their own are applied. All three use a record height of 21 and show the row
 * header, and they differ only in column header height: 21 for Simple, 28 for Advanced and 27 for
 * Vista.
 */
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Styles;
using Syncfusion.Web.UI.WebControls.Shared.Common;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    internal class GridAutoFormatSetting_Simple : GridAutoFormatSettingBase
    {
        public GridAutoFormatSetting_Simple(IAutoFormat iHost )
            : base(iHost)
        {
        }

        public override GridTableOptionsStyleInfo Skin
        {
            get
            {
                // These assignments come after base.Skin, so they replace whatever the base skin
                // held for these three properties.
                GridTableOptionsStyleInfo sh = base.Skin;
                sh.RecordRowHeight = 21;
                sh.ColumnHeaderRowHeight = 21;
                sh.ShowRowHeader = true;			
                return sh;
            }
        }
    }

    internal class GridAutoFormatSetting_Advanced : GridAutoFormatSetting_Simple
    {
        public GridAutoFormatSetting_Advanced(IAutoFormat iHost)
            : base(iHost)
        {
        }

        public override GridTableOptionsStyleInfo Skin
        {
            get
            {
                // In this class, base.Skin is Simple's skin, which already sets 21, 21 and true.
                // Of these lines, only the column header height, 28, changes anything.
                GridTableOptionsStyleInfo sh = base.Skin;
                sh.RecordRowHeight = 21;
                sh.ColumnHeaderRowHeight = 28;
                sh.ShowRowHeader = true;		
                return sh;
            }
        }
    }

    internal class GridAutoFormatSetting_Vista : GridAutoFormatSetting_Simple
    {
        public GridAutoFormatSetting_Vista(IAutoFormat iHost)
            : base(iHost)
        {
        }

        public override GridTableOptionsStyleInfo Skin
        {
            get
            {
                // As in Advanced, the result has passed through Simple first, and only the column
                // header height differs here, at 27.
                GridTableOptionsStyleInfo sh = base.Skin;
                sh.RecordRowHeight = 21;
                sh.ColumnHeaderRowHeight = 27;
                sh.ShowRowHeader = true;			
                return sh;
            }
        }
    }
}
