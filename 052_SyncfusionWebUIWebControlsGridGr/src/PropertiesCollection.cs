namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	using System.ComponentModel;
	using System.Web.UI;

	/// <summary>
	/// A group of settings of the grid (tooltips, images) kept in view state; each change is reported to the
	/// owner through <see cref="IPropertiesCollectionOwner.OnPropertiesCollectionChanged"/>.
	/// </summary>
	public class PropertiesCollection : IStateManager
	{
		private readonly IPropertiesCollectionOwner owner;
		private readonly StateBag viewState = new StateBag();
		private bool marked;

		internal PropertiesCollection(IPropertiesCollectionOwner owner)
		{
			this.owner = owner;
		}

		internal IPropertiesCollectionOwner Owner
		{
			get { return owner; }
		}

		protected StateBag ViewState
		{
			get { return viewState; }
		}

		/// <summary>Whether every property is looked at to tell if the group holds changed values.</summary>
		[Browsable(false)]
		public virtual bool CheckAllProperties
		{
			get { return true; }
		}

		protected void Changed()
		{
			if (owner != null)
				owner.OnPropertiesCollectionChanged();
		}

		bool IStateManager.IsTrackingViewState
		{
			get { return marked; }
		}

		void IStateManager.LoadViewState(object state)
		{
			if (state != null)
				((IStateManager)viewState).LoadViewState(state);
		}

		object IStateManager.SaveViewState()
		{
			return ((IStateManager)viewState).SaveViewState();
		}

		void IStateManager.TrackViewState()
		{
			marked = true;
			((IStateManager)viewState).TrackViewState();
		}
	}
}
