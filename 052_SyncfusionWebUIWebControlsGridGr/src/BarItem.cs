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
	///BarItem is the base type of items that can be rendered in a Bar.
	///Each BarItem has a Visible property to specify whether the item should be shown.
	/// </summary>
	public class BarItem : IStateManager
	{
		#region Instance variables
		
		private BarItemCollection owner;
		private StateBag stateBag; 
		private bool marked;		
		
		#endregion
		
		#region Internal Methods
		/// <summary>
		/// Internal so only the item collection changes ownership, on add, create and release.
		/// </summary>
		internal void SetOwner(BarItemCollection owner)
		{
			this.owner = owner;
		}
		#endregion

		#region Public Properties
        /// <summary>
        /// Returns StateBag
        /// </summary>
		protected StateBag ViewState
		{
			get
			{
				return stateBag;
			}
		}
		/// <summary>
		/// Specifies whether or not the BarItem should be shown in the Bar.
		/// </summary>
		///	<value>Boolean value</value>
		/// <default>true</default>
		///  
		[
		Description("Specifies whether or not the BarItem should be shown in the Bar."),
		Bindable(true),
		DefaultValue(true),
		
		]
		public bool Visible
		{
			get
			{
				object value = this.ViewState["Visible"];
				if (value == null)
					return true;
				else
					return (bool)value;
			}
			set
			{
				// True is the default, so it is removed rather than stored; only false takes up
				// view state.
				if (value)
					this.ViewState.Remove("Visible");
				else
					this.ViewState["Visible"] = value;
			}
		}
		
		/// <summary>
		///  Returns the collection that owns a BarItem derived object.
		/// </summary>
		[
		Description("Returns the collection that owns a BarItem derived object."),
		Browsable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)		
		]
		public BarItemCollection Owner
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
		protected BarItem ()
		{
			// The bag tracks changes from the start, so every property set in code after
			// construction is saved in view state.
			stateBag = new StateBag(); 
			TrackViewState(); 
		}
		#endregion
		/// <summary>
		///  Used to copy the properties of a BarItem from another one.
		/// </summary>
		/// <param name="source">BarItem object</param>
		public virtual void Copy(BarItem source)
		{
			// Only Visible is copied here; derived items must override to copy their own
			// properties.
			Visible = source.Visible;
		}
		#region IStateManager Members

		bool IStateManager.IsTrackingViewState
		{
			get
			{
				return IsTrackingViewState;
			}
		}

		void IStateManager.LoadViewState(object savedState)
		{
			this.LoadViewState(savedState);
		}

		object IStateManager.SaveViewState()
		{
			return this.SaveViewState();
		}

		void IStateManager.TrackViewState()
		{
			this.TrackViewState();
		}
		#endregion

		#region Tracking the Viewstate
		/// <summary>
		/// Return true if status of the viewstate is being tracked
		/// </summary>
		///  
		protected bool IsTrackingViewState
		{
			get { return this.marked; }
		}
		/// <summary>
		/// Loads its state from a an object
		/// </summary>
		/// <param name="savedState">An object</param>
		///  
		protected virtual void LoadViewState(object savedState)
		{	
			// A null state leaves the bag as it is.
			if (savedState!= null)
				((IStateManager) ViewState).LoadViewState(savedState);

		}
		
		/// <summary>
		/// Save its state as an object
		/// </summary>
		///  
		protected virtual object SaveViewState()
		{
			return ((IStateManager) ViewState).SaveViewState();
		}

		/// <summary>
		/// Tells object to track changes made to its state
		/// </summary>
		///  
		protected virtual void TrackViewState()
		{
			this.marked = true;
			((IStateManager) ViewState).TrackViewState();
		}
		#endregion
	}
}
