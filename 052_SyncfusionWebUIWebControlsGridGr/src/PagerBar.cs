namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	/// <summary>
	/// Represents a bar with the Default pager buttons within the GridGroupingControl.
	/// </summary>
	public class PagerBar : ButtonBar
	{
		#region Constructor
        /// <summary>
        /// Default Constructor
        /// </summary>
		public PagerBar()
		{
			
		}
		#endregion
		#region Static Method
		
        /// <summary>
        /// Adds the default buttons to the PagerBar. The default elements
        /// added are</br>
        /// MovePrevPage </br>
        /// MoveNextPage</br>
        /// PageIndexes</br>
        /// GoToPage</br>
        /// SelectPage</br>
        ///</summary>
        ///<param name="pagerBar">The PagerBar to which the buttons are added.</param>
        public static void AddDefaultPagerBarButtons(PagerBar pagerBar)
		{
			// The previous and next page buttons come before the page indexes rather than around
			// them.
			pagerBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.MovePrevPage));
			pagerBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.MoveNextPage));
			// Order here is the display order of the pager controls; the page index list comes
			// before the go-to and select controls.
			pagerBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.PageIndexes));
			pagerBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.GoToPage));
			pagerBar.BarItems.Add(new ButtonBarItem(ButtonBarItemType.SelectPage));
		}
		
		#endregion

		#region Methods
        ///<summary>
        ///Converts the bar to a representative string 
        ///</summary>
        ///<returns>Returns a string</returns>
        public override string ToString()
		{
			return "Pager " + (this.Visible?"(Visible)":"(Hidden)");
		}
		
		#endregion
	}
}
