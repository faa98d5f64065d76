// Stand-in for Infragistics.Win (shared types of the Infragistics WinForms controls): appearances,
// value lists, UI elements and filters, written from the project's callers over plain WinForms.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public enum DefaultableBoolean { Default, True, False }
    public enum GradientStyle { Default, None, Vertical, Horizontal, BackwardDiagonal, ForwardDiagonal, Elliptical, Rectangular, Circular, VerticalBump, HorizontalBump, GlassTop, GlassTop50, GlassTop20, GlassBottom, GlassLight75, GlassLight50, GlassRight, GlassLeft, FileDialogStyle, VerticalEnd }
    public enum GradientAlignment { Default, Element, Client, Container, Form }
    public enum Alpha { Default, Opaque, Transparent, UseAlphaLevel }
    public enum HAlign { Default, Left, Center, Right }
    public enum VAlign { Default, Top, Middle, Bottom }
    public enum UIElementBorderStyle { Default, None, Solid, Dotted, Dashed, Inset, Raised, InsetSoft, RaisedSoft, Etched, Rounded1, Rounded1Etched, Rounded4, Rounded4Thick, TwoColor, WindowsVista }
    public enum UIElementButtonStyle { Default, Borderless, Button, Button3D, FlatBorderless, Flat, Office2003Button, Office2003ToolbarButton, Office2007Button, Office2007CommandButton, Office2007QuickAccessToolbarButton, Office2007RibbonButton, Office2007RibbonMenuButton, Office2007ToolbarButton, Office2010Button, Office2010ButtonSeriesHighlightedText, Office2010QatButton, Office2010RibbonButton, OfficeXPButton, PopupBorderless, PopupSoft, VisualStudio2005Button, VisualStudio7Button, WindowsVista, WindowsVistaButton, WindowsXPButton, WindowsXPCommandButton, ScenicRibbonButton }
    public enum EmbeddableElementDisplayStyle { Default, Standard, Flat, Office2000, OfficeXP, Office2003, VisualStudio2005, Office2007, WindowsVista, StandardAlternate, StandardThin, Office2010, UseOffice2007RibbonElementStyle }
    public enum HeaderStyle { Default, Standard, WindowsXPCommand, XPThemed, Office2007, WindowsVista }
    public enum ImageBackgroundStyle { Default, Centered, Stretched, Tiled }
    public enum ImageBackgroundOrigin { Default, Container, Client, Form }
    public enum TextTrimming { Default, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum AutoCompleteMode { Default, None, Append, Suggest, SuggestAppend }
    public enum DropDownStyle { Default, DropDown, DropDownList }
    public enum ValueListSortStyle { None, Ascending, Descending, AscendingByValue, DescendingByValue }
    public enum TextRenderingMode { Default, GDI, GDIPlus }
    public enum ButtonDisplayStyle { Always, Never, OnMouseEnter, OnMouseEnterOrFocus, OnFocus }
    public enum ShowInkButton { Default, Always, Never, WhenInkAvailable }
    public enum ScrollbarLook { Default }

    [Flags]
    public enum DrawPhase
    {
        None = 0, BeforeDrawElement = 1, BeforeDrawBackColor = 2, AfterDrawBackColor = 4, BeforeDrawImageBackground = 8,
        AfterDrawImageBackground = 16, BeforeDrawBorders = 32, AfterDrawBorders = 64, BeforeDrawTheme = 128, AfterDrawTheme = 256,
        BeforeDrawImage = 512, AfterDrawImage = 1024, BeforeDrawForeground = 2048, AfterDrawForeground = 4096,
        BeforeDrawChildElements = 8192, AfterDrawChildElements = 16384, BeforeDrawFocus = 32768, AfterDrawFocus = 65536, AfterDrawElement = 131072
    }

    public partial class FontData
    {
        public DefaultableBoolean Bold { get; set; }
        public DefaultableBoolean Italic { get; set; }
        public DefaultableBoolean Underline { get; set; }
        public float SizeInPoints { get; set; }
        public string Name { get; set; }
        public string BoldAsString { get { return Bold.ToString(); } set { Bold = (DefaultableBoolean)Enum.Parse(typeof(DefaultableBoolean), value, true); } }

        /// <summary>The font these settings give, starting from a base font.</summary>
        public Font ToFont(Font baseFont)
        {
            if (baseFont == null) return null;
            FontStyle style = baseFont.Style;
            if (Bold == DefaultableBoolean.True) style |= FontStyle.Bold; else if (Bold == DefaultableBoolean.False) style &= ~FontStyle.Bold;
            if (Italic == DefaultableBoolean.True) style |= FontStyle.Italic;
            if (Underline == DefaultableBoolean.True) style |= FontStyle.Underline;
            float size = SizeInPoints > 0 ? SizeInPoints : baseFont.SizeInPoints;
            if (style == baseFont.Style && size == baseFont.SizeInPoints && string.IsNullOrEmpty(Name)) return baseFont;
            return new Font(string.IsNullOrEmpty(Name) ? baseFont.FontFamily.Name : Name, size, style);
        }
    }

    public partial class ImageBackgroundStretchMargins
    {
        public ImageBackgroundStretchMargins(int left, int top, int right, int bottom) { Left = left; Top = top; Right = right; Bottom = bottom; }
        public int Left, Top, Right, Bottom;
    }

    /// <summary>A set of look settings; controls read the colours, image and alignment they can show.</summary>
    public partial class Appearance : ICloneable
    {
        public Appearance() { }
        public Appearance(string key) { Key = key; }
        public event EventHandler Changed;
        Color backColor = Color.Empty, foreColor = Color.Empty;
        object image;
        public string Key { get; set; }
        public Color BackColor { get { return backColor; } set { backColor = value; OnChanged(); } }
        public Color BackColor2 { get; set; }
        public Color BackColorDisabled { get; set; }
        public Color BackColorDisabled2 { get; set; }
        public Alpha BackColorAlpha { get; set; }
        public Color BorderColor { get; set; }
        public Color BorderColor2 { get; set; }
        public Color BorderColor3DBase { get; set; }
        public Alpha BorderAlpha { get; set; }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; OnChanged(); } }
        public Color ForeColorDisabled { get; set; }
        public GradientStyle BackGradientStyle { get; set; }
        public GradientAlignment BackGradientAlignment { get; set; }
        public HAlign TextHAlign { get; set; }
        public VAlign TextVAlign { get; set; }
        public string TextHAlignAsString { get { return TextHAlign.ToString(); } set { TextHAlign = (HAlign)Enum.Parse(typeof(HAlign), value, true); } }
        public string TextVAlignAsString { get { return TextVAlign.ToString(); } set { TextVAlign = (VAlign)Enum.Parse(typeof(VAlign), value, true); } }
        public TextTrimming TextTrimming { get; set; }
        public HAlign ImageHAlign { get; set; }
        public VAlign ImageVAlign { get; set; }
        public object Image { get { return image; } set { image = value; OnChanged(); } }
        public Image ImageBackground { get; set; }
        public Image ImageBackgroundDisabled { get; set; }
        public ImageBackgroundStyle ImageBackgroundStyle { get; set; }
        public ImageBackgroundOrigin ImageBackgroundOrigin { get; set; }
        public ImageBackgroundStretchMargins ImageBackgroundStretchMargins { get; set; }
        public Alpha ImageBackgroundAlpha { get; set; }
        public Alpha ThemedElementAlpha { get; set; }
        public Cursor Cursor { get; set; }
        FontData fontData;
        public FontData FontData { get { return fontData ?? (fontData = new FontData()); } }

        /// <summary>The image as an Image, if it is one.</summary>
        public Image GetImage() { return image as Image; }
        protected void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }
        public void Reset() { backColor = Color.Empty; foreColor = Color.Empty; image = null; BackColor2 = Color.Empty; OnChanged(); }
        public Appearance Clone() { return (Appearance)MemberwiseClone(); }
        object ICloneable.Clone() { return Clone(); }
    }

    public partial class ValueListItem
    {
        public ValueListItem() { }
        public ValueListItem(object dataValue) : this(dataValue, dataValue == null ? "" : dataValue.ToString()) { }
        public ValueListItem(object dataValue, string displayText) { DataValue = dataValue; DisplayText = displayText; }
        public object DataValue { get; set; }
        public string DisplayText { get; set; }
        public object Tag { get; set; }
        public Appearance Appearance { get; set; }
        public int ListIndex { get { return ValueList == null ? -1 : ValueList.ValueListItems.IndexOf(this); } }
        public ValueList ValueList { get; internal set; }
        public override string ToString() { return DisplayText ?? ""; }
    }

    public partial class ValueListItemsCollection : IEnumerable<ValueListItem>
    {
        readonly List<ValueListItem> items = new List<ValueListItem>();
        internal ValueListItemsCollection(ValueList owner) { ValueList = owner; }
        public ValueList ValueList { get; }
        /// <summary>Raised after the list changes, so a control showing it can refill.</summary>
        internal event EventHandler ListChanged;
        void Changed() { ListChanged?.Invoke(this, EventArgs.Empty); }
        public int Count { get { return items.Count; } }
        public ValueListItem this[int index] { get { return items[index]; } }
        public ValueListItem[] All { get { return items.ToArray(); } }
        public ValueListItem Add(ValueListItem item) { item.ValueList = ValueList; items.Add(item); Changed(); return item; }
        public ValueListItem Add(object dataValue) { return dataValue is ValueListItem v ? Add(v) : Add(new ValueListItem(dataValue)); }
        public ValueListItem Add(object dataValue, string displayText) { return Add(new ValueListItem(dataValue, displayText)); }
        public void AddRange(IEnumerable<ValueListItem> range) { foreach (var i in range) { i.ValueList = ValueList; items.Add(i); } Changed(); }
        public void Insert(int index, ValueListItem item) { item.ValueList = ValueList; items.Insert(index, item); Changed(); }
        public ValueListItem Insert(int index, object dataValue, string displayText) { var i = new ValueListItem(dataValue, displayText); Insert(index, i); return i; }
        public void Remove(ValueListItem item) { items.Remove(item); Changed(); }
        public void RemoveAt(int index) { items.RemoveAt(index); Changed(); }
        public void Clear() { items.Clear(); Changed(); }
        public int IndexOf(ValueListItem item) { return items.IndexOf(item); }
        public bool Contains(ValueListItem item) { return items.Contains(item); }
        internal void Sort(ValueListSortStyle style)
        {
            if (style == ValueListSortStyle.None) return;
            Comparison<ValueListItem> c;
            if (style == ValueListSortStyle.AscendingByValue || style == ValueListSortStyle.DescendingByValue)
                c = (a, b) => Comparer.Default.Compare(a.DataValue, b.DataValue);
            else c = (a, b) => string.Compare(a.DisplayText, b.DisplayText, StringComparison.CurrentCulture);
            items.Sort(c);
            if (style == ValueListSortStyle.Descending || style == ValueListSortStyle.DescendingByValue) items.Reverse();
        }
        public IEnumerator<ValueListItem> GetEnumerator() { return items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return items.GetEnumerator(); }
    }

    public partial class ValueList
    {
        public ValueList() { ValueListItems = new ValueListItemsCollection(this); }
        public ValueList(int id, string key) : this() { Key = key; }
        public string Key { get; set; }
        public ValueListItemsCollection ValueListItems { get; }
        public ValueListSortStyle SortStyle { get; set; }
        public ValueListItem FindByDataValue(object dataValue) { return ValueListItems.FirstOrDefault(i => Equals(i.DataValue, dataValue) || (i.DataValue != null && dataValue != null && i.DataValue.ToString() == dataValue.ToString())); }
        public ValueListItem FindString(string text) { return ValueListItems.FirstOrDefault(i => i.DisplayText != null && i.DisplayText.StartsWith(text ?? "", StringComparison.CurrentCultureIgnoreCase)); }
        public ValueListItem FindStringExact(string text) { return ValueListItems.FirstOrDefault(i => string.Equals(i.DisplayText, text, StringComparison.CurrentCultureIgnoreCase)); }
    }

    /// <summary>A piece of a control's surface: its rectangle, children and what it shows.</summary>
    public partial class UIElement
    {
        readonly List<UIElement> children = new List<UIElement>();
        public UIElement(UIElement parent) { Parent = parent; if (parent != null) parent.children.Add(this); }
        public UIElement Parent { get; }
        public Rectangle Rect { get; set; }
        public Control Control { get; set; }
        public UIElementsCollection ChildElements { get { return new UIElementsCollection(children); } }
        /// <summary>The row, column, cell... that this element stands for.</summary>
        public object Context { get; set; }
        public object SelectableItem { get; set; }
        public object GetContext(Type type) { for (var e = this; e != null; e = e.Parent) if (e.Context != null && type.IsInstanceOfType(e.Context)) return e.Context; return null; }
        public object GetContext() { return Context; }
        public UIElement GetDescendant(Type type) { foreach (var c in children) { if (type.IsInstanceOfType(c)) return c; var d = c.GetDescendant(type); if (d != null) return d; } return null; }
        public UIElement GetAncestor(Type type) { for (var e = Parent; e != null; e = e.Parent) if (type.IsInstanceOfType(e)) return e; return null; }
        public UIElement ElementFromPoint(Point point)
        {
            for (int i = children.Count - 1; i >= 0; i--) if (children[i].Rect.Contains(point)) return children[i].ElementFromPoint(point);
            return this;
        }
        public void DirtyChildElements() { }
        public virtual void Invalidate() { Control?.Invalidate(Rect); }
    }

    /// <summary>Named appearances that items refer to by key.</summary>
    public partial class AppearancesCollection : IEnumerable<Appearance>
    {
        readonly List<Appearance> list = new List<Appearance>();
        public int Count { get { return list.Count; } }
        public Appearance this[int index] { get { return list[index]; } }
        public Appearance this[string key] { get { return list.FirstOrDefault(a => string.Equals(a.Key, key, StringComparison.OrdinalIgnoreCase)); } }
        public Appearance Add(string key) { var a = new Appearance(key); list.Add(a); return a; }
        public int Add(Appearance a) { list.Add(a); return list.Count - 1; }
        public bool Exists(string key) { return this[key] != null; }
        public void Clear() { list.Clear(); }
        public IEnumerator<Appearance> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class UIElementsCollection : IEnumerable<UIElement>
    {
        readonly List<UIElement> list;
        internal UIElementsCollection(List<UIElement> list) { this.list = list; }
        public int Count { get { return list.Count; } }
        public UIElement this[int index] { get { return list[index]; } }
        public void Add(UIElement e) { list.Add(e); }
        public void Remove(UIElement e) { list.Remove(e); }
        public void Clear() { list.Clear(); }
        public IEnumerator<UIElement> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class UIElementEventArgs : EventArgs
    {
        public UIElementEventArgs(UIElement element) { Element = element; }
        public UIElement Element { get; }
    }

    public partial class UIElementDrawParams
    {
        public Graphics Graphics { get; set; }
        public UIElement Element { get; set; }
        public Appearance AppearanceData { get; set; }
        public Rectangle ElementDrawingRect { get; set; }
    }

    public interface IUIElementDrawFilter
    {
        DrawPhase GetPhasesToFilter(ref UIElementDrawParams drawParams);
        bool DrawElement(DrawPhase drawPhase, ref UIElementDrawParams drawParams);
    }

    public interface IUIElementCreationFilter
    {
        void AfterCreateChildElements(UIElement parent);
        bool BeforeCreateChildElements(UIElement parent);
    }

    /// <summary>Asks a control's draw filter whether to skip the focus rectangle.</summary>
    internal static class DrawFilters
    {
        public static bool SkipsFocus(IUIElementDrawFilter filter, Graphics g)
        {
            if (filter == null) return false;
            var p = new UIElementDrawParams { Graphics = g };
            return (filter.GetPhasesToFilter(ref p) & DrawPhase.BeforeDrawFocus) != 0 && filter.DrawElement(DrawPhase.BeforeDrawFocus, ref p);
        }
        public static void Apply(Control c, Appearance a)
        {
            if (a == null) return;
            if (a.BackColor != Color.Empty) { try { c.BackColor = a.BackColor; } catch (ArgumentException) { } }
            if (a.ForeColor != Color.Empty) c.ForeColor = a.ForeColor;
            if (a.FontData.Bold != DefaultableBoolean.Default || a.FontData.SizeInPoints > 0) c.Font = a.FontData.ToFont(c.Font);
        }
        public static ContentAlignment Align(Appearance a, ContentAlignment fallback)
        {
            if (a == null || (a.TextHAlign == HAlign.Default && a.TextVAlign == VAlign.Default)) return fallback;
            int h = a.TextHAlign == HAlign.Center ? 1 : a.TextHAlign == HAlign.Right ? 2 : 0;
            int v = a.TextVAlign == VAlign.Middle ? 1 : a.TextVAlign == VAlign.Bottom ? 2 : 0;
            return (ContentAlignment)((1 << h) << (4 * v));
        }
    }
}
