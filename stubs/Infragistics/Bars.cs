// Stand-in for Infragistics.Win.UltraWinExplorerBar, UltraWinTabControl, UltraWinListView and
// UltraWinProgressBar over WinForms panels, buttons, ListView and ProgressBar.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum GroupStyle { Default, LargeImagesWithText, SmallImagesWithText, ControlContainer, LargeImages, SmallImages }
    public enum UltraExplorerBarStyle { Default, ExplorerBar, Listbar, OutlookNavigationPane, Toolbox, VisualStudio2005Toolbox }
    public enum UltraExplorerBarViewStyle { Default, Standard, XP, Office2000, Office2003, Office2007, VisualStudio2005, XPExplorerBar, Windows7 }

    public partial class GroupAppearances
    {
        public Appearance Appearance { get; set; }
        public Appearance HeaderAppearance { get; set; }
        public Appearance HeaderHotTrackAppearance { get; set; }
        public Appearance SelectedHeaderAppearance { get; set; }
        public Appearance EditAppearance { get; set; }
        public Appearance NavigationOverflowButtonAppearance { get; set; }
        public Appearance ItemAreaAppearance { get; set; }
    }
    public partial class GroupSettings
    {
        public GroupAppearances AppearancesLarge { get; } = new GroupAppearances();
        public GroupAppearances AppearancesSmall { get; } = new GroupAppearances();
        public GroupStyle Style { get; set; }
        public int ContainerHeight { get; set; }
        public DefaultableBoolean ShowToolTips { get; set; }
        public DefaultableBoolean AllowDrag { get; set; }
        public DefaultableBoolean AllowEdit { get; set; }
        public DefaultableBoolean AllowItemDrop { get; set; }
        public DefaultableBoolean NavigationAllowHide { get; set; }
        public DefaultableBoolean ShowExpansionIndicator { get; set; }
        public UIElementButtonStyle HeaderButtonStyle { get; set; }
        public ShowInkButton ShowInkButton { get; set; }
        public string NavigationPaneCollapsedGroupAreaText { get; set; }
    }

    public partial class UltraExplorerBarContainerControl : Panel { public UltraExplorerBarContainerControl() { Dock = DockStyle.Fill; } }

    public partial class UltraExplorerBarGroup
    {
        internal UltraExplorerBar Bar;
        internal readonly Button Header = new Button { Dock = DockStyle.Bottom, Height = 30, TextAlign = ContentAlignment.MiddleLeft };
        bool visible = true;
        public UltraExplorerBarGroup() { Header.Click += (s, e) => Bar?.SelectGroup(this); }
        public UltraExplorerBarGroup(string key) : this() { Key = key; }
        public string Key { get; set; }
        public string Text { get { return Header.Text; } set { Header.Text = value; } }
        public object Tag { get; set; }
        public UltraExplorerBarContainerControl Container { get; set; }
        public GroupSettings Settings { get; } = new GroupSettings();
        public bool Visible { get { return visible; } set { visible = value; Header.Visible = value; } }
        public bool Enabled { get { return Header.Enabled; } set { Header.Enabled = value; } }
        public bool Selected { get { return Bar != null && Bar.SelectedGroup == this; } set { if (value) Bar?.SelectGroup(this); } }
        public bool Active { get { return Selected; } set { Selected = value; } }
        public int Index { get { return Bar == null ? -1 : Bar.Groups.IndexOf(this); } }
        public string ToolTipText { get; set; }
        public UltraExplorerBarItemsCollection Items { get; } = new UltraExplorerBarItemsCollection();
    }
    public partial class UltraExplorerBarItemsCollection : List<object> { }

    public partial class GroupsCollection : IEnumerable<UltraExplorerBarGroup>
    {
        readonly List<UltraExplorerBarGroup> list = new List<UltraExplorerBarGroup>();
        readonly UltraExplorerBar bar;
        internal GroupsCollection(UltraExplorerBar bar) { this.bar = bar; }
        public int Count { get { return list.Count; } }
        public UltraExplorerBarGroup this[int i] { get { return list[i]; } }
        public UltraExplorerBarGroup this[string key] { get { return list.FirstOrDefault(g => g.Key == key); } }
        public UltraExplorerBarGroup Add(UltraExplorerBarGroup g) { g.Bar = bar; list.Add(g); bar.Arrange(); return g; }
        public UltraExplorerBarGroup Add(string key, string text) { return Add(new UltraExplorerBarGroup(key) { Text = text }); }
        public void AddRange(UltraExplorerBarGroup[] groups) { foreach (var g in groups) { g.Bar = bar; list.Add(g); } bar.Arrange(); }
        public bool Exists(string key) { return list.Any(g => g.Key == key); }
        public int IndexOf(UltraExplorerBarGroup g) { return list.IndexOf(g); }
        public void Clear() { list.Clear(); bar.Arrange(); }
        public IEnumerator<UltraExplorerBarGroup> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class CancelableGroupEventArgs : CancelEventArgs { public CancelableGroupEventArgs(UltraExplorerBarGroup g) { Group = g; } public UltraExplorerBarGroup Group { get; } }
    public partial class GroupEventArgs : EventArgs { public GroupEventArgs(UltraExplorerBarGroup g) { Group = g; } public UltraExplorerBarGroup Group { get; } }
    public partial class NavigationOverflowQuickCustomizeButtonUIElement : UIElement { public NavigationOverflowQuickCustomizeButtonUIElement(UIElement parent) : base(parent) { } }

    /// <summary>An Outlook-style bar: one header button per group, the selected group's container above them.</summary>
    public partial class UltraExplorerBar : UserControl, ISupportInitialize
    {
        public UltraExplorerBar() { Groups = new GroupsCollection(this); }
        public GroupsCollection Groups { get; }
        public GroupSettings GroupSettings { get; } = new GroupSettings();
        public UltraExplorerBarStyle Style { get; set; }
        public UltraExplorerBarViewStyle ViewStyle { get; set; }
        public IUIElementCreationFilter CreationFilter { get; set; }
        public Appearance NavigationOverflowButtonAppearance { get; set; }
        public Appearance NavigationSplitterAppearance { get; set; } = new Appearance();
        public Appearance NavigationOverflowButtonAreaAppearance { get; set; } = new Appearance();
        public Appearance Appearance { get; set; } = new Appearance();
        public DefaultableBoolean UseLargeGroupHeaderImages { get; set; }
        public string SettingsKey { get; set; }
        public bool NavigationCurrentGroupAreaHeaderVisible { get; set; }
        public bool NavigationAllowGroupReorder { get; set; }
        public int NavigationMaxGroupHeaders { get; set; } = -1;
        public bool ShowDefaultContextMenu { get; set; }
        public bool UseAppStyling { get; set; }
        public bool UseOsThemes { get; set; }
        public UltraExplorerBarGroup SelectedGroup { get; private set; }
        public UltraExplorerBarGroup ActiveGroup { get { return SelectedGroup; } set { SelectGroup(value); } }
        public event EventHandler<CancelableGroupEventArgs> ActiveGroupChanging;
        public event EventHandler<GroupEventArgs> ActiveGroupChanged;
        public event EventHandler<CancelableGroupEventArgs> SelectedGroupChanging;
        public event EventHandler<GroupEventArgs> SelectedGroupChanged;

        internal void SelectGroup(UltraExplorerBarGroup g)
        {
            if (g == SelectedGroup) return;
            var e = new CancelableGroupEventArgs(g);
            ActiveGroupChanging?.Invoke(this, e);
            SelectedGroupChanging?.Invoke(this, e);
            if (e.Cancel) return;
            SelectedGroup = g;
            Arrange();
            ActiveGroupChanged?.Invoke(this, new GroupEventArgs(g));
            SelectedGroupChanged?.Invoke(this, new GroupEventArgs(g));
        }
        internal void Arrange()
        {
            SuspendLayout();
            if (SelectedGroup == null) SelectedGroup = Groups.FirstOrDefault(g => g.Visible);
            foreach (var g in Groups)
            {
                if (!Controls.Contains(g.Header)) { Controls.Add(g.Header); g.Header.BringToFront(); }
                if (g.Container != null)
                {
                    if (!Controls.Contains(g.Container)) Controls.Add(g.Container);
                    g.Container.Visible = g == SelectedGroup;
                    if (g == SelectedGroup) g.Container.BringToFront();
                }
                g.Header.Font = new Font(Font, g == SelectedGroup ? FontStyle.Bold : FontStyle.Regular);
            }
            ResumeLayout();
        }
        protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); if (e.Control is UltraExplorerBarContainerControl c && Groups.All(g => g.Container != c)) c.Visible = false; }
        public void BeginInit() { }
        public void EndInit() { Arrange(); }
    }
}

