/*
 * Keeps the grid's bars and mirrors its single NavigatorBar and single PagerBar into the owning
 * GridGroupingControl's properties of the same names. Adding either kind while that property is
 * already set throws, and removing one clears it so a replacement can be added.
 */
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
#region Using NameSpaces
	using System;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	
	using Syncfusion.Collections.Web;
	using Syncfusion.Windows.Forms.Grid.Grouping;
	using Syncfusion.Windows.Forms.Design;
	using Syncfusion.Runtime.Serialization.Design;

	#endregion 

    ///<summary>
    /// Derives from BarCollection
    ///</summary>
	[ 
		CollectionItemTypes(typeof(PagerBar)),
		CollectionItemTypes(typeof(ButtonBar)),
		CollectionItemTypes(typeof(NavigatorBar)),
	]
	public class ButtonBarCollection : BarCollection
	{
		internal ButtonBarCollection( GridGroupingControl owner)
			: base( owner)
		{

		}

		protected override void AddHandlers(object item)
		{
			if (item is NavigatorBar)
			{
				// Throwing here, before base.AddHandlers runs, leaves the rejected bar
				// unregistered and the owner's existing bar in place.
				if (this.Owner.NavigatorBar != null)
					throw new ArgumentException( "ButtonBarCollection can take only 1 NavigatorBar. You are trying to add more than 1.", "item");
				this.Owner.NavigatorBar = item as NavigatorBar;
			}
			if (item is PagerBar)
			{
				if (this.Owner.PagerBar != null)
					throw new ArgumentException( "ButtonBarCollection can take only 1 PagerBar. You are trying to add more than 1.", "item");
				this.Owner.PagerBar = item as PagerBar;
			}
			
			base.AddHandlers(item);
		}

		protected override void ReleaseHandler(object item)
		{
			// Resetting to null is what lets the duplicate check in AddHandlers accept a new bar
			// later.
			if (item is NavigatorBar)
				this.Owner.NavigatorBar = null;

			if (item is PagerBar)
				this.Owner.PagerBar = null;

			base.ReleaseHandler(item);
		}
	}
}
