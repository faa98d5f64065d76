// Stand-in for Infragistics.Win.UltraWinEditors (text, combo, check and track-bar editors) over the
// WinForms TextBox, ComboBox, CheckBox and TrackBar.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public partial class EditorButton
    {
        bool enabled = true;
        public EditorButton() { }
        public EditorButton(string key) { Key = key; }
        public string Key { get; set; }
        public string Text { get; set; }
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        public int Width { get; set; } = -1;
        public Appearance Appearance { get; set; } = new Appearance();
        public UIElementButtonStyle ButtonStyle { get; set; }
        public bool Enabled { get { return enabled; } set { enabled = value; if (Button != null) Button.Enabled = value; } }
        internal Button Button;
        internal Button CreateButton(Action<EditorButton> click)
        {
            Button = new Button { Dock = DockStyle.Right, Width = Width > 0 ? Width : 20, Text = Text ?? "", Enabled = enabled, Cursor = Cursors.Default, FlatStyle = FlatStyle.Flat, Visible = Visible };
            Button.FlatAppearance.BorderSize = 0;
            var img = Appearance?.GetImage() ?? Appearance?.ImageBackground;
            if (img != null) { Button.BackgroundImage = img; Button.BackgroundImageLayout = ImageLayout.Zoom; }
            Button.Click += (s, e) => click(this);
            return Button;
        }
    }

    public partial class DropDownEditorButton : EditorButton
    {
        public DropDownEditorButton() { }
        public DropDownEditorButton(string key) : base(key) { }
        /// <summary>The control shown when the button drops down.</summary>
        public Control Control { get; set; }
        public void DropDown() { if (Control != null && Button != null) { var h = new ToolStripDropDown(); h.Items.Add(new ToolStripControlHost(Control)); h.Show(Button, 0, Button.Height); } }
        public void CloseUp() { }
    }

    public partial class EditorButtonsCollection : IEnumerable<EditorButton>
    {
        readonly List<EditorButton> list = new List<EditorButton>();
        readonly Action<EditorButton> added;
        internal EditorButtonsCollection(Action<EditorButton> added) { this.added = added; }
        public int Count { get { return list.Count; } }
        public EditorButton this[int index] { get { return list[index]; } }
        public EditorButton this[string key] { get { return list.FirstOrDefault(b => b.Key == key); } }
        public int Add(EditorButton b) { list.Add(b); added(b); return list.Count - 1; }
        public EditorButton Add(string key) { var b = new EditorButton(key); Add(b); return b; }
        public void Clear() { foreach (var b in list) b.Button?.Parent?.Controls.Remove(b.Button); list.Clear(); }
        public IEnumerator<EditorButton> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class EditorButtonEventArgs : EventArgs
    {
        public EditorButtonEventArgs(EditorButton button, object context) { Button = button; Context = context; }
        public EditorButton Button { get; }
        public object Context { get; }
    }
    public delegate void EditorButtonEventHandler(object sender, EditorButtonEventArgs e);

    public partial class UltraTextEditor : TextBox, ISupportInitialize
    {
        Appearance appearance;
        public UltraTextEditor()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            ButtonsRight = new EditorButtonsCollection(b => Controls.Add(b.CreateButton(Click_)));
            ButtonsLeft = new EditorButtonsCollection(b => { Controls.Add(b.CreateButton(Click_)); b.Button.Dock = DockStyle.Left; });
        }
        void Click_(EditorButton b) { EditorButtonClick?.Invoke(this, new EditorButtonEventArgs(b, this)); }
        public event EditorButtonEventHandler EditorButtonClick;
        public event EditorButtonEventHandler AfterEditorButtonCloseUp;
        public event EventHandler ValueChanged;
        public EditorButtonsCollection ButtonsRight { get; }
        public EditorButtonsCollection ButtonsLeft { get; }
        public Appearance Appearance { get { return appearance ?? (Appearance = new Appearance()); } set { appearance = value; DrawFilters.Apply(this, value); if (value != null) value.Changed += (s, e) => DrawFilters.Apply(this, appearance); } }
        public Appearance NullTextAppearance { get; set; }
        public string NullText { get; set; }
        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }
        public UIElementBorderStyle BorderStyle2 { get; set; }
        public ShowInkButton ShowInkButton { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public bool UseAppStyling { get; set; }
        public bool AlwaysInEditMode { get; set; }
        public string Value { get { return Text; } set { Text = value; } }
        public new bool Multiline { get { return base.Multiline; } set { base.Multiline = value; } }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); ValueChanged?.Invoke(this, e); }
        /// <summary>Raises the given button's close-up event.</summary>
        internal void OnCloseUp(EditorButton b) { AfterEditorButtonCloseUp?.Invoke(this, new EditorButtonEventArgs(b, this)); }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A drop-down list of ValueListItems, bound or filled by hand.</summary>
    public partial class UltraComboEditor : ComboBox, ISupportInitialize
    {
        readonly ValueList valueList = new ValueList();
        bool filling;
        Appearance appearance;
        public UltraComboEditor()
        {
            valueList.ValueListItems.ListChanged += (s, e) => Refill();
            ButtonsRight = new EditorButtonsCollection(b => Controls.Add(b.CreateButton(Click_)));
            ButtonsLeft = new EditorButtonsCollection(b => { Controls.Add(b.CreateButton(Click_)); b.Button.Dock = DockStyle.Left; });
        }
        void Click_(EditorButton b) { EditorButtonClick?.Invoke(this, new EditorButtonEventArgs(b, this)); }
        public event EditorButtonEventHandler EditorButtonClick;
        public EditorButtonsCollection ButtonsRight { get; }
        public EditorButtonsCollection ButtonsLeft { get; }
        public event EventHandler SelectionChanged;
        public event EventHandler ValueChanged;
        public Appearance Appearance { get { return appearance ?? (Appearance = new Appearance()); } set { appearance = value; DrawFilters.Apply(this, value); if (value != null) value.Changed += (s, e) => DrawFilters.Apply(this, appearance); } }
        public new ValueListItemsCollection Items { get { return valueList.ValueListItems; } }
        public ValueList ValueList { get { return valueList; } }
        public ValueListSortStyle SortStyle { get { return valueList.SortStyle; } set { valueList.SortStyle = value; Refill(); } }
        public string NullText { get; set; }
        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }
        public TextRenderingMode TextRenderingMode { get; set; }
        public bool UseAppStyling { get; set; }
        public bool AlwaysInEditMode { get; set; }
        public Appearance ItemAppearance { get; set; }
        public ButtonDisplayStyle ButtonDisplayStyle { get; set; }
        public ButtonDisplayStyle DropDownButtonDisplayStyle { get; set; }
        /// <summary>Empties the list and the text.</summary>
        public void Clear() { Items.Clear(); Text = ""; }
        public new DropDownStyle DropDownStyle
        {
            get { return base.DropDownStyle == ComboBoxStyle.DropDownList ? DropDownStyle.DropDownList : DropDownStyle.DropDown; }
            set { base.DropDownStyle = value == DropDownStyle.DropDown ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList; }
        }
        public new AutoCompleteMode AutoCompleteMode
        {
            get { return (AutoCompleteMode)Enum.Parse(typeof(AutoCompleteMode), base.AutoCompleteMode.ToString()); }
            set { if (value != AutoCompleteMode.Default) base.AutoCompleteMode = (System.Windows.Forms.AutoCompleteMode)Enum.Parse(typeof(System.Windows.Forms.AutoCompleteMode), value.ToString()); }
        }
        object dataSource;
        /// <summary>The list to fill the items from, through DisplayMember and ValueMember.</summary>
        public new object DataSource { get { return dataSource; } set { dataSource = value; DataBind(); } }
        public new string DisplayMember { get { return base.DisplayMember; } set { base.DisplayMember = value; DataBind(); } }
        public new string ValueMember { get { return base.ValueMember; } set { base.ValueMember = value; DataBind(); } }
        public void DataBind()
        {
            if (dataSource == null) return;
            var list = ListBindingHelper.GetList(dataSource) as IEnumerable;
            var props = ListBindingHelper.GetListItemProperties(dataSource);
            PropertyDescriptor d = string.IsNullOrEmpty(DisplayMember) ? null : props.Find(DisplayMember, true);
            PropertyDescriptor v = string.IsNullOrEmpty(ValueMember) ? null : props.Find(ValueMember, true);
            var range = new List<ValueListItem>();
            if (list != null)
                foreach (var o in list)
                {
                    object val = v != null ? v.GetValue(o) : o;
                    object txt = d != null ? d.GetValue(o) : (v != null ? val : o);
                    range.Add(new ValueListItem(val, Convert.ToString(txt)) { Tag = o });
                }
            filling = true;
            valueList.ValueListItems.Clear();
            filling = false;
            valueList.ValueListItems.AddRange(range);
        }
        void Refill()
        {
            if (filling) return;
            var selected = SelectedItem;
            valueList.ValueListItems.Sort(valueList.SortStyle);
            BeginUpdate();
            base.Items.Clear();
            foreach (var i in valueList.ValueListItems) base.Items.Add(i);
            EndUpdate();
            if (selected != null && valueList.ValueListItems.Contains(selected)) base.SelectedItem = selected;
        }
        public new ValueListItem SelectedItem { get { return base.SelectedItem as ValueListItem; } set { base.SelectedItem = value; } }
        /// <summary>The data value of the selected item; setting it selects the item with that value.</summary>
        public object Value
        {
            get { var s = SelectedItem; return s != null ? s.DataValue : (base.DropDownStyle == ComboBoxStyle.DropDown && Text != "" ? Text : null); }
            set { var i = value == null ? null : valueList.FindByDataValue(value); if (i != null) SelectedItem = i; else if (value == null) SelectedIndex = -1; else if (base.DropDownStyle == ComboBoxStyle.DropDown) Text = value.ToString(); }
        }
        public new int FindString(string s) { var i = valueList.FindString(s); return i == null ? -1 : i.ListIndex; }
        public new int FindStringExact(string s) { var i = valueList.FindStringExact(s); return i == null ? -1 : i.ListIndex; }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            SelectionChanged?.Invoke(this, e);
            ValueChanged?.Invoke(this, e);
        }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); if (SelectedIndex < 0) ValueChanged?.Invoke(this, e); }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public partial class UltraCheckEditor : CheckBox, ISupportInitialize
    {
        public UltraCheckEditor() { }
        public event CheckEditor.AfterCheckStateChangedHandler AfterCheckStateChanged;
        public new Appearance Appearance { get; set; } = new Appearance();
        public bool UseAppStyling { get; set; }
        public bool Value { get { return Checked; } set { Checked = value; } }
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public GlyphStyle GlyphStyle { get; set; }
        protected override void OnCheckStateChanged(EventArgs e) { base.OnCheckStateChanged(e); AfterCheckStateChanged?.Invoke(this, e); }
        public void BeginInit() { }
        public void EndInit() { }
    }
    public enum GlyphStyle { Default }

    public partial class TrackBarButtonSettings { public DefaultableBoolean ShowIncrementButtons { get; set; } public DefaultableBoolean ShowMinMaxButtons { get; set; } }
    public partial class TrackBarTickmarkSettings { public DefaultableBoolean Visible { get; set; } = DefaultableBoolean.True; public int Frequency { get; set; } }

    public partial class UltraTrackBar : TrackBar, ISupportInitialize
    {
        public UltraTrackBar() { }
        public int MinValue { get { return Minimum; } set { Minimum = value; } }
        public int MaxValue { get { return Maximum; } set { Maximum = value; } }
        public TrackBarButtonSettings ButtonSettings { get; } = new TrackBarButtonSettings();
        public TrackBarTickmarkSettings TickmarkSettingsMinor { get; } = new TrackBarTickmarkSettings();
        public TrackBarTickmarkSettings TickmarkSettingsMajor { get; } = new TrackBarTickmarkSettings();
        public bool UseAppStyling { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace Infragistics.Win
{
    public partial class CheckEditor
    {
        public delegate void AfterCheckStateChangedHandler(object sender, EventArgs e);
    }
}
