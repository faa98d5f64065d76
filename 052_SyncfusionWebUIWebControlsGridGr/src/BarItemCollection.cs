namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	#region Using NameSpaces
	using System;
	using System.Web;
	using System.ComponentModel;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	
	using Syncfusion.Collections.Web;
	using Syncfusion.Windows.Forms.Grid.Grouping;
	using Syncfusion.Windows.Forms.Design;
	using Syncfusion.Runtime.Serialization.Design;
	
	#endregion

	/// <summary>
	///  Collection of BarItem objects that belong to the BarItems 
	/// collection of a Bar
	/// </summary>
	[
		CollectionItemTypes(typeof(ButtonBarItem)),
	]
	public class BarItemCollection : Collection
	{
		#region Instance variables
		
		/// <summary>
		/// Set only by the public constructor; an instance made through the protected constructor
		/// has a null Owner.
		/// </summary>
		private Bar		owner;
		
		#endregion

		#region Public Properties

		/// <summary>
		/// Returns a <see cref="Bar"/> derived object to which the bar item collection belongs.
		/// </summary>
		[
		Description("Returns a Bar derived object to which the bar item collection belongs.")
		]
		public Bar Owner
		{
			get
			{
				return owner;
			}
		}
		#endregion

		#region Constructor
		/// <summary>
		/// Protected Constructor
		/// </summary>
		protected BarItemCollection ()
		{
		}

		/// <summary>
		/// Initializes a new instance of the Bar Collection.
		/// <p>You have to specify the Owner.</p>
		/// </summary>
		/// <param name="owner">The Bar to which the collection belongs.</param>
		public BarItemCollection(Bar owner)
		{
			this.owner = owner;
		}
		#endregion

		#region Methods

		/// <summary>
		/// Rejects non-BarItem objects before claiming ownership, so the base collection never
		/// holds a foreign type.
		/// </summary>
		protected override void AddHandlers(object item)
		{
			BarItem barItem = item as BarItem;
			if (barItem == null)
				throw new ArgumentException("BarItemCollection can only take items of type BarItem.", "item");

			barItem.SetOwner(this);
			base.AddHandlers(item);
		}

		protected override void ReleaseHandler(object item)
		{
			// No type check here: AddHandlers lets only BarItems in, so the cast is expected to
			// succeed.
			BarItem barItem = item as BarItem;
			barItem.SetOwner(null);
			base.ReleaseHandler(item);
		}
		
		/// <summary>
		/// Retrieves the String type name of a BarItem derived object.
		/// </summary>
		/// <param name="item">An object</param>
		///<returns>Returns a string</returns>
        protected override string GetItemType(object item)
		{
			// Only ButtonBarItem has a type name for serialization; anything else throws.
			if (item is ButtonBarItem)
				return "ButtonBarItem";
			else
				throw new NotSupportedException("A baritem type other than ButtonBarItem or StatusBarSection was found.");
		}

		/// <summary>
		/// Retrieves the item object determined by given itemType string
		/// </summary>
		/// <param name="itemType">A string value</param>
		/// <returns>Returns an item</returns>
		///  
		protected override object CreateItem(string itemType)
		{
			// Any name other than ButtonBarItem leaves item null, and the next line then throws
			// NullReferenceException.
			BarItem item = null;
			if (itemType == "ButtonBarItem")
				item = System.Activator.CreateInstance(typeof(ButtonBarItem)) as BarItem;

			item.SetOwner(this);
			return item;
		}
		#endregion
	}
}