namespace Infragistics.Win.UltraWinTabControl
{
    public enum ViewStyle { Default, Standard, Office2003, Office2007, VisualStudio2005, Office2010 }
    public enum UltraTabControlStyle { Default, Flat, PropertyPage, PropertyPage2003, StateButtons, Wizard, VisualStudio, VisualStudio2005, Office2007Ribbon, NotePage, NotePageFlat, Excel, OneNote }

    public partial class UltraTabPageControl : Panel
    {
        public UltraTabPageControl() { Dock = DockStyle.Fill; }
        public UltraTab Tab { get; internal set; }
    }
    public partial class UltraTabSharedControlsPage : Panel { public UltraTabSharedControlsPage() { Dock = DockStyle.Fill; Visible = false; } }

    public partial class UltraTab
    {
        internal UltraTabControl Owner;
        internal readonly RadioButton Header = new RadioButton { Appearance = System.Windows.Forms.Appearance.Button, AutoSize = true, FlatStyle = FlatStyle.Flat };
        UltraTabPageControl page;
        public UltraTab() { Header.Click += (s, e) => Owner?.Select(this); }
        public UltraTab(string key, string text) : this() { Key = key; Text = text; }
        public string Key { get; set; }
        public string Text { get { return Header.Text; } set { Header.Text = value; } }
        public object Tag { get; set; }
        public bool Visible { get { return Header.Visible; } set { Header.Visible = value; } }
        public bool Enabled { get { return Header.Enabled; } set { Header.Enabled = value; } }
        public int Index { get { return Owner == null ? -1 : Owner.Tabs.IndexOf(this); } }
        public bool Selected { get { return Owner != null && Owner.SelectedTab == this; } set { if (value) Owner?.Select(this); } }
        public bool Active { get { return Selected; } set { Selected = value; } }
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance ClientAreaAppearance { get; set; }
        public UltraTabPageControl TabPage { get { return page; } set { page = value; if (value != null) value.Tab = this; } }
    }

