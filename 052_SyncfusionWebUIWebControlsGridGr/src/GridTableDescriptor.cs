using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Web.UI;
using Syncfusion.Grouping;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// The grid's schema of a table: its columns (one a field unless set), which are shown and in what order,
    /// the rows a record takes, its summary rows and relations.
    /// </summary>
    public class GridTableDescriptor : TableDescriptor
    {
        private readonly GridEngine engine;
        private readonly GridColumnDescriptorCollection columns;
        private readonly GridVisibleColumnDescriptorCollection visibleColumns = new GridVisibleColumnDescriptorCollection();
        private readonly GridColumnSetDescriptorCollection columnSets = new GridColumnSetDescriptorCollection();
        private readonly List<GridSummaryRowDescriptor> summaryRows = new List<GridSummaryRowDescriptor>();
        private readonly List<GridRelationDescriptor> gridRelations = new List<GridRelationDescriptor>();
        private bool modified;

        public GridTableDescriptor() : this(null) { }

        public GridTableDescriptor(GridEngine engine)
        {
            this.engine = engine;
            columns = new GridColumnDescriptorCollection(this);
            AllowEdit = true;
            AllowRemove = true;
            AllowNew = true;
            AllowFilter = true;
            AllowColumnResize = true;
            EventHandler changed = delegate { modified = true; OnItemPropertiesChanged(); };
            SortedColumns.Changed += changed;
            GroupedColumns.Changed += changed;
            RecordFilters.Changed += changed;
        }

        public event DescriptorPropertyChangedEventHandler PropertyChanged;
        public event EventHandler ItemPropertiesChanged;

        public GridColumnDescriptorCollection Columns { get { return columns; } }
        public GridVisibleColumnDescriptorCollection VisibleColumns { get { return visibleColumns; } }
        public GridColumnSetDescriptorCollection ColumnSets { get { return columnSets; } }
        [System.Xml.Serialization.XmlIgnore]
        public IList SummaryRows { get { return summaryRows; } }
        [System.Xml.Serialization.XmlIgnore]
        public new IList<GridRelationDescriptor> Relations { get { return gridRelations; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridTableOptionsStyleInfo TableOptions { get { return engine.TableOptions; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridGroupOptionsStyleInfo TopLevelGroupOptions { get { return engine.TopLevelGroupOptions; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridTableDescriptor ParentTableDescriptor { get { return this; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridTable ParentTable { get { return engine.Table; } }
        [System.Xml.Serialization.XmlIgnore]
        public Record CurrentRecord { get { return engine.Table.CurrentRecord; } }
        [System.Xml.Serialization.XmlIgnore]
        public Record ParentRecord { get { return null; } }
        [System.Xml.Serialization.XmlIgnore]
        public DisplayElementKind Kind { get { return DisplayElementKind.None; } }

        public bool AllowEdit { get; set; }
        public bool AllowRemove { get; set; }
        public bool AllowNew { get; set; }
        public bool AllowFilter { get; set; }
        public bool AllowColumnResize { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public GridEditFormSettings EditFormSettings { get; } = new GridEditFormSettings();
        public TableEditMode FormEditMode { get; set; }
        public string SortUpImage { get; set; }
        public string SortDownImage { get; set; }
        public string GroupDropAreaCssClass { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridFormEditCell))]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate FormModeTemplate { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridFormEditCell))]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate InlineFormModeTemplate { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate RowBtnTemplate { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate GroupCaptionTemplate { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate ExpandBtnTemplate { get; set; }

        /// <summary>The rows a record takes: the number of rows of its column sets, one without any.</summary>
        [System.Xml.Serialization.XmlIgnore]
        public int RowsPerRecord { get { return Math.Max(1, columnSets.Count); } }

        /// <summary>The number of grid columns: the group indents, the row header and the visible columns.</summary>
        public int GetColCount() { return GroupedColumns.Count + 1 + visibleColumns.Count; }
        /// <summary>The columns before the record's fields: the group indents and the row header.</summary>
        public int GetColumnIndentCount() { return GroupedColumns.Count + 1; }

        /// <summary>The layout of a record's rows: the column in each row and place, the visible columns in one row
        /// when there are no column sets.</summary>
        [System.Xml.Serialization.XmlIgnore]
        public GridColumnDescriptor[,] RecordRowColumns
        {
            get
            {
                GridColumnDescriptor[,] layout = new GridColumnDescriptor[1, visibleColumns.Count];
                for (int i = 0; i < visibleColumns.Count; i++) layout[0, i] = columns[visibleColumns[i].Name];
                return layout;
            }
        }

        /// <summary>Takes the other schema's columns, grouping, sorting and filters.</summary>
        public void InitializeFrom(GridTableDescriptor other)
        {
            if (other == null || other == this) return;
            columns.Clear();
            foreach (GridColumnDescriptor c in other.Columns) columns.AddInternal(c);
            visibleColumns.Clear();
            foreach (GridVisibleColumnDescriptor v in other.VisibleColumns) visibleColumns.Add(v);
            GroupedColumns.InitializeFrom(other.GroupedColumns);
            SortedColumns.InitializeFrom(other.SortedColumns);
            RecordFilters.Clear();
            foreach (RecordFilterDescriptor f in other.RecordFilters) RecordFilters.Add(f);
        }

        public override bool GetModified() { return modified || columns.Modified || base.GetModified(); }

        /// <summary>Makes the columns from the fields now, once, instead of when the table is bound.</summary>
        public void EnableOneTimePopulate()
        {
            if (columns.Count == 0)
                foreach (FieldDescriptor f in Fields) columns.AddInternal(new GridColumnDescriptor(f.Name, f.Name, f.Name));
        }

        public bool AreTemplatesAvailable()
        {
            foreach (GridColumnDescriptor c in columns)
                if (c.ItemTemplate != null || c.EditItemTemplate != null || c.HeaderTemplate != null) return true;
            return false;
        }

        public new void ResetTableDescriptor()
        {
            base.ResetTableDescriptor();
            columns.Clear();
            visibleColumns.Clear();
            modified = false;
        }

        /// <summary>Takes the fields of the list; the columns are the fields unless columns were set.</summary>
        protected override void InitFields(IList list)
        {
            base.InitFields(list);
            if (columns.Count == 0)
            {
                foreach (FieldDescriptor f in Fields) columns.AddInternal(new GridColumnDescriptor(f.Name, f.Name, f.Name));
                columns.Modified = false;
            }
            if (visibleColumns.Count == 0)
                foreach (GridColumnDescriptor c in columns) visibleColumns.Add(new GridVisibleColumnDescriptor(c.Name));
        }

        internal void OnPropertyChanged(string name)
        {
            modified = true;
            if (PropertyChanged != null) PropertyChanged(this, new DescriptorPropertyChangedEventArgs(name));
        }

        internal void OnItemPropertiesChanged()
        {
            if (ItemPropertiesChanged != null) ItemPropertiesChanged(this, EventArgs.Empty);
        }
    }

    /// <summary>A column of the grid: the field it shows, its header, width and templates.</summary>
    public class GridColumnDescriptor
    {
        private string name;

        public GridColumnDescriptor() { AllowSort = true; AllowFilter = true; AllowGroupByColumn = true; }

        /// <summary>The column's place among the table's columns.</summary>
        internal int index { get { return TableDescriptor.Columns.IndexOf(this); } }
        /// <summary>The column of the edit form the field is placed in.</summary>
        public int EditFormColumnIndex { get; set; }
        public GridColumnDescriptor(string name) : this(name, name, name) { }

        public GridColumnDescriptor(string name, string mappingName, string headerText) : this()
        {
            this.name = name;
            MappingName = mappingName;
            HeaderText = headerText;
        }

        [Browsable(false)]
        [System.Xml.Serialization.XmlIgnore]
        public GridTableDescriptor TableDescriptor { get; internal set; }
        public string Name { get { return name; } set { name = value; } }
        public string MappingName { get; set; }
        public string HeaderText { get; set; }
        public int Width { get; set; }
        public bool ReadOnly { get; set; }
        public bool AllowSort { get; set; }
        public bool AllowFilter { get; set; }
        public bool AllowGroupByColumn { get; set; }
        public string Format { get; set; }
        [Browsable(false)]
        [System.Xml.Serialization.XmlIgnore]
        /// <summary>The field the column shows: the table's field of its mapping name.</summary>
        public FieldDescriptor FieldDescriptor { get { return TableDescriptor == null ? null : TableDescriptor.Fields[MappingName]; } }
        [PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridCell))]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate ItemTemplate { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridCell))]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate EditItemTemplate { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridCell))]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate HeaderTemplate { get; set; }

        public string GetName() { return name; }
        public ITemplate GetItemTemplate() { return ItemTemplate; }
        public ITemplate GetEditItemTemplate() { return EditItemTemplate ?? ItemTemplate; }
        public ITemplate GetHeaderTemplate() { return HeaderTemplate; }

        /// <summary>The text of a value in this column's format.</summary>
        public string FormatValue(object value)
        {
            if (value == null || value is DBNull) return "";
            IFormattable f = value as IFormattable;
            return f != null && !string.IsNullOrEmpty(Format) ? f.ToString(Format, null) : Convert.ToString(value);
        }

        public override string ToString() { return name; }
    }

    public class GridColumnDescriptorCollection : CollectionBase
    {
        private readonly GridTableDescriptor owner;

        public GridColumnDescriptorCollection(GridTableDescriptor owner) { this.owner = owner; }

        internal bool Modified { get; set; }
        public GridColumnDescriptor this[int index] { get { return (GridColumnDescriptor)List[index]; } }
        public GridColumnDescriptor this[string name] { get { return GetColumnDescriptor(name); } }

        public int Add(GridColumnDescriptor column) { Modified = true; return AddInternal(column); }
        public int Add(string name) { return Add(new GridColumnDescriptor(name)); }

        internal int AddInternal(GridColumnDescriptor column)
        {
            column.TableDescriptor = owner;
            return List.Add(column);
        }

        public bool Contains(string name) { return Find(name) >= 0; }
        public int IndexOf(GridColumnDescriptor column) { return List.IndexOf(column); }
        public int IndexOf(string name) { return Find(name); }
        public GridColumnDescriptor GetColumnDescriptor(string name) { int i = Find(name); return i < 0 ? null : this[i]; }

        /// <summary>The index of the column of this name, -1 when there is none.</summary>
        public int Find(string name)
        {
            for (int i = 0; i < Count; i++) if (string.Equals(this[i].Name, name, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        public GridColumnDescriptor FindByMappingName(string mappingName)
        {
            foreach (GridColumnDescriptor c in List) if (string.Equals(c.MappingName, mappingName, StringComparison.OrdinalIgnoreCase)) return c;
            return null;
        }

        public void Move(int from, int to)
        {
            object c = List[from];
            List.RemoveAt(from);
            List.Insert(to, c);
            Modified = true;
        }
    }

    /// <summary>A shown column, by name, in the order the grid shows them.</summary>
    public class GridVisibleColumnDescriptor
    {
        public GridVisibleColumnDescriptor() { }
        public GridVisibleColumnDescriptor(string name) { Name = name; }
        public string Name { get; set; }
        public override string ToString() { return Name; }
    }

    public class GridVisibleColumnDescriptorCollection : CollectionBase
    {
        public GridVisibleColumnDescriptor this[int index] { get { return (GridVisibleColumnDescriptor)List[index]; } }
        public GridVisibleColumnDescriptor this[string name] { get { int i = Find(name); return i < 0 ? null : this[i]; } }
        public int Add(GridVisibleColumnDescriptor column) { return List.Add(column); }
        public int Add(string name) { return Add(new GridVisibleColumnDescriptor(name)); }
        public void Insert(int index, GridVisibleColumnDescriptor column) { List.Insert(index, column); }
        public bool Contains(string name) { return Find(name) >= 0; }
        public int IndexOf(string name) { return Find(name); }
        public void Remove(string name) { int i = Find(name); if (i >= 0) List.RemoveAt(i); }

        /// <summary>The index of the column of this name, -1 when there is none.</summary>
        public int Find(string name)
        {
            for (int i = 0; i < Count; i++) if (string.Equals(this[i].Name, name, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        public void Move(int from, int to)
        {
            object c = List[from];
            List.RemoveAt(from);
            List.Insert(to, c);
        }
    }

    /// <summary>A part of a record row that a column spans.</summary>
    public class GridColumnSpanDescriptor
    {
        public GridColumnSpanDescriptor() { }
        public GridColumnSpanDescriptor(string name) { Name = name; }
        public GridColumnSpanDescriptor(string name, Syncfusion.Windows.Forms.Grid.GridRangeInfo range) { Name = name; Range = range; }
        public string Name { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public Syncfusion.Windows.Forms.Grid.GridRangeInfo Range { get; set; }
    }

    /// <summary>A set of columns laid out over several rows of a record.</summary>
    public class GridColumnSetDescriptor
    {
        private readonly List<GridColumnSpanDescriptor> columnSpans = new List<GridColumnSpanDescriptor>();
        public string Name { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public IList<GridColumnSpanDescriptor> ColumnSpans { get { return columnSpans; } }
        public bool ContainsColumn(string name) { return columnSpans.Exists(s => s.Name == name); }
    }

    public class GridColumnSetDescriptorCollection : List<GridColumnSetDescriptor>
    {
        public GridColumnSetDescriptor GetColumnSetDescriptor(string columnName) { return Find(s => s.ContainsColumn(columnName)); }
        public bool ContainsColumn(string columnName) { return GetColumnSetDescriptor(columnName) != null; }
        public bool Contains(string columnName) { return ContainsColumn(columnName); }
    }

    /// <summary>How the edit form lays out its fields: in ColumnNumber columns, under a caption made from a field.</summary>
    public class GridEditFormSettings
    {
        public GridEditFormSettings() { ColumnNumber = 1; CaptionDataField = ""; CaptionFormatString = "{0}"; }
        public int ColumnNumber { get; set; }
        public string CaptionDataField { get; set; }
        public string CaptionFormatString { get; set; }
    }

    /// <summary>A relation of the grid to a nested table.</summary>
    public class GridRelationDescriptor : RelationDescriptor
    {
        [System.Xml.Serialization.XmlIgnore]
        public new GridTableDescriptor ChildTableDescriptor { get { return (GridTableDescriptor)base.ChildTableDescriptor; } }
    }

    /// <summary>A summary row: its title and the summaries of its columns.</summary>
    public class GridSummaryRowDescriptor
    {
        private readonly List<GridSummaryColumnDescriptor> summaryColumns = new List<GridSummaryColumnDescriptor>();
        public GridSummaryRowDescriptor() { }
        public GridSummaryRowDescriptor(string name, string title) { Name = name; Title = title; }
        public string Name { get; set; }
        public string Title { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate TitleTemplate { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public GridTableCellAppearance Appearance { get; } = new GridTableCellAppearance();
        [System.Xml.Serialization.XmlIgnore]
        public IList<GridSummaryColumnDescriptor> SummaryColumns { get { return summaryColumns; } }

        /// <summary>The summary text of a column in a group: the summaries of the column joined.</summary>
        public string GetDisplayText(Group group, GridColumnDescriptor column)
        {
            List<string> texts = new List<string>();
            foreach (GridSummaryColumnDescriptor s in summaryColumns)
                if (column != null && s.DataMember == column.MappingName) texts.Add(s.GetDisplayText(group));
            return string.Join(" ", texts.ToArray());
        }
    }

    public enum SummaryType { Count, Sum, Average, Minimum, Maximum }

    /// <summary>A summary of a column in a group: the count, sum, average, minimum or maximum of its values.</summary>
    public class GridSummaryColumnDescriptor
    {
        public GridSummaryColumnDescriptor() { Format = "{0}"; }
        public GridSummaryColumnDescriptor(string name, SummaryType type, string dataMember, string format) { Name = name; SummaryType = type; DataMember = dataMember; Format = format; }
        public string Name { get; set; }
        public string DataMember { get; set; }
        public SummaryType SummaryType { get; set; }
        public string Format { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        [System.Xml.Serialization.XmlIgnore]
        public ITemplate DisplayTemplate { get; set; }

        public string GetDisplayText(Group group)
        {
            int count = 0;
            double sum = 0, min = double.MaxValue, max = double.MinValue;
            foreach (Record r in group.GetAllRecords())
            {
                object v = r.GetValue(DataMember);
                if (v == null || v is DBNull) continue;
                count++;
                if (SummaryType == SummaryType.Count) continue;
                double d = Convert.ToDouble(v);
                sum += d;
                min = Math.Min(min, d);
                max = Math.Max(max, d);
            }
            object result = SummaryType == SummaryType.Count ? count : SummaryType == SummaryType.Sum ? sum
                : SummaryType == SummaryType.Average ? (count == 0 ? 0 : sum / count) : SummaryType == SummaryType.Minimum ? min : (object)max;
            return string.Format(Format, result);
        }
    }
}
