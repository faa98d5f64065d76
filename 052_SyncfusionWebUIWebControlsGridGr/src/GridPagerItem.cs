namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    using System;
    using System.ComponentModel;
    using System.Web.UI;
    using System.Web.UI.WebControls;

    /// <summary>
    /// One item of a <see cref="GridPager"/> (page numbers, next/previous links, edit links): it adds its
    /// controls to its container for the current page and handles the commands they raise. Its settings live
    /// in its view state.
    /// </summary>
    public abstract class GridPagerItem : IStateManager
    {
        private StateBag _viewState;
        private bool _trackViewState;
        private GridPager _pager;

        internal event EventHandler ItemChanged;

        protected StateBag ViewState
        {
            get
            {
                if (_viewState == null)
                {
                    _viewState = new StateBag();
                    if (_trackViewState)
                        ((IStateManager)_viewState).TrackViewState();
                }
                return _viewState;
            }
        }

        protected GridPager Pager
        {
            get { return _pager; }
        }

        [Category("Behavior"), DefaultValue(true)]
        public bool Visible
        {
            get
            {
                object obj = ViewState["Visible"];
                return obj == null || (bool)obj;
            }
            set
            {
                ViewState["Visible"] = value;
                OnItemChanged();
            }
        }

        internal void SetPager(GridPager pager)
        {
            _pager = pager;
        }

        internal void SetDirty()
        {
            ViewState.SetDirty(true);
        }

        protected virtual void OnItemChanged()
        {
            if (ItemChanged != null)
                ItemChanged(this, EventArgs.Empty);
        }

        protected abstract GridPagerItem CreatePagerItem();

        public abstract void HandleEvent(CommandEventArgs args);

        public abstract void PopulateGridPagers(GridPagerItemContainer container, int startRowIndex, int maximumRows, int totalRowCount, int fieldIndex);

        bool IStateManager.IsTrackingViewState
        {
            get { return _trackViewState; }
        }

        void IStateManager.LoadViewState(object state)
        {
            if (state != null)
                ((IStateManager)ViewState).LoadViewState(state);
        }

        object IStateManager.SaveViewState()
        {
            return _viewState == null ? null : ((IStateManager)_viewState).SaveViewState();
        }

        void IStateManager.TrackViewState()
        {
            _trackViewState = true;
            if (_viewState != null)
                ((IStateManager)_viewState).TrackViewState();
        }
    }

    /// <summary>The items of a <see cref="GridPager"/>, kept in its view state.</summary>
    public class GridPagerItemCollection : StateManagedCollection
    {
        private readonly GridPager _pager;
        private static readonly Type[] knownTypes = new Type[] { typeof(EditUpdateGridPagerItem) };

        public event EventHandler FieldsChanged;

        public GridPagerItemCollection(GridPager pager)
        {
            _pager = pager;
        }

        public GridPagerItem this[int index]
        {
            get { return (GridPagerItem)((System.Collections.IList)this)[index]; }
        }

        public void Add(GridPagerItem item)
        {
            ((System.Collections.IList)this).Add(item);
        }

        public void Insert(int index, GridPagerItem item)
        {
            ((System.Collections.IList)this).Insert(index, item);
        }

        public void Remove(GridPagerItem item)
        {
            ((System.Collections.IList)this).Remove(item);
        }

        public int IndexOf(GridPagerItem item)
        {
            return ((System.Collections.IList)this).IndexOf(item);
        }

        protected override object CreateKnownType(int index)
        {
            return Activator.CreateInstance(knownTypes[index]);
        }

        protected override Type[] GetKnownTypes()
        {
            return knownTypes;
        }

        protected override void OnInsertComplete(int index, object value)
        {
            GridPagerItem item = (GridPagerItem)value;
            item.SetPager(_pager);
            item.ItemChanged += OnItemChanged;
            base.OnInsertComplete(index, value);
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            ((GridPagerItem)value).ItemChanged -= OnItemChanged;
            base.OnRemoveComplete(index, value);
        }

        protected override void OnClearComplete()
        {
            OnItemChanged(this, EventArgs.Empty);
        }

        protected override void OnValidate(object o)
        {
            base.OnValidate(o);
            if (!(o is GridPagerItem))
                throw new ArgumentException("GridPagerItemCollection can only take items of type GridPagerItem.", "o");
        }

        protected override void SetDirtyObject(object o)
        {
            ((GridPagerItem)o).SetDirty();
        }

        private void OnItemChanged(object sender, EventArgs e)
        {
            if (FieldsChanged != null)
                FieldsChanged(this, EventArgs.Empty);
        }
    }
}