    public partial class UltraTabsCollection : IEnumerable<UltraTab>
    {
        readonly List<UltraTab> list = new List<UltraTab>();
        readonly UltraTabControl owner;
        internal UltraTabsCollection(UltraTabControl owner) { this.owner = owner; }
        public int Count { get { return list.Count; } }
        public UltraTab this[int i] { get { return list[i]; } }
        public UltraTab this[string key] { get { return list.FirstOrDefault(t => t.Key == key); } }
        public UltraTab Add(string key, string text) { var t = new UltraTab(key, text) { TabPage = new UltraTabPageControl() }; owner.Controls.Add(t.TabPage); AddRange(new[] { t }); return t; }
        public void AddRange(UltraTab[] tabs) { foreach (var t in tabs) { t.Owner = owner; list.Add(t); } owner.Arrange(); }
        public bool Exists(string key) { return list.Any(t => t.Key == key); }
        public int IndexOf(UltraTab t) { return list.IndexOf(t); }
        public void Remove(UltraTab t) { list.Remove(t); owner.Arrange(); }
        public IEnumerator<UltraTab> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class SelectedTabChangedEventArgs : EventArgs { public SelectedTabChangedEventArgs(UltraTab previous, UltraTab tab) { PreviousSelectedTab = previous; Tab = tab; } public UltraTab PreviousSelectedTab { get; } public UltraTab Tab { get; } }
    public partial class SelectedTabChangingEventArgs : CancelEventArgs { public SelectedTabChangingEventArgs(UltraTab tab) { Tab = tab; } public UltraTab Tab { get; } }

