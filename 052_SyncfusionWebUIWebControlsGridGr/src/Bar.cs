namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	using System;
	using System.ComponentModel;
	using System.Web.UI;
	using Syncfusion.Collections.Web;

	/// <summary>
	/// A bar of the grid (buttons, pager, navigator) that holds its <see cref="BarItem"/>s; it belongs to the
	/// grid's <see cref="BarCollection"/> and keeps its settings in view state, like a BarItem.
	/// </summary>
	public partial class Bar : IStateManager
	{
		private BarCollection owner;
		private BarItemCollection barItems;
		private StateBag stateBag;
		private bool marked;

		protected Bar()
		{
			stateBag = new StateBag();
			TrackViewState();
		}

		internal void SetOwner(BarCollection owner)
		{
			this.owner = owner;
		}

		protected StateBag ViewState
		{
			get { return stateBag; }
		}

		[Description("Specifies whether or not the Bar should be shown."), Bindable(true), DefaultValue(true)]
		public bool Visible
		{
			get
			{
				object value = this.ViewState["Visible"];
				return value == null || (bool)value;
			}
			set
			{
				if (value)
					this.ViewState.Remove("Visible");
				else
					this.ViewState["Visible"] = value;
			}
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public BarCollection Owner
		{
			get { return owner; }
		}

		[PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public BarItemCollection BarItems
		{
			get
			{
				if (barItems == null)
					barItems = new BarItemCollection(this);
				return barItems;
			}
		}

		bool IStateManager.IsTrackingViewState
		{
			get { return IsTrackingViewState; }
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

		protected bool IsTrackingViewState
		{
			get { return this.marked; }
		}

		protected virtual void LoadViewState(object savedState)
		{
			if (savedState != null)
				((IStateManager)ViewState).LoadViewState(savedState);
		}

		protected virtual object SaveViewState()
		{
			return ((IStateManager)ViewState).SaveViewState();
		}

		protected virtual void TrackViewState()
		{
			this.marked = true;
			((IStateManager)ViewState).TrackViewState();
		}
	}

	/// <summary>The bars of a grid; a bar added here belongs to the grid.</summary>
	public class BarCollection : Collection
	{
		private GridGroupingControl owner;

		public BarCollection(GridGroupingControl owner)
		{
			this.owner = owner;
		}

		public GridGroupingControl Owner
		{
			get { return owner; }
		}

		protected override void AddHandlers(object item)
		{
			Bar bar = item as Bar;
			if (bar == null)
				throw new ArgumentException("BarCollection can only take items of type Bar.", "item");
			bar.SetOwner(this);
			base.AddHandlers(item);
		}

		protected override void ReleaseHandler(object item)
		{
			((Bar)item).SetOwner(null);
			base.ReleaseHandler(item);
		}

		protected override string GetItemType(object item)
		{
			return item.GetType().Name;
		}

		protected override object CreateItem(string itemType)
		{
			switch (itemType)
			{
				case "PagerBar":
					return new PagerBar();
				case "NavigatorBar":
					return new NavigatorBar();
				default:
					return new ButtonBar();
			}
		}
	}
}
