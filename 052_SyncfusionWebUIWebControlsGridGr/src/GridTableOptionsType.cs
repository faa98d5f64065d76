using System;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Security.Permissions;
using System.Security;
using Syncfusion.Runtime.Serialization;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.GridHelperClasses;
using Syncfusion.Grouping;
using Syncfusion.Windows.Forms;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	/// <summary>
	/// Specifies which table in a GridDataBoundGrid
	/// should be marked in GridGroupProperties.Attributes.
	/// </summary>
	[Serializable]
    public enum GridTableOptionsType
    {
		/// <summary>
		/// Marks only the top level group in a GridDataBoundGrid.
		/// </summary>
		TopLevelGroup = 0,
		/// <summary>
		/// Marks only the child group (table) of the master group (record) in a GridDataBoundGrid.
		/// </summary>
		ChildTable = 1
	}

}