    /// <summary>Tab headers in a strip at the top; the selected tab's page fills the rest.</summary>
    public partial class UltraTabControl : UserControl, ISupportInitialize
    {
        readonly FlowLayoutPanel strip = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true, WrapContents = false };
        public UltraTabControl() { Tabs = new UltraTabsCollection(this); Controls.Add(strip); }
        public UltraTabsCollection Tabs { get; }
        public UltraTab SelectedTab { get; private set; }
        public UltraTab ActiveTab { get { return SelectedTab; } set { Select(value); } }
        public UltraTabSharedControlsPage SharedControlsPage { get; set; }
        public ViewStyle ViewStyle { get; set; }
        public UltraTabControlStyle Style { get; set; }
        public Appearance TabHeaderAreaAppearance { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance ClientAreaAppearance { get; set; }
        public Appearance SelectedTabAppearance { get; set; }
        public Appearance ActiveTabAppearance { get; set; }
        public Appearance TabListButtonAppearance { get; set; }
        public bool UseAppStyling { get; set; }
        public bool UseOsThemes { get; set; }
        public event EventHandler<SelectedTabChangedEventArgs> SelectedTabChanged;
        public event EventHandler<SelectedTabChangingEventArgs> SelectedTabChanging;

        internal void Select(UltraTab tab)
        {
            if (tab == SelectedTab) return;
            var c = new SelectedTabChangingEventArgs(tab);
            SelectedTabChanging?.Invoke(this, c);
            if (c.Cancel) { Arrange(); return; }
            var previous = SelectedTab;
            SelectedTab = tab;
            Arrange();
            SelectedTabChanged?.Invoke(this, new SelectedTabChangedEventArgs(previous, tab));
        }
        internal void Arrange()
        {
            if (SelectedTab == null || !Tabs.Contains(SelectedTab)) SelectedTab = Tabs.FirstOrDefault(t => t.Visible);
            foreach (var t in Tabs)
            {
                if (!strip.Controls.Contains(t.Header)) strip.Controls.Add(t.Header);
                t.Header.Checked = t == SelectedTab;
                if (t.TabPage != null)
                {
                    if (!Controls.Contains(t.TabPage)) Controls.Add(t.TabPage);
                    t.TabPage.Visible = t == SelectedTab;
                    if (t == SelectedTab) t.TabPage.BringToFront();
                }
            }
        }
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is UltraTabSharedControlsPage s) SharedControlsPage = s;
            if (e.Control is UltraTabPageControl p) p.Visible = SelectedTab != null && SelectedTab.TabPage == p;
        }
        public void BeginInit() { }
        public void EndInit() { Arrange(); }
    }
}

namespace Infragistics.Win.UltraWinListView
{
    public enum UltraListViewStyle { Details, List, Icons, Thumbnails, Tiles }
    public enum SelectionType { Default, None, Single, Extended }

    public partial class UltraListViewSubItemColumn
    {
        internal UltraListViewSubItemColumn(string key) { Key = key; Text = key; }
        public string Key { get; }
        public string Text { get; set; }
        public Type DataType { get; set; } = typeof(string);
        public int Width { get; set; } = 100;
        public bool VisibleInDetailsView { get; set; } = true;
    }
    public partial class SubItemColumnsCollection : List<UltraListViewSubItemColumn>
    {
        public UltraListViewSubItemColumn Add(string key) { var c = new UltraListViewSubItemColumn(key); Add(c); return c; }
        public UltraListViewSubItemColumn this[string key] { get { return this.FirstOrDefault(c => c.Key == key); } }
    }
    public partial class UltraListViewItem : ListViewItem
    {
        public UltraListViewItem() { }
        public UltraListViewItem(object value) : this(value, null) { }
        public UltraListViewItem(object value, object[] subItemValues) : base(Convert.ToString(value))
        {
            Value = value;
            if (subItemValues != null) for (int i = 0; i < subItemValues.Length; i++) SubItems[i].Value = subItemValues[i];
        }
        public string Key { get { return Name; } set { Name = value; } }
        UltraListViewSubItemsCollection subItems;
        /// <summary>The item's values for the list's sub-item columns, by column key.</summary>
        public new UltraListViewSubItemsCollection SubItems { get { return subItems ?? (subItems = new UltraListViewSubItemsCollection(this)); } }
        object value;
        public object Value { get { return value; } set { this.value = value; Text = Convert.ToString(value); } }
        Appearance appearance = new Appearance();
        public Appearance Appearance { get { return appearance; } set { appearance = value; var i = value?.GetImage(); if (i != null && ListView is UltraListView l) ImageIndex = l.ImageIndexOf(i); } }
        public bool IsActive { get { return ListView != null && ListView.FocusedItem == this; } }
    }
    public partial class UltraListViewSubItem
    {
        readonly UltraListViewItem item; readonly int index;
        internal UltraListViewSubItem(UltraListViewItem item, int index) { this.item = item; this.index = index; }
        object value;
        public object Value
        {
            get { return value; }
            set { this.value = value; var b = ((ListViewItem)item).SubItems; while (b.Count <= index + 1) b.Add(""); b[index + 1].Text = Convert.ToString(value); }
        }
        public string Text { get { return Convert.ToString(value); } }
    }
    public partial class UltraListViewSubItemsCollection
    {
        readonly UltraListViewItem item;
        readonly Dictionary<int, UltraListViewSubItem> subs = new Dictionary<int, UltraListViewSubItem>();
        internal UltraListViewSubItemsCollection(UltraListViewItem item) { this.item = item; }
        public UltraListViewSubItem this[int index] { get { UltraListViewSubItem s; if (!subs.TryGetValue(index, out s)) subs[index] = s = new UltraListViewSubItem(item, index); return s; } }
        public UltraListViewSubItem this[string key]
        {
            get { var cols = (item.ListView as UltraListView)?.SubItemColumns; int i = cols == null ? -1 : cols.FindIndex(c => c.Key == key); if (i < 0) throw new ArgumentException("No sub-item column " + key); return this[i]; }
        }
    }
    public partial class UltraListViewMainColumn
    {
        public string Text { get; set; } = "";
        public Type DataType { get; set; } = typeof(string);
        public int Width { get; set; } = 150;
        public DefaultableBoolean AllowMoving { get; set; }
    }

