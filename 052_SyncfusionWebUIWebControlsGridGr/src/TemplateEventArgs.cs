using System;
using System.Web.UI;
using System.Windows.Forms;
using Syncfusion.Windows.Forms.Grid;
using System.Web;
using Syncfusion.Runtime.Serialization;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Common;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	/// <summary>
	/// Delegate for the template command events
	/// </summary>
	public delegate void TemplateCommandEventHandler(object sender, TemplateCommandEventArgs args);
}
