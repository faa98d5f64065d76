namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	/// <summary>
	/// Represents a bar with the Default navigator buttons within the GridGroupingControl.
	/// </summary>
	public class NavigatorBar : ButtonBar
	{
		#region Static Method
		
		/// <summary>
		/// Adds the default buttons to the NavigatorBar. The default elements
		/// added are</br>
		/// MoveFirst </br>
		/// MovePrevPage</br>
		/// MovePrev</br>
		/// ChangePageSize</br>
		/// MoveNext</br>
		/// MoveNextPage</br>
		/// MoveLast</br>
		/// EditRow</br>
		/// DeleteRow</br>
		/// Refresh</br>
		/// Print</br>
		/// Save</br>
		/// Cancel</br>
		/// </summary>
		/// <param name="navigatorBar">The NavigatorBar to which the buttons are added.</param>
		public static void AddDefaultNavigatorBarButtons(NavigatorBar navigatorBar)
		{
			// Items show in the order added, so this list sets the left-to-right button order.
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.MoveFirst));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.MovePrevPage));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.MovePrev));
			// The page-size button sits in the middle, between the backward and forward moves.
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.ChangePageSize));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.MoveNext));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.MoveNextPage));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.MoveLast));
			// Editing, refresh, print, save and cancel follow all the movement buttons.
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.EditRow));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.DeleteRow));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.Refresh));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.Print));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.Save));
			navigatorBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.Cancel));
		}
		
		#endregion

		#region Methods
        /// <summary>
        /// Converts the bar to a representative string
        /// </summary>
        /// <returns>Returns a string</returns>
        public override string ToString()
		{
			return "Navigator " + (this.Visible?"(Visible)":"(Hidden)");
		}
		
		#endregion
	}
}