    public partial class UltraListViewItemsCollection : IEnumerable<UltraListViewItem>
    {
        readonly ListView.ListViewItemCollection inner;
        internal UltraListViewItemsCollection(ListView.ListViewItemCollection inner) { this.inner = inner; }
        public int Count { get { return inner.Count; } }
        public UltraListViewItem this[int i] { get { return (UltraListViewItem)inner[i]; } }
        public UltraListViewItem this[string key] { get { return (UltraListViewItem)inner[key]; } }
        public UltraListViewItem Add(string key, object value) { var i = new UltraListViewItem(value) { Key = key }; inner.Add(i); return i; }
        public UltraListViewItem Add(UltraListViewItem item) { inner.Add(item); return item; }
        public void AddRange(UltraListViewItem[] items) { inner.AddRange(items); }
        public void Remove(UltraListViewItem item) { inner.Remove(item); }
        public void Clear() { inner.Clear(); }
        public bool Exists(string key) { return inner.ContainsKey(key); }
        public IEnumerator<UltraListViewItem> GetEnumerator() { return inner.Cast<UltraListViewItem>().ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
    public partial class ItemSettings
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance HotTrackingAppearance { get; set; } = new Appearance();
        public Appearance ActiveAppearance { get; set; } = new Appearance();
        public Appearance SelectedAppearance { get; set; } = new Appearance();
        public bool HotTracking { get; set; }
        public bool SubItemsVisibleInToolTipByDefault { get; set; }
        public DefaultableBoolean AllowEdit { get; set; }
        public DefaultableBoolean HideSelection { get; set; }
        public SelectionType SelectionType { get; set; }
    }
    public partial class ViewSettingsDetails
    {
        public Appearance ColumnHeaderAppearance { get; set; } = new Appearance();
        public bool SubItemColumnsVisibleByDefault { get; set; }
        public bool AutoFitColumns { get; set; }
        public bool FullRowSelect { get; set; }
        public Size ImageSize { get; set; }
    }
    public partial class ViewSettingsImages { public Size ImageSize { get; set; } public int Spacing { get; set; } public bool SubItemsVisibleByDefault { get; set; } }
    public partial class ItemDoubleClickEventArgs : EventArgs { public ItemDoubleClickEventArgs(UltraListViewItem item) { Item = item; } public UltraListViewItem Item { get; } }
    public partial class ItemSelectionChangedEventArgs : EventArgs
    {
        public ItemSelectionChangedEventArgs(IEnumerable<UltraListViewItem> items) { SelectedItems = items.ToList(); }
        public List<UltraListViewItem> SelectedItems { get; }
    }

