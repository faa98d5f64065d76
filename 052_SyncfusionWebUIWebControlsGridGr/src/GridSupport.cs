using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Linq;
using System.Xml;
using Syncfusion.Grouping;
using Syncfusion.Styles;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Common;
using Syncfusion.Web.UI.WebControls.Shared;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Windows.Forms.Grid;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>The grid's texts.</summary>
    internal static class SR
    {
        private static readonly Dictionary<string, string> texts = new Dictionary<string, string>
        {
            { "EmptyRecordsText", "No records to display." },
            { "GridControl_OnInit_EnsVwStat_Mode_None", "The grid needs view state or a DataSourceCachingMode other than None to keep its data between requests." },
        };

        public static string GetString(string name)
        {
            string text;
            return texts.TryGetValue(name, out text) ? text : name;
        }
    }

    /// <summary>The grid's messages, as exceptions to throw.</summary>
    internal static class GridGroupingStringResources
    {
        public static Exception GetResourceString(string name) { return new Exception(SR.GetString(name)); }
    }

    /// <summary>Writes a data source as text for view state and reads it back: a DataSet, DataTable or DataView (as
    /// its table) as XML with its schema, anything else as a serialized object.</summary>
    internal static class DataSourceSerializer
    {
        public static string Serialize(object dataSource, out DataSourceType type)
        {
            DataSet ds = dataSource as DataSet;
            DataTable dt = dataSource is DataView ? ((DataView)dataSource).ToTable() : dataSource as DataTable;
            if (ds != null || dt != null)
            {
                type = ds != null ? DataSourceType.DataSet : DataSourceType.DataTable;
                if (ds == null) { ds = new DataSet(); ds.Tables.Add(dt.Copy()); }
                StringWriter sw = new StringWriter();
                ds.WriteXml(sw, XmlWriteMode.WriteSchema);
                return sw.ToString();
            }
            type = DataSourceType.Other;
            using (MemoryStream ms = new MemoryStream())
            {
                new BinaryFormatter().Serialize(ms, dataSource);
                return Convert.ToBase64String(ms.ToArray());
            }
        }

        public static object Deserialize(string text, DataSourceType type)
        {
            if (text == null) return null;
            if (type == DataSourceType.Other)
                using (MemoryStream ms = new MemoryStream(Convert.FromBase64String(text)))
                    return new BinaryFormatter().Deserialize(ms);
            DataSet ds = new DataSet();
            ds.ReadXml(new StringReader(text), XmlReadMode.ReadSchema);
            // The rows read back are the source's rows as they were, not new ones.
            ds.AcceptChanges();
            return type == DataSourceType.DataSet ? (object)ds : ds.Tables[0];
        }
    }

    /// <summary>Builds the plain tables and rows the grid lays its parts out in.</summary>
    internal static class RenderUtils
    {
        public static System.Web.UI.WebControls.Table CreateTable()
        {
            System.Web.UI.WebControls.Table t = new System.Web.UI.WebControls.Table();
            t.CellPadding = 0;
            t.CellSpacing = 0;
            t.BorderWidth = 0;
            t.Width = Unit.Percentage(100);
            return t;
        }

        /// <summary>A table in a cell that spans the row.</summary>
        public static System.Web.UI.WebControls.Table CreateTableInsideRow(TableRow row)
        {
            TableCell cell = new TableCell();
            row.Cells.Add(cell);
            System.Web.UI.WebControls.Table t = CreateTable();
            cell.Controls.Add(t);
            return t;
        }

        /// <summary>An empty row of the given height.</summary>
        public static void CreateIndentBetweenRows(System.Web.UI.WebControls.Table table, Unit height)
        {
            TableRow row = new TableRow();
            row.Height = height;
            row.Cells.Add(new TableCell());
            table.Rows.Add(row);
        }

        public static void AddHiddenElementAttributes(HtmlTextWriter writer) { writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none"); }
        public static void AddHiddenElementAttributes(string id, JScriptSerializer scripter) { scripter.AddStyleAttribute(id, "display", "none"); }
    }

    /// <summary>Gives the web cells and the edit controls of the grid the values and look of their cell styles.</summary>
    internal static class GridRenderUtils
    {
        public static VerticalAlign GetVAFromGVA(GridVerticalAlignment alignment)
        {
            return alignment == GridVerticalAlignment.Top ? VerticalAlign.Top : alignment == GridVerticalAlignment.Bottom ? VerticalAlign.Bottom : VerticalAlign.Middle;
        }

        /// <summary>The cell's text (HTML-encoded), colours, font, alignment and CSS class.</summary>
        public static void InitCellFromStyle(TableCell cell, GridTableCellStyleInfo style, Page page)
        {
            if (cell.Controls.Count == 0 && !string.IsNullOrEmpty(style.Text)) cell.Text = HttpUtility.HtmlEncode(style.Text);
            if (!style.BackColor.IsEmpty) cell.BackColor = style.BackColor;
            if (!style.TextColor.IsEmpty) cell.ForeColor = style.TextColor;
            if (style.Font != null)
            {
                cell.Font.Bold = style.Font.Bold;
                cell.Font.Italic = style.Font.Italic;
                cell.Font.Underline = style.Font.Underline;
                cell.Font.Strikeout = style.Font.Strikeout;
            }
            cell.HorizontalAlign = style.HorizontalAlignment == GridHorizontalAlignment.Center ? HorizontalAlign.Center
                : style.HorizontalAlignment == GridHorizontalAlignment.Right ? HorizontalAlign.Right : HorizontalAlign.NotSet;
            cell.VerticalAlign = GetVAFromGVA(style.VerticalAlignment);
            if (!string.IsNullOrEmpty(style.CssClass)) cell.CssClass = style.CssClass;
        }

        /// <summary>Marks an edit control with the column it edits, so the grid can read it back.</summary>
        public static void InitRecordEditModeControl(WebControl control, GridGroupingControl grid, GridColumnDescriptor column, GridRow row)
        {
            control.Attributes["colname"] = column.MappingName;
            control.Enabled = grid.Enabled && !column.ReadOnly;
        }

        public static void InitCheckBoxFromStyle(CheckBox box, GridTableCellStyleInfo style)
        {
            bool value;
            box.Checked = style.CellValue is bool ? (bool)style.CellValue : bool.TryParse(style.Text, out value) && value;
        }

        public static void InitNumericUpDownFromStyle(NumericTextBox box, GridTableCellStyleInfo style) { box.Text = style.Text; }
        public static void InitCurrencyTextBoxFromStyle(CurrencyTextBox box, GridTableCellStyleInfo style) { box.Text = style.Text; }
        public static void InitMaskEditFromStyle(MaskedEditTextBox box, GridTableCellStyleInfo style) { box.Text = style.Text; box.Mask = style.MaskEdit.Mask; }

        public static void InitDDCalControlFromStyle(DropDownCalendarControl box, GridTableCellStyleInfo style)
        {
            box.SelectedDate = style.CellValue is DateTime ? (DateTime?)style.CellValue : null;
            box.Text = style.Text;
        }

        /// <summary>Fills a list with the style's choices; choicesFromStyle tells whether the style had any.</summary>
        public static void FillWithChoices(ListControl list, GridTableCellStyleInfo style, out bool choicesFromStyle)
        {
            choicesFromStyle = style.ChoiceList != null && style.ChoiceList.Count > 0;
            list.Items.Clear();
            if (choicesFromStyle) foreach (string choice in style.ChoiceList) list.Items.Add(choice);
        }

        public static void FillWithChoices(ListControl list, GridTableCellStyleInfo style)
        {
            bool choicesFromStyle;
            FillWithChoices(list, style, out choicesFromStyle);
        }

        /// <summary>Selects the style's text in the list, adding it when it is not one of the choices.</summary>
        public static void InitDropDownListFromStyle(ListControl list, GridTableCellStyleInfo style, Page page)
        {
            ListItem item = list.Items.FindByText(style.Text ?? "");
            if (item == null && !string.IsNullOrEmpty(style.Text)) list.Items.Add(item = new ListItem(style.Text));
            list.ClearSelection();
            if (item != null) item.Selected = true;
        }

        public static void InitRadioButtonListFromStyle(RadioButtonList list, GridTableCellStyleInfo style, out bool choicesFromStyle)
        {
            FillWithChoices(list, style, out choicesFromStyle);
            InitDropDownListFromStyle(list, style, null);
        }
    }

    /// <summary>The model of a filter bar cell: its choices are the column's distinct values.</summary>
    internal class GridTableFilterBarCellModel
    {
        private readonly GridColumnDescriptor column;

        public GridTableFilterBarCellModel(GridColumnDescriptor column) { this.column = column; }

        public void FillWithChoices(ListControl list, GridTableCellStyleInfo style, bool showEmptyOption, out bool choicesFromStyle)
        {
            choicesFromStyle = false;
            list.Items.Clear();
            list.Items.Add(FilterBoxConstants.All);
            if (showEmptyOption) list.Items.Add(FilterBoxConstants.Empty);
            SortedSet<string> values = new SortedSet<string>();
            foreach (Record r in column.TableDescriptor.ParentTable.Records)
                values.Add(column.FormatValue(r.GetValue(column.MappingName)));
            foreach (string v in values) if (v.Length > 0) list.Items.Add(v);
        }
    }

    internal static class FilterBoxConstants
    {
        public const string All = "(All)";
        public const string Empty = "(Empty)";
        /// <summary>The comparisons a filter can make, named as FilterCompareOperator names them.</summary>
        public static readonly string[] ComparerList = Enum.GetNames(typeof(FilterCompareOperator));
    }

    /// <summary>A column's filter: a list of its values, which the page posts back to filter on.</summary>
    internal class FilterBox : DropDownList
    {
        public FilterBox(GridGroupingControl grid, GridColumnDescriptor column, bool activeFiltering, string clientId)
        {
            bool choicesFromStyle;
            new GridTableFilterBarCellModel(column).FillWithChoices(this, new GridTableCellStyleInfo(), grid.TopLevelGroupOptions.ShowFilterEmptyOption, out choicesFromStyle);
            RecordFilterDescriptor filter = column.TableDescriptor.RecordFilters[column.Name] as RecordFilterDescriptor;
            if (filter != null && filter.Conditions.Count == 1)
            {
                ListItem item = Items.FindByText(filter.Conditions[0].CompareText);
                if (item != null) item.Selected = true;
            }
            Attributes["colname"] = column.Name;
            if (activeFiltering) Attributes["onchange"] = clientId + "_filter(this)";
        }
    }

    /// <summary>The grid's cell types, which the grid's cell factory makes.</summary>
    internal class GridGroupingCellObjectFactory : IGridCellObjectFactory { }

    /// <summary>A collection seen as a read-only list.</summary>
    internal class CollectionWrapper : ArrayList
    {
        public CollectionWrapper(ICollection collection) : base(collection ?? new object[0]) { }
    }

    /// <summary>The grid's look: its auto format and its table and group options, written as XML and read back.</summary>
    public class GridGroupingLookAndFeel
    {
        private readonly Dictionary<string, Dictionary<string, string>> options = new Dictionary<string, Dictionary<string, string>>();

        public string AutoFormat { get; set; }

        public void InitializeFrom(GridGroupingControl grid)
        {
            AutoFormat = grid.AutoFormat;
            options["TableOptions"] = Read(grid.TableOptions);
            options["TopLevelGroupOptions"] = Read(grid.TopLevelGroupOptions);
            options["ChildGroupOptions"] = Read(grid.ChildGroupOptions);
            options["NestedTableGroupOptions"] = Read(grid.NestedTableGroupOptions);
        }

        public void ApplyTo(GridGroupingControl grid)
        {
            if (AutoFormat != null) grid.AutoFormat = AutoFormat;
            Dictionary<string, string> values;
            if (options.TryGetValue("TableOptions", out values)) Write(grid.TableOptions, values);
            if (options.TryGetValue("TopLevelGroupOptions", out values)) Write(grid.TopLevelGroupOptions, values);
            if (options.TryGetValue("ChildGroupOptions", out values)) Write(grid.ChildGroupOptions, values);
            if (options.TryGetValue("NestedTableGroupOptions", out values)) Write(grid.NestedTableGroupOptions, values);
        }

        public void WriteXml(XmlWriter writer)
        {
            writer.WriteStartElement("GridGroupingLookAndFeel");
            if (AutoFormat != null) writer.WriteAttributeString("AutoFormat", AutoFormat);
            foreach (KeyValuePair<string, Dictionary<string, string>> o in options)
            {
                writer.WriteStartElement(o.Key);
                foreach (KeyValuePair<string, string> v in o.Value) writer.WriteElementString(v.Key, v.Value);
                writer.WriteEndElement();
            }
            writer.WriteEndElement();
        }

        public static GridGroupingLookAndFeel CreateFromXml(TextReader reader) { return CreateFromXml(XmlReader.Create(reader)); }

        public static GridGroupingLookAndFeel CreateFromXml(XmlReader reader)
        {
            GridGroupingLookAndFeel look = new GridGroupingLookAndFeel();
            XmlDocument doc = new XmlDocument();
            doc.Load(reader);
            XmlElement root = doc.DocumentElement;
            if (root.HasAttribute("AutoFormat")) look.AutoFormat = root.GetAttribute("AutoFormat");
            foreach (XmlElement o in root.ChildNodes.OfType<XmlElement>())
            {
                Dictionary<string, string> values = new Dictionary<string, string>();
                foreach (XmlElement v in o.ChildNodes.OfType<XmlElement>()) values[v.Name] = v.InnerText;
                look.options[o.Name] = values;
            }
            return look;
        }

        private static Dictionary<string, string> Read(StyleInfoBase style)
        {
            Dictionary<string, string> values = new Dictionary<string, string>();
            foreach (StyleInfoProperty sip in style.Store.Properties)
                if (style.HasValue(sip))
                    values[sip.PropertyName] = TypeDescriptor.GetConverter(sip.PropertyType).ConvertToInvariantString(style.GetValue(sip));
            return values;
        }

        private static void Write(StyleInfoBase style, Dictionary<string, string> values)
        {
            foreach (StyleInfoProperty sip in style.Store.Properties)
            {
                string text;
                if (values.TryGetValue(sip.PropertyName, out text))
                    style.SetValue(sip, TypeDescriptor.GetConverter(sip.PropertyType).ConvertFromInvariantString(text));
            }
        }
    }

    /// <summary>A bar's button style.</summary>
    public partial class Bar
    {
        private TableItemStyle style;

        internal TableItemStyle StyleInternal
        {
            get
            {
                if (style == null) style = new TableItemStyle();
                return style;
            }
        }
    }
}

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Designers
{
    /// <summary>The designer's task list of the grid.</summary>
    public class GridActionList : System.ComponentModel.Design.DesignerActionList
    {
        public GridActionList(IComponent component) : base(component) { }
    }
}
