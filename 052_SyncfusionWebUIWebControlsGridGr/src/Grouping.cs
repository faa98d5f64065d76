using System;
using System.Windows.Forms;
using System.Security.Permissions;
using System.Security;
using Syncfusion.Runtime.Serialization;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Grouping;
using Syncfusion.GridHelperClasses;
using Syncfusion.Windows.Forms;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	/// <summary>
	/// Specifies which group in a GridDataBoundGrid
	/// should be marked in GridGroupProperties.Attributes.
	/// </summary>
	[Serializable]
	public enum GridGroupOptionsType
	{
		/// <summary>
		/// Marks any group in a GridDataBoundGrid.
		/// </summary>
		AnyGroup = 0,
		/// <summary>
		/// Marks the top level group in a GridDataBoundGrid.
		/// </summary>
		TopLevelGroup = 1,
		/// <summary>
		/// Marks the child group (table) of the master group (record) in a GridDataBoundGrid.
		/// </summary>
		ChildTable = 2,
		/// <summary>
		/// Marks all groups in a GridDataBoundGrid.
		/// </summary>
		Groups = 3,
	}
}

/// <summary>
/// For internal use only
/// </summary>
public enum TableOptions 
{
	/// <summary/>
	ColumnHeaderRowHeight,
	/// <summary/>
	RecordRowHeight,
	/// <summary/>
	CaptionRowHeight,
	/// <summary/>
	RowHeaderColumnWidth
};