    /// <summary>A list of items over the WinForms ListView, in its detail, list or tile views.</summary>
    public partial class UltraListView : ListView, ISupportInitialize
    {
        public UltraListView() { Items = new UltraListViewItemsCollection(base.Items); HideSelection = false; }
        public new UltraListViewItemsCollection Items { get; }
        public UltraListViewItem[] SelectedItemsAll { get { return base.SelectedItems.Cast<UltraListViewItem>().ToArray(); } }
        public UltraListViewItem ActiveItem { get { return FocusedItem as UltraListViewItem; } set { FocusedItem = value; } }
        public SubItemColumnsCollection SubItemColumns { get; } = new SubItemColumnsCollection();
        public ItemSettings ItemSettings { get; } = new ItemSettings();
        public ViewSettingsDetails ViewSettingsDetails { get; } = new ViewSettingsDetails();
        public ViewSettingsImages ViewSettingsThumbnails { get; } = new ViewSettingsImages();
        public ViewSettingsImages ViewSettingsTiles { get; } = new ViewSettingsImages();
        public ViewSettingsImages ViewSettingsList { get; } = new ViewSettingsImages();
        public Appearance Appearance { get; set; } = new Appearance();
        public AppearancesCollection Appearances { get; } = new AppearancesCollection();
        public UltraListViewMainColumn MainColumn { get; } = new UltraListViewMainColumn();
        /// <summary>The index of the image in the list's image lists, adding it there first.</summary>
        internal int ImageIndexOf(Image image)
        {
            if (LargeImageList == null) LargeImageList = new ImageList { ImageSize = ViewSettingsThumbnails.ImageSize.IsEmpty ? new Size(32, 32) : ViewSettingsThumbnails.ImageSize };
            if (SmallImageList == null) SmallImageList = new ImageList();
            int i = LargeImageList.Images.IndexOfKey(image.GetHashCode().ToString());
            if (i >= 0) return i;
            LargeImageList.Images.Add(image.GetHashCode().ToString(), image); SmallImageList.Images.Add(image.GetHashCode().ToString(), image);
            return LargeImageList.Images.Count - 1;
        }
        public bool UseAppStyling { get; set; }
        public bool UseOsThemes { get; set; }
        public new UltraListViewStyle View
        {
            get { return base.View == System.Windows.Forms.View.Details ? UltraListViewStyle.Details : base.View == System.Windows.Forms.View.List ? UltraListViewStyle.List : base.View == System.Windows.Forms.View.Tile ? UltraListViewStyle.Tiles : base.View == System.Windows.Forms.View.LargeIcon ? UltraListViewStyle.Thumbnails : UltraListViewStyle.Icons; }
            set { base.View = value == UltraListViewStyle.Details ? System.Windows.Forms.View.Details : value == UltraListViewStyle.List ? System.Windows.Forms.View.List : value == UltraListViewStyle.Tiles ? System.Windows.Forms.View.Tile : value == UltraListViewStyle.Thumbnails ? System.Windows.Forms.View.LargeIcon : System.Windows.Forms.View.SmallIcon; ShowColumns(); }
        }
        public event EventHandler<ItemDoubleClickEventArgs> ItemDoubleClick;
        public new event EventHandler<ItemSelectionChangedEventArgs> ItemSelectionChanged;
        void ShowColumns()
        {
            if (base.View != System.Windows.Forms.View.Details || Columns.Count > 0) return;
            Columns.Add(MainColumn.Text, MainColumn.Width);
            foreach (var c in SubItemColumns.Where(c => c.VisibleInDetailsView)) Columns.Add(c.Key, c.Text, c.Width);
        }
        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); ItemSelectionChanged?.Invoke(this, new ItemSelectionChangedEventArgs(SelectedItemsAll)); }
        protected override void OnMouseDoubleClick(MouseEventArgs e) { base.OnMouseDoubleClick(e); if (GetItemAt(e.X, e.Y) is UltraListViewItem i) ItemDoubleClick?.Invoke(this, new ItemDoubleClickEventArgs(i)); }
        public void BeginInit() { }
        public void EndInit() { ShowColumns(); }
    }
}

namespace Infragistics.Win.UltraWinProgressBar
{
    public partial class UltraProgressBar : ProgressBar, ISupportInitialize
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance FillAppearance { get; set; } = new Appearance();
        public bool UseAppStyling { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
