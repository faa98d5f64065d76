using System;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Security.Permissions;
using System.Security;
using Syncfusion.Runtime.Serialization;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.GridHelperClasses;
using System.Resources;
using Syncfusion.Windows.Forms;
using Syncfusion.Windows.Forms.Grid;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	/// <summary>
	/// For internal use only
	/// </summary>
	[Serializable]
	public enum GridTableCellType
	{
		/// <summary/>
		None=0,
		/// <summary/>
		AnyCell=1,
		/// <summary/>
		AnyRecordFieldCell=2,
		/// <summary/>
		AnyNestedTableCell=3,
		/// <summary/>
		AnyGroupCell=4,
		/// <summary/>
		AnySummaryCell=5,
		/// <summary/>
		AnyHeaderCell=6,
		/// <summary/>
		AnyIndentCell=7,
		/// <summary/>
		AnyPreviewCell=8,
		/// <summary/>
		EmptyCell=9,
		/// <summary/>
		TopLeftHeaderCell=10,
		/// <summary/>
		RowHeaderCell=11,
		/// <summary/>
		ColumnHeaderCell=12,
		/// <summary/>
		ColumnHeaderWithFilterCell=13,
		/// <summary/>
		RecordRowHeaderCell=14,
		/// <summary/>
		RecordPreviewRowHeaderCell=15,
		/// <summary/>
		GroupFooterRowHeaderCell=16,
		/// <summary/>
		GroupHeaderRowHeaderCell=17,
		/// <summary/>
		GroupPreviewRowHeaderCell=18,
		/// <summary/>
		AddNewRecordRowHeaderCell=19,
		/// <summary/>
		AlternateRecordRowHeaderCell=20,
		/// <summary/>
		GroupCaptionRowHeaderCell=21,
		/// <summary/>
		FilterBarRowHeaderCell=22,
		/// <summary/>
		EmptySectionRowHeaderCell=23,
		/// <summary/>
		RecordPlusMinusCell=24,
		/// <summary/>
		RecordFieldCell=25,
		/// <summary/>
		AlternateRecordFieldCell=26,
		/// <summary/>
		AddNewRecordFieldCell=27,
		/// <summary/>
		RecordPreviewCell=28,
		/// <summary/>
		GroupPreviewCell=29,
		/// <summary/>
		NestedTableRowHeaderCell=30,
		/// <summary/>
		NestedTableIndentCell=31,
		/// <summary/>
		NestedTableIndentTCell=32,
		/// <summary/>
		NestedTableIndentLCell=33,
		/// <summary/>
		NestedTableIndentICell=34,
		/// <summary/>
		NestedTableCell=35,
		/// <summary/>
		GroupIndentCell=36,
		/// <summary/>
		GroupIndentICell=37,
		/// <summary/>
		GroupIndentTCell=38,
		/// <summary/>
		GroupIndentLCell=39,
		/// <summary/>
		GroupCaptionPlusMinusCell=40,
		/// <summary/>
		GroupCaptionCell=41,
		/// <summary/>
		GroupHeaderSectionCell=42,
		/// <summary/>
		GroupFooterSectionCell=43,
		/// <summary/>
		GroupHeaderIndentCell=44,
		/// <summary/>
		GroupFooterIndentCell=45,
		/// <summary/>
		FilterBarCell=46,
		/// <summary/>
		SummaryFieldCell=47,
		/// <summary/>
		SummaryFillRowCell=48,
		/// <summary/>
		SummaryTitleCell=49,
		/// <summary/>
		SummaryRowHeaderCell=50,
		/// <summary/>
		SummaryEmptyCell=51,
        /// <summary/>
        GroupCaptionSummaryCell=52,
        /// <summary/>
        StackedHeaderCell=53
	};
}
