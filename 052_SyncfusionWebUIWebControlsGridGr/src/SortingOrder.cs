using Syncfusion.Web.UI.WebControls.Shared;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Windows.Forms;
using System.Resources;
using Microsoft.Win32;
using System.Security;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Drawing;
using Syncfusion.Runtime.InteropServices;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Common;
using Syncfusion.Runtime.Serialization;
using Syncfusion.Windows.Forms;
using System.Security.Permissions;
using System.Security.Cryptography.X509Certificates;

#region AssemblyAttributes
#if !__MonoCS__
[assembly: System.Security.AllowPartiallyTrustedCallers]
#endif
#endregion AssemblyAttributes

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	/// <summary>
	/// For internal use only
	/// </summary>
	internal enum SortingOrder
	{
		/// <summary>
		/// For internal use only
		/// </summary>
		None=0,
		/// <summary>
		/// For internal use only
		/// </summary>
		Ascending=1,
		/// <summary>
		/// For internal use only
		/// </summary>
		Descending=2
	}

}
