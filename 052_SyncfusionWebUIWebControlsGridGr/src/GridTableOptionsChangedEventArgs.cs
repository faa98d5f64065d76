/*
 * Event arguments that report which table options object changed, its identity, and which style
 * property changed. All three values are set once in the constructor and are read-only afterwards.
 */
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	using System.Windows.Forms;
    
	using Syncfusion.Styles;
	using Syncfusion.ComponentModel;
	using Syncfusion.Windows.Forms.Grid.Grouping;

	public sealed class GridTableOptionsChangedEventArgs : SyncfusionEventArgs
	{
		GridTableOptionsStyleInfoIdentity identity;
		GridTableOptionsStyleInfo groupOptions;
		StyleInfoProperty sip;

		/// <summary>
		/// The constructor stores its arguments without checks, so any of them may be null.
		/// </summary>
		public GridTableOptionsChangedEventArgs(GridTableOptionsStyleInfoIdentity identity, GridTableOptionsStyleInfo groupOptions, Syncfusion.Styles.StyleInfoProperty sip)
		{
			this.identity = identity;
			this.groupOptions = groupOptions;
			this.sip = sip;
		}

		[TraceProperty(true)]
		public GridTableOptionsStyleInfoIdentity Identity
		{
			get{return this.identity;}
		}

		[TraceProperty(true)]
		public GridTableOptionsStyleInfo GroupOptions
		{
			get{return this.groupOptions;}
		}

		[TraceProperty(true)]
		public StyleInfoProperty Sip
		{
			get{return this.sip;}
		}
	};
}
