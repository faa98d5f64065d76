// Stand-in for the grouping engine (Syncfusion.Grouping) that the grid web control (052) rests on: an engine
// bound to a list (a DataTable, DataView or IList) whose table filters, sorts and groups its records into a tree of
// groups, and lists the elements a grid shows (group captions, records), with the table events it raises.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;

namespace Syncfusion.Grouping
{
    public enum DisplayElementKind { None, Caption, CaptionRow, Record, AddNewRecord, RecordPreview, CurrentCell, Summary, ColumnHeader, Header, FilterBar, NestedTable, GroupHeader, GroupFooter, GroupPreview, Empty }

    public enum CurrentRecordAction { NavigateCalled, NavigateComplete, RequestPageMove, PageMoved, EditCalled, EndEditCalled, DeleteCalled, ValuePushed }

    public enum RelationKind { RelatedMasterDetails, UniformChildList, ForeignKeyKeyWords, ForeignKeyReference, ListItemReference, Child, Corresponding }

    public enum FilterCompareOperator { Equals, NotEquals, GreaterThan, GreaterThanOrEqualTo, LessThan, LessThanOrEqualTo, Like, Match }

    public enum FilterLogicalOperator { And, Or }

    /// <summary>A node of a table's tree (a group, a record, a section, a row); the rows are what a grid shows.</summary>
    public abstract class Element
    {
        internal Table table;
        internal Group parentGroup;
        internal Element parentElement;

        public Table ParentTable { get { return table; } }
        public Group ParentGroup { get { return parentGroup; } }
        public Element ParentElement { get { return parentElement; } }
        public Section ParentSection { get { return parentElement as Section; } }
        public TableDescriptor ParentTableDescriptor { get { return table.TableDescriptor; } }
        public abstract DisplayElementKind Kind { get; }
        public virtual string Info { get { return GetType().Name + " " + Kind; } }

        /// <summary>The record this element belongs to, if any.</summary>
        public virtual Record ParentRecord { get { return parentElement == null ? null : parentElement.ParentRecord; } }

        public ChildTable ParentChildTable
        {
            get { for (Group g = parentGroup; g != null; g = g.ParentGroup) if (g is ChildTable) return (ChildTable)g; return this as ChildTable; }
        }

        /// <summary>The number of groups above this element, the table's own group not counted.</summary>
        public int GroupLevel
        {
            get { int n = 0; for (Group g = parentGroup; g != null && g.ParentGroup != null; g = g.ParentGroup) n++; return n; }
        }

        public virtual Record GetRecord() { return ParentRecord; }
        public static Record GetRecord(Element element) { return element == null ? null : element.GetRecord(); }
        public bool IsRecord() { return this is Record || this is RecordRow; }
        public bool IsCaption() { return this is CaptionRow; }
    }

    /// <summary>A part of a group: its caption, column headers, records, subgroups or summaries.</summary>
    public class Section : Element
    {
        public Section(Group parent) { table = parent.table; parentGroup = parent; parentElement = parent; }
        public override DisplayElementKind Kind { get { return DisplayElementKind.None; } }
    }

    public class CaptionSection : Section
    {
        public CaptionSection(Group parent) : base(parent) { }
        /// <summary>The rows of the caption: the group's one caption row.</summary>
        public IList<CaptionRow> CaptionRows { get; } = new List<CaptionRow>();
    }
    public class ColumnHeaderSection : Section { public ColumnHeaderSection(Group parent) : base(parent) { } }
    public class FilterBarSection : Section { public FilterBarSection(Group parent) : base(parent) { } }
    public class DetailsSection : Section { public DetailsSection(Group parent) : base(parent) { } }
    public class SummarySection : Section { public SummarySection(Group parent) : base(parent) { } }

    /// <summary>A row a grid shows for a group or a record.</summary>
    public abstract class Row : Element
    {
        protected Row(Element parent) { table = parent.table; parentGroup = parent as Group ?? parent.ParentGroup; parentElement = parent; }
    }

    public class CaptionRow : Row
    {
        public CaptionRow(CaptionSection parent) : base(parent) { }
        public override DisplayElementKind Kind { get { return DisplayElementKind.Caption; } }
        public CaptionSection GetCaptionSection() { return (CaptionSection)parentElement; }
    }

    public class ColumnHeaderRow : Row
    {
        public ColumnHeaderRow(ColumnHeaderSection parent) : base(parent) { }
        public override DisplayElementKind Kind { get { return DisplayElementKind.ColumnHeader; } }
    }

    public class SummaryRow : Row
    {
        public SummaryRow(SummarySection parent, object summaryRowDescriptor) : base(parent) { SummaryRowDescriptorObject = summaryRowDescriptor; }
        public override DisplayElementKind Kind { get { return DisplayElementKind.Summary; } }
        protected object SummaryRowDescriptorObject { get; private set; }
    }

    /// <summary>One of the rows a record is shown in (a record may take several).</summary>
    public class RecordRow : Row
    {
        public RecordRow(Record parent) : base(parent) { }
        public override DisplayElementKind Kind { get { return DisplayElementKind.Record; } }
        public new Record ParentElement { get { return (Record)parentElement; } }
    }

    /// <summary>A record's list of a related table, shown below the record.</summary>
    public class NestedTable : Element
    {
        public NestedTable(Record parent) { table = parent.table; parentGroup = parent.ParentGroup; parentElement = parent; }
        public override DisplayElementKind Kind { get { return DisplayElementKind.NestedTable; } }
        public ChildTable ChildTable { get; set; }
        public IList<Record> Records { get { return ChildTable.Records; } }
        public bool IsExpanded { get { return ParentRecord.IsExpanded; } set { ParentRecord.IsExpanded = value; } }
    }

    /// <summary>The elements a grid shows, in order. A record stands for its first row.</summary>
    public class RuntimeElementsInTableCollection : List<Element>
    {
        public new int IndexOf(Element element)
        {
            Record r = element as Record;
            if (r != null && r.RecordRows.Count > 0) element = r.RecordRows[0];
            return base.IndexOf(element);
        }
    }

    /// <summary>The records of a table, in source order.</summary>
    public class RecordsInTableCollectionBase : List<Record> { }

    /// <summary>A selected record.</summary>
    public class SelectedRecord
    {
        public SelectedRecord(Record record) { Record = record; }
        public Record Record { get; private set; }
    }

    public class SelectedRecordsCollection : List<SelectedRecord>
    {
        public bool Contains(Record record) { return Exists(s => s.Record == record); }
        public void Remove(Record record) { RemoveAll(s => s.Record == record); }
    }

    /// <summary>One item of the source list.</summary>
    public class Record : Element
    {
        private readonly object data;
        private readonly int sourceIndex;
        private readonly List<RecordRow> recordRows = new List<RecordRow>();
        private readonly List<NestedTable> nestedTables = new List<NestedTable>();

        public Record(Table table, object data, int sourceIndex)
        {
            this.table = table;
            this.data = data;
            this.sourceIndex = sourceIndex;
        }

        public override DisplayElementKind Kind { get { return DisplayElementKind.Record; } }
        public override Record ParentRecord { get { return this; } }
        public override Record GetRecord() { return this; }
        public IList<RecordRow> RecordRows { get { return recordRows; } }
        public IList<NestedTable> NestedTables { get { return nestedTables; } }
        public bool HasNestedTables { get { return nestedTables.Count > 0; } }
        public bool IsExpanded { get; set; }
        public object GetData() { return data; }
        public int GetSourceIndex() { return sourceIndex; }
        public bool IsSelected() { return table.SelectedRecords.Contains(this); }

        public void SetSelected(bool selected)
        {
            if (selected && !table.SelectedRecords.Contains(this)) table.SelectedRecords.Add(new SelectedRecord(this));
            else if (!selected) table.SelectedRecords.Remove(this);
        }

        public object GetValue(string fieldName)
        {
            PropertyDescriptor pd = table.TableDescriptor.Fields.GetProperty(fieldName);
            return pd == null ? null : pd.GetValue(data);
        }

        public object GetValue(FieldDescriptor field) { return GetValue(field.Name); }

        /// <summary>Makes this record the table's current record.</summary>
        public bool SetCurrent() { return table.CurrentRecordManager.Navigate(this); }

        /// <summary>Deletes this record from the source list.</summary>
        public void Delete()
        {
            table.CurrentRecordManager.Navigate(this);
            table.CurrentRecordManager.DeleteCurrentRecord();
        }

        public void SetValue(string fieldName, object value)
        {
            PropertyDescriptor pd = table.TableDescriptor.Fields.GetProperty(fieldName);
            object old = pd.GetValue(data);
            RecordValueChangingEventArgs e = new RecordValueChangingEventArgs(this, fieldName, value);
            table.RaiseEvent(t => t.OnRecordValueChanging(e));
            if (e.Cancel) return;
            pd.SetValue(data, value == null ? DBNull.Value : value);
            table.RaiseEvent(t => t.OnRecordValueChanged(new RecordValueChangedEventArgs(this, fieldName, old)));
        }

        internal void Place(Group parent, DetailsSection section)
        {
            parentGroup = parent;
            parentElement = section;
            recordRows.Clear();
            for (int i = 0; i < Math.Max(1, table.RowsPerRecord); i++) recordRows.Add(table.CreateRecordRow(this));
        }
    }

    /// <summary>The records that share the values of the grouped columns down to this level.</summary>
    public class Group : Element
    {
        private readonly List<Group> groups = new List<Group>();
        private readonly List<Record> records = new List<Record>();
        private readonly List<Section> sections = new List<Section>();
        private bool isExpanded;

        public Group(Table table, Group parent, object category)
        {
            this.table = table;
            this.parentGroup = parent;
            this.parentElement = parent;
            Category = category;
            IsCollapsible = parent != null;
        }

        public object Category { get; private set; }
        public string Name { get { return Category == null ? "" : Convert.ToString(Category); } }
        public override DisplayElementKind Kind { get { return DisplayElementKind.None; } }
        public IList<Group> Groups { get { return groups; } }
        public IList<Record> Records { get { return records; } }
        public IList<Record> FilteredRecords { get { return records; } }
        public IList<Section> Sections { get { return sections; } }
        public bool IsCollapsible { get; private set; }

        public bool IsExpanded
        {
            get { return isExpanded || !IsCollapsible; }
            set
            {
                if (IsExpanded == value || !IsCollapsible) return;
                GroupEventArgs e = new GroupEventArgs(this);
                table.RaiseEvent(t => { if (value) t.OnGroupExpanding(e); else t.OnGroupCollapsing(e); });
                isExpanded = value;
                table.InvalidateDisplay();
                table.RaiseEvent(t => { if (value) t.OnGroupExpanded(e); else t.OnGroupCollapsed(e); });
            }
        }

        /// <summary>All records below this group, in display order.</summary>
        public IEnumerable<Record> GetAllRecords()
        {
            if (groups.Count == 0) return records;
            List<Record> all = new List<Record>();
            foreach (Group g in groups) all.AddRange(g.GetAllRecords());
            return all;
        }

        public int GetFilteredRecordCount()
        {
            int n = 0;
            foreach (Record r in GetAllRecords()) n++;
            return n;
        }

        /// <summary>The number of subgroups, or of records when there are none.</summary>
        public int GetChildCount() { return groups.Count > 0 ? groups.Count : records.Count; }

        public Record GetFirstRecord()
        {
            foreach (Record r in GetAllRecords()) return r;
            return null;
        }

        /// <summary>The record being added in this group; none is added in place.</summary>
        public Record FindAddNewRecord() { return null; }

        /// <summary>Whether a section of this group is shown.</summary>
        public bool IsChildVisible(Element child)
        {
            if (!(child is Section) || !sections.Contains((Section)child)) return false;
            if (child is CaptionSection) return table.ShowCaption(this);
            if (child is ColumnHeaderSection) return IsExpanded && table.ShowColumnHeaders(this);
            if (child is SummarySection) return IsExpanded && table.GetSummaryDescriptors().Count > 0 && table.ShowSummaries(this);
            if (child is FilterBarSection) return false;
            return IsExpanded;
        }

        public void ExpandAllGroups(bool includeNestedTables) { ExpandAllGroups(); }
        public void CollapseAllGroups(bool includeNestedTables) { CollapseAllGroups(); }
        public void ExpandAllRecords(bool includeNestedTables) { ExpandAllRecords(); }
        public void CollapseAllRecords(bool includeNestedTables) { CollapseAllRecords(); }
        public void ExpandAllGroups() { SetAllGroups(true); }
        public void CollapseAllGroups() { SetAllGroups(false); }
        public void ExpandAllRecords() { foreach (Record r in GetAllRecords()) r.IsExpanded = true; table.InvalidateDisplay(); }
        public void CollapseAllRecords() { foreach (Record r in GetAllRecords()) r.IsExpanded = false; table.InvalidateDisplay(); }

        private void SetAllGroups(bool expanded)
        {
            foreach (Group g in groups) { g.IsExpanded = expanded; g.SetAllGroups(expanded); }
            table.InvalidateDisplay();
        }

        /// <summary>Builds the sections of this group once its records or subgroups are in place.</summary>
        internal void BuildSections()
        {
            sections.Clear();
            CaptionSection caption = new CaptionSection(this);
            ColumnHeaderSection headers = new ColumnHeaderSection(this);
            DetailsSection details = new DetailsSection(this);
            SummarySection summaries = new SummarySection(this);
            sections.Add(caption);
            sections.Add(headers);
            sections.Add(new FilterBarSection(this));
            sections.Add(details);
            sections.Add(summaries);
            Caption = table.CreateCaptionRow(caption);
            caption.CaptionRows.Add(Caption);
            ColumnHeader = table.CreateColumnHeaderRow(headers);
            foreach (Record r in records) r.Place(this, details);
            summaryRows.Clear();
            foreach (object d in table.GetSummaryDescriptors()) summaryRows.Add(table.CreateSummaryRow(summaries, d));
        }

        private readonly List<SummaryRow> summaryRows = new List<SummaryRow>();
        public CaptionRow Caption { get; private set; }
        public ColumnHeaderRow ColumnHeader { get; private set; }
        public IList<SummaryRow> SummaryRows { get { return summaryRows; } }

        /// <summary>The rows a grid shows for this group: its caption, then, when expanded, its column headers, its
        /// subgroups or records, and its summaries.</summary>
        internal void AddDisplayElements(List<Element> list)
        {
            if (sections.Count == 0) return;
            if (IsChildVisible(sections[0])) list.Add(Caption);
            if (!IsExpanded) return;
            if (IsChildVisible(sections[1])) list.Add(ColumnHeader);
            if (groups.Count == 0)
                foreach (Record r in records)
                {
                    list.AddRange(r.RecordRows);
                    if (r.IsExpanded) list.AddRange(r.NestedTables);
                }
            foreach (Group g in groups) g.AddDisplayElements(list);
            if (IsChildVisible(sections[4])) list.AddRange(summaryRows);
        }
    }

    /// <summary>The table's own top group, which holds all its records.</summary>
    public class ChildTable : Group
    {
        public ChildTable(Table table) : base(table, null, null) { }

        /// <summary>The rows a grid shows, in order.</summary>
        public RuntimeElementsInTableCollection DisplayElements { get { return table.DisplayElements; } }
        /// <summary>All rows, collapsed groups opened.</summary>
        public IList<Element> Elements { get { return table.GetAllElements(); } }
        public NestedTable ParentNestedTable { get; internal set; }
        public TableDescriptor TableDescriptor { get { return table.TableDescriptor; } }
    }

    /// <summary>A column to sort or group by.</summary>
    public class SortColumnDescriptor
    {
        public SortColumnDescriptor() { }
        public SortColumnDescriptor(string name) : this(name, ListSortDirection.Ascending) { }
        public SortColumnDescriptor(string name, ListSortDirection direction) { Name = name; SortDirection = direction; }
        public string Name { get; set; }
        public ListSortDirection SortDirection { get; set; }
    }

    public class SortColumnDescriptorCollection : CollectionBase
    {
        public event EventHandler Changed;

        public SortColumnDescriptor this[int index] { get { return (SortColumnDescriptor)List[index]; } }
        public SortColumnDescriptor this[string name] { get { int i = IndexOf(name); return i < 0 ? null : this[i]; } }

        public int Add(SortColumnDescriptor column) { return List.Add(column); }
        public int Add(string name) { return Add(new SortColumnDescriptor(name)); }
        public int Add(string name, ListSortDirection direction) { return Add(new SortColumnDescriptor(name, direction)); }
        public void Insert(int index, SortColumnDescriptor column) { List.Insert(index, column); }
        public void Remove(string name) { int i = IndexOf(name); if (i >= 0) RemoveAt(i); }
        public void Remove(SortColumnDescriptor column) { List.Remove(column); }
        public bool Contains(string name) { return IndexOf(name) >= 0; }
        public bool Contains(SortColumnDescriptor column) { return List.Contains(column); }
        public int IndexOf(SortColumnDescriptor column) { return List.IndexOf(column); }

        public int IndexOf(string name)
        {
            for (int i = 0; i < Count; i++)
                if (string.Equals(this[i].Name, name, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        public SortColumnDescriptorCollection Clone()
        {
            SortColumnDescriptorCollection c = new SortColumnDescriptorCollection();
            c.InitializeFrom(this);
            return c;
        }

        public static SortColumnDescriptorCollection Empty { get { return new SortColumnDescriptorCollection(); } }

        public void InitializeFrom(SortColumnDescriptorCollection other, bool raiseChanged) { InitializeFrom(other); }

        public void InitializeFrom(SortColumnDescriptorCollection other)
        {
            Clear();
            foreach (SortColumnDescriptor s in other) Add(new SortColumnDescriptor(s.Name, s.SortDirection));
        }

        protected override void OnClearComplete() { OnChanged(); }
        protected override void OnInsertComplete(int index, object value) { OnChanged(); }
        protected override void OnRemoveComplete(int index, object value) { OnChanged(); }
        private void OnChanged() { if (Changed != null) Changed(this, EventArgs.Empty); }
    }

    /// <summary>One test of a filter: the field's value compared with a value.</summary>
    public class FilterCondition
    {
        public FilterCondition() { }
        public FilterCondition(FilterCompareOperator compareOperator, object compareValue)
        {
            CompareOperator = compareOperator;
            CompareValue = compareValue;
        }
        public FilterCompareOperator CompareOperator { get; set; }
        public object CompareValue { get; set; }
        public string CompareText { get { return Convert.ToString(CompareValue); } }

        public bool Matches(object value)
        {
            if (CompareOperator == FilterCompareOperator.Like || CompareOperator == FilterCompareOperator.Match)
            {
                string pattern = "^" + System.Text.RegularExpressions.Regex.Escape(CompareText).Replace("\\*", ".*").Replace("\\?", ".") + "$";
                if (CompareOperator == FilterCompareOperator.Match) pattern = CompareText;
                return System.Text.RegularExpressions.Regex.IsMatch(Convert.ToString(value), pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            }
            int c = Compare(value, CompareValue);
            switch (CompareOperator)
            {
                case FilterCompareOperator.Equals: return c == 0;
                case FilterCompareOperator.NotEquals: return c != 0;
                case FilterCompareOperator.GreaterThan: return c > 0;
                case FilterCompareOperator.GreaterThanOrEqualTo: return c >= 0;
                case FilterCompareOperator.LessThan: return c < 0;
                default: return c <= 0;
            }
        }

        /// <summary>Compares a field value with a value that may be its text: the text is read as the field's type.</summary>
        internal static int Compare(object a, object b)
        {
            bool an = a == null || a is DBNull, bn = b == null || b is DBNull;
            if (an || bn) return an == bn ? 0 : (an ? -1 : 1);
            if (a.GetType() != b.GetType() && b is string)
            {
                try { b = Convert.ChangeType(b, a.GetType(), System.Globalization.CultureInfo.CurrentCulture); }
                catch (Exception) { return string.Compare(Convert.ToString(a), (string)b, StringComparison.CurrentCultureIgnoreCase); }
            }
            if (a is string) return string.Compare((string)a, Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase);
            IComparable ca = a as IComparable;
            return ca != null ? ca.CompareTo(b) : string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture);
        }
    }

    public class FilterConditionCollection : List<FilterCondition>
    {
        public void Add(FilterCompareOperator compareOperator, object compareValue) { Add(new FilterCondition(compareOperator, compareValue)); }
    }

    /// <summary>A filter on one field: its conditions joined by And or Or.</summary>
    public class RecordFilter
    {
        private readonly FilterConditionCollection conditions = new FilterConditionCollection();
        private DataView expressionView;

        public string Name { get; set; }
        /// <summary>A filter in the DataColumn expression language, such as "[Name] LIKE 'A*'"; it applies to
        /// records of a DataView.</summary>
        public string Expression { get; set; }
        public FilterLogicalOperator LogicalOperator { get; set; }
        public FilterConditionCollection Conditions { get { return conditions; } }

        public bool CompareRecord(Record record)
        {
            DataRowView row = record.GetData() as DataRowView;
            if (!string.IsNullOrEmpty(Expression) && row != null)
            {
                if (expressionView == null || expressionView.Table != row.Row.Table || expressionView.RowFilter != Expression)
                    expressionView = new DataView(row.Row.Table, Expression, null, DataViewRowState.CurrentRows);
                foreach (DataRowView r in expressionView) if (r.Row == row.Row) return true;
                return false;
            }
            if (conditions.Count == 0) return true;
            object value = record.GetValue(Name);
            foreach (FilterCondition c in conditions)
            {
                bool m = c.Matches(value);
                if (LogicalOperator == FilterLogicalOperator.Or && m) return true;
                if (LogicalOperator == FilterLogicalOperator.And && !m) return false;
            }
            return LogicalOperator == FilterLogicalOperator.And;
        }
    }

    /// <summary>A filter of a table's records on one field.</summary>
    public class RecordFilterDescriptor : RecordFilter
    {
        public RecordFilterDescriptor() { }
        public RecordFilterDescriptor(string name) { Name = name; }
        public RecordFilterDescriptor(string name, FilterCondition condition) : this(name) { Conditions.Add(condition); }
        public RecordFilterDescriptor(string name, FilterLogicalOperator logicalOperator, FilterCondition[] conditions) : this(name)
        {
            LogicalOperator = logicalOperator;
            Conditions.AddRange(conditions);
        }

        public void InitializeFrom(RecordFilterDescriptor other)
        {
            Name = other.Name;
            LogicalOperator = other.LogicalOperator;
            Conditions.Clear();
            Conditions.AddRange(other.Conditions);
        }
    }

    public class RecordFilterDescriptorCollection : CollectionBase
    {
        public event EventHandler Changed;

        public RecordFilterDescriptor this[int index] { get { return (RecordFilterDescriptor)List[index]; } }
        public RecordFilterDescriptor this[string name] { get { int i = IndexOf(name); return i < 0 ? null : this[i]; } }

        public int Add(RecordFilterDescriptor filter) { return List.Add(filter); }
        public void Remove(RecordFilterDescriptor filter) { List.Remove(filter); }
        public void Remove(string name) { int i = IndexOf(name); if (i >= 0) RemoveAt(i); }
        public bool Contains(RecordFilterDescriptor filter) { return List.Contains(filter); }
        public bool Contains(string name) { return IndexOf(name) >= 0; }

        public int IndexOf(string name)
        {
            for (int i = 0; i < Count; i++)
                if (string.Equals(this[i].Name, name, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        protected override void OnClearComplete() { OnChanged(); }
        protected override void OnInsertComplete(int index, object value) { OnChanged(); }
        protected override void OnRemoveComplete(int index, object value) { OnChanged(); }
        private void OnChanged() { if (Changed != null) Changed(this, EventArgs.Empty); }
    }

    /// <summary>A field of the source list's items.</summary>
    public class FieldDescriptor
    {
        public FieldDescriptor() { }
        public FieldDescriptor(string name, PropertyDescriptor property) { Name = name; MappingName = name; PropertyDescriptor = property; }
        public string Name { get; set; }
        public string MappingName { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public PropertyDescriptor PropertyDescriptor { get; set; }
        public Type FieldPropertyType { get { return PropertyDescriptor == null ? typeof(object) : PropertyDescriptor.PropertyType; } }
    }

    public class FieldDescriptorCollection : List<FieldDescriptor>
    {
        public FieldDescriptor this[string name] { get { return Find(f => string.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase)); } }
        public bool Contains(string name) { return this[name] != null; }
        public int IndexOf(string name) { return FindIndex(f => string.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase)); }

        internal PropertyDescriptor GetProperty(string name)
        {
            FieldDescriptor f = this[name];
            return f == null ? null : f.PropertyDescriptor;
        }
    }

    /// <summary>A relation from the table's records to a nested list.</summary>
    public class RelationDescriptor
    {
        public RelationKind RelationKind { get; set; }
        public string Name { get; set; }
        public string MappingName { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public TableDescriptor ChildTableDescriptor { get; set; }
    }

    public class RelationDescriptorCollection : List<RelationDescriptor>
    {
        public RelationDescriptor this[string name] { get { return Find(r => r.Name == name); } }
    }

    /// <summary>The schema of a table: its fields, and how its records are filtered, sorted and grouped.</summary>
    public class TableDescriptor
    {
        private readonly FieldDescriptorCollection fields = new FieldDescriptorCollection();
        private readonly SortColumnDescriptorCollection sortedColumns = new SortColumnDescriptorCollection();
        private readonly SortColumnDescriptorCollection groupedColumns = new SortColumnDescriptorCollection();
        private readonly RecordFilterDescriptorCollection recordFilters = new RecordFilterDescriptorCollection();
        private readonly RelationDescriptorCollection relations = new RelationDescriptorCollection();
        private readonly SortColumnDescriptorCollection primaryKeyColumns = new SortColumnDescriptorCollection();

        public TableDescriptor()
        {
            EventHandler changed = delegate { if (Engine != null && Engine.table != null) Engine.table.Reinit(); };
            sortedColumns.Changed += changed;
            groupedColumns.Changed += changed;
            recordFilters.Changed += changed;
        }

        [System.Xml.Serialization.XmlIgnore]
        public Engine Engine { get; internal set; }
        public string Name { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public FieldDescriptorCollection Fields { get { return fields; } }
        public SortColumnDescriptorCollection SortedColumns { get { return sortedColumns; } }
        public SortColumnDescriptorCollection GroupedColumns { get { return groupedColumns; } }
        public RecordFilterDescriptorCollection RecordFilters { get { return recordFilters; } }
        [System.Xml.Serialization.XmlIgnore]
        public RelationDescriptorCollection Relations { get { return relations; } }
        [System.Xml.Serialization.XmlIgnore]
        public SortColumnDescriptorCollection PrimaryKeyColumns { get { return primaryKeyColumns; } }
        public virtual bool GetModified() { return sortedColumns.Count > 0 || groupedColumns.Count > 0 || recordFilters.Count > 0; }

        /// <summary>Reads the fields of the list's items (the columns of a DataView, the properties of an
        /// object list).</summary>
        protected internal virtual void InitFields(IList list)
        {
            fields.Clear();
            primaryKeyColumns.Clear();
            PropertyDescriptorCollection props = null;
            ITypedList typed = list as ITypedList;
            if (typed != null) props = typed.GetItemProperties(null);
            else if (list != null && list.Count > 0 && list[0] != null) props = TypeDescriptor.GetProperties(list[0]);
            if (props != null)
                foreach (PropertyDescriptor pd in props)
                    if (!typeof(IList).IsAssignableFrom(pd.PropertyType) || pd.PropertyType == typeof(string))
                        fields.Add(new FieldDescriptor(pd.Name, pd));
            DataView view = list as DataView;
            if (view != null)
            {
                if (string.IsNullOrEmpty(Name)) Name = view.Table.TableName;
                foreach (DataColumn c in view.Table.PrimaryKey) primaryKeyColumns.Add(new SortColumnDescriptor(c.ColumnName));
            }
        }

        public void ResetTableDescriptor()
        {
            sortedColumns.Clear();
            groupedColumns.Clear();
            recordFilters.Clear();
            relations.Clear();
        }
    }

    /// <summary>Gives the table a control shows.</summary>
    public interface ITableProvider
    {
        Table GetTable();
    }

    /// <summary>Writes a record that the user edited, added or deleted back to its data source.</summary>
    public interface IRecordUpdateHelper
    {
        bool CanSaveRecord(object item);
        void SaveRecord(object item, Table table);
        void AddRecord(object item, Table table);
        bool DeleteRecord(object item, Table table);
    }

    /// <summary>Keeps the table's current record and runs the edits on it.</summary>
    public class CurrentRecordManager
    {
        private readonly Table table;

        public CurrentRecordManager(Table table) { this.table = table; }

        public IRecordUpdateHelper UpdateHelper { get; set; }
        public Record CurrentRecord { get; internal set; }
        public bool IsEditing { get; private set; }

        public bool Navigate(Record record)
        {
            table.RaiseEvent(t => t.OnCurrentRecordContextChange(new CurrentRecordContextChangeEventArgs(CurrentRecordAction.NavigateCalled, table, record, false)));
            CurrentRecord = record;
            table.currentElement = record;
            table.RaiseEvent(t => t.OnCurrentRecordContextChange(new CurrentRecordContextChangeEventArgs(CurrentRecordAction.NavigateComplete, table, record, false)));
            return true;
        }

        /// <summary>Moves the current record by an offset among the filtered records.</summary>
        public bool Navigate(int offset)
        {
            int i = CurrentRecord == null ? -1 : table.FilteredRecords.IndexOf(CurrentRecord);
            int j = Math.Max(0, Math.Min(table.FilteredRecords.Count - 1, i + offset));
            return j >= 0 && j < table.FilteredRecords.Count && Navigate(table.FilteredRecords[j]);
        }

        public void BeginEdit() { IsEditing = CurrentRecord != null; }

        public void EndEdit()
        {
            if (IsEditing && UpdateHelper != null && UpdateHelper.CanSaveRecord(CurrentRecord.GetData()))
                UpdateHelper.SaveRecord(CurrentRecord.GetData(), table);
            IsEditing = false;
        }

        public void CancelEdit() { IsEditing = false; }

        /// <summary>Deletes the current record from its data source (through the update helper when it can save the
        /// record) and from the source list.</summary>
        public void DeleteCurrentRecord()
        {
            Record r = CurrentRecord;
            if (r == null) return;
            RecordEventArgs e = new RecordEventArgs(r);
            table.RaiseEvent(t => t.OnRecordDeleting(e));
            if (e.Cancel) return;
            object item = r.GetData();
            // The update helper deletes the item from its data source first; false means the delete did not end there.
            if (UpdateHelper != null && UpdateHelper.CanSaveRecord(item) && !UpdateHelper.DeleteRecord(item, table)) return;
            if (item is DataRowView) ((DataRowView)item).Delete();
            else if (table.SourceList != null && !table.SourceList.IsReadOnly) table.SourceList.Remove(item);
            CurrentRecord = null;
            table.Reinit();
            table.RaiseEvent(t => t.OnRecordDeleted(e));
        }

        public void Reset()
        {
            CurrentRecord = null;
            IsEditing = false;
            table.RaiseEvent(t => t.OnCurrentRecordManagerReset(new TableEventArgs(table)));
        }
    }

    /// <summary>The records of a source list, filtered, sorted and grouped as its descriptor says.</summary>
    public class Table
    {
        private readonly RecordsInTableCollectionBase records = new RecordsInTableCollectionBase();
        private readonly List<Record> filteredRecords = new List<Record>();
        private readonly SelectedRecordsCollection selectedRecords = new SelectedRecordsCollection();
        private readonly RuntimeElementsInTableCollection displayElements = new RuntimeElementsInTableCollection();
        private readonly RelatedTablesCollection relatedTables = new RelatedTablesCollection();
        private ChildTable topLevelGroup;
        private bool displayValid;
        internal Element currentElement;

        public Table(Engine engine, TableDescriptor tableDescriptor)
        {
            Engine = engine;
            TableDescriptor = tableDescriptor;
            CurrentRecordManager = new CurrentRecordManager(this);
            topLevelGroup = CreateChildTable();
        }

        public Engine Engine { get; private set; }
        public TableDescriptor TableDescriptor { get; private set; }
        public CurrentRecordManager CurrentRecordManager { get; private set; }
        public ITableEventsTarget EventsTarget { get; set; }
        public IList SourceList { get; private set; }
        public RecordsInTableCollectionBase Records { get { return records; } }
        public IList<Record> FilteredRecords { get { return filteredRecords; } }
        public SelectedRecordsCollection SelectedRecords { get { return selectedRecords; } }
        public RelatedTablesCollection RelatedTables { get { return relatedTables; } }
        public ChildTable TopLevelGroup { get { return topLevelGroup; } }
        /// <summary>The element the user is on; its record is the current record.</summary>
        public Element CurrentElement
        {
            get { return currentElement; }
            set { currentElement = value; CurrentRecordManager.CurrentRecord = value == null ? null : value.GetRecord(); }
        }
        /// <summary>A grouping result handed in from outside; none, the table groups its own records.</summary>
        public object PassThroughGroupingResult { get { return null; } }

        /// <summary>A table stands for its top group where an element is asked for.</summary>
        public static explicit operator Element(Table table) { return table.TopLevelGroup; }
        /// <summary>The child table whose records the table shows now.</summary>
        public ChildTable FilteredChildTable { get; set; }

        /// <summary>The rows each record takes.</summary>
        public virtual int RowsPerRecord { get { return 1; } }
        public virtual bool ShowCaption(Group group) { return group.ParentGroup != null; }
        public virtual bool ShowColumnHeaders(Group group) { return group.ParentGroup == null; }
        public virtual bool ShowSummaries(Group group) { return true; }
        /// <summary>The descriptors of the summary rows each group shows.</summary>
        public virtual IList GetSummaryDescriptors() { return new object[0]; }
        protected internal virtual Record CreateRecord(object data, int sourceIndex) { return new Record(this, data, sourceIndex); }
        protected internal virtual Group CreateGroup(Group parent, object category) { return new Group(this, parent, category); }
        protected internal virtual ChildTable CreateChildTable() { return new ChildTable(this); }
        protected internal virtual RecordRow CreateRecordRow(Record record) { return new RecordRow(record); }
        protected internal virtual CaptionRow CreateCaptionRow(CaptionSection section) { return new CaptionRow(section); }
        protected internal virtual ColumnHeaderRow CreateColumnHeaderRow(ColumnHeaderSection section) { return new ColumnHeaderRow(section); }
        protected internal virtual SummaryRow CreateSummaryRow(SummarySection section, object descriptor) { return new SummaryRow(section, descriptor); }

        /// <summary>All rows of the table, as shown when every group is expanded.</summary>
        public IList<Element> GetAllElements()
        {
            Dictionary<Group, bool> saved = new Dictionary<Group, bool>();
            SaveAll(topLevelGroup, saved);
            foreach (Group g in saved.Keys) g.IsExpanded = true;
            List<Element> all = new List<Element>(DisplayElements);
            foreach (KeyValuePair<Group, bool> kv in saved) kv.Key.IsExpanded = kv.Value;
            return all;
        }

        private static void SaveAll(Group g, Dictionary<Group, bool> saved)
        {
            foreach (Group c in g.Groups) { saved[c] = c.IsExpanded; SaveAll(c, saved); }
        }

        /// <summary>The rows a grid shows, in order: the captions of the groups, and the column headers, records
        /// and summaries of the expanded ones.</summary>
        public RuntimeElementsInTableCollection DisplayElements
        {
            get
            {
                if (!displayValid)
                {
                    displayElements.Clear();
                    topLevelGroup.AddDisplayElements(displayElements);
                    displayValid = true;
                }
                return displayElements;
            }
        }

        internal void RaiseEvent(Action<ITableEventsTarget> raise)
        {
            if (EventsTarget != null) raise(EventsTarget);
        }

        internal void InvalidateDisplay() { displayValid = false; }

        public void InvalidateSummariesTopDown() { RaiseEvent(t => t.OnInvalidatingSummaries(new TableEventArgs(this))); }
        public void InvalidateCounterTopDown() { RaiseEvent(t => t.OnInvalidatingCounters(new TableEventArgs(this))); }

        /// <summary>Binds the table to a list and builds its records.</summary>
        public void SetSourceList(IList list)
        {
            SourceList = list;
            TableDescriptor.InitFields(list);
            Reinit();
            RaiseEvent(t => t.OnTableSourceListChanged(new TableEventArgs(this)));
        }

        /// <summary>Reads the records of the source list again, then filters, sorts and groups them. Groups keep
        /// their expanded state by category.</summary>
        public virtual void Reinit()
        {
            Dictionary<string, bool> expanded = new Dictionary<string, bool>();
            SaveExpanded(topLevelGroup, "", expanded);
            RaiseEvent(t => t.OnCategorizingRecords(new TableEventArgs(this)));
            records.Clear();
            filteredRecords.Clear();
            selectedRecords.Clear();
            if (SourceList != null)
                for (int i = 0; i < SourceList.Count; i++) records.Add(CreateRecord(SourceList[i], i));
            foreach (Record r in records)
            {
                bool pass = true;
                foreach (RecordFilterDescriptor f in TableDescriptor.RecordFilters)
                    if (!f.CompareRecord(r)) { pass = false; break; }
                if (pass) filteredRecords.Add(r);
            }
            List<SortColumnDescriptor> keys = new List<SortColumnDescriptor>();
            foreach (SortColumnDescriptor s in TableDescriptor.GroupedColumns) keys.Add(s);
            foreach (SortColumnDescriptor s in TableDescriptor.SortedColumns)
                if (!TableDescriptor.GroupedColumns.Contains(s.Name)) keys.Add(s);
            Comparison<Record> compare = (a, b) =>
            {
                foreach (SortColumnDescriptor s in keys)
                {
                    int c = FilterCondition.Compare(a.GetValue(s.Name), b.GetValue(s.Name));
                    if (c != 0) return s.SortDirection == ListSortDirection.Descending ? -c : c;
                }
                return a.GetSourceIndex().CompareTo(b.GetSourceIndex());
            };
            filteredRecords.Sort(compare);
            topLevelGroup = CreateChildTable();
            FilteredChildTable = topLevelGroup;
            BuildGroups(topLevelGroup, filteredRecords, 0, "", expanded);
            displayValid = false;
            RaiseEvent(t => t.OnCategorizedRecords(new TableEventArgs(this)));
        }

        private void BuildGroups(Group parent, List<Record> sorted, int level, string path, Dictionary<string, bool> expanded)
        {
            if (level >= TableDescriptor.GroupedColumns.Count)
            {
                foreach (Record r in sorted) parent.Records.Add(r);
                parent.BuildSections();
                return;
            }
            string name = TableDescriptor.GroupedColumns[level].Name;
            Group current = null;
            List<Record> members = null;
            foreach (Record r in sorted)
            {
                object v = r.GetValue(name);
                if (current == null || FilterCondition.Compare(current.Category, v) != 0)
                {
                    if (current != null) Close(current, members, level, path, expanded);
                    current = CreateGroup(parent, v);
                    members = new List<Record>();
                    parent.Groups.Add(current);
                }
                members.Add(r);
            }
            if (current != null) Close(current, members, level, path, expanded);
            parent.BuildSections();
        }

        private void Close(Group g, List<Record> members, int level, string path, Dictionary<string, bool> expanded)
        {
            string key = path + "/" + g.Name;
            bool isExpanded;
            if (expanded.TryGetValue(key, out isExpanded) && isExpanded) g.IsExpanded = true;
            BuildGroups(g, members, level + 1, key, expanded);
        }

        private static void SaveExpanded(Group g, string path, Dictionary<string, bool> expanded)
        {
            foreach (Group c in g.Groups)
            {
                string key = path + "/" + c.Name;
                expanded[key] = c.IsExpanded;
                SaveExpanded(c, key, expanded);
            }
        }
    }

    /// <summary>The tables of a table's relations, by relation name.</summary>
    public class RelatedTablesCollection : List<Table>
    {
        public Table this[string name] { get { return Find(t => t.TableDescriptor.Name == name); } }
    }

    /// <summary>The lists an engine can bind nested tables to, by name.</summary>
    public class SourceListSetEntry
    {
        public SourceListSetEntry(string name, IList list) { Name = name; List = list; }
        public string Name { get; private set; }
        public IList List { get; private set; }
    }

    public class SourceListSet : List<SourceListSetEntry>
    {
        public SourceListSetEntry this[string name] { get { return Find(e => e.Name == name); } }
        public bool Contains(string name) { return this[name] != null; }
        public void Add(string name, IList list) { Add(new SourceListSetEntry(name, list)); }

        /// <summary>Adds a list under its table's name (a DataView's table name, else the item type's name).</summary>
        public void Add(IList list)
        {
            DataView view = list as DataView;
            string name = view != null ? view.Table.TableName : (list.Count > 0 ? list[0].GetType().Name : list.GetType().Name);
            Add(name, list);
        }
    }

    /// <summary>Binds a data source to a table.</summary>
    public class Engine
    {
        private object dataSource;
        private string dataMember = "";
        private readonly SourceListSet sourceListSet = new SourceListSet();
        private TableDescriptor tableDescriptor;
        internal Table table;

        public Engine() { AllowResetTableDescriptorWhenDataSourceSetNull = true; }

        [System.Xml.Serialization.XmlIgnore]
        public object DataSource
        {
            get { return dataSource; }
            set
            {
                dataSource = value;
                if (value == null && AllowResetTableDescriptorWhenDataSourceSetNull) TableDescriptor.ResetTableDescriptor();
                ResetTable();
            }
        }

        public string DataMember
        {
            get { return dataMember; }
            set { dataMember = value ?? ""; ResetTable(); }
        }

        public bool AllowResetTableDescriptorWhenDataSourceSetNull { get; set; }
        public bool UseLazyUniformChildListRelation { get; set; }
        public bool ShouldSerializeUseLazyUniformChildListRelation() { return UseLazyUniformChildListRelation; }
        public void ResetUseLazyUniformChildListRelation() { UseLazyUniformChildListRelation = false; }

        [System.Xml.Serialization.XmlIgnore]
        public SourceListSet SourceListSet { get { return sourceListSet; } }

        [System.Xml.Serialization.XmlIgnore]
        public TableDescriptor TableDescriptor
        {
            get
            {
                if (tableDescriptor == null) { tableDescriptor = CreateTableDescriptor(); tableDescriptor.Engine = this; }
                return tableDescriptor;
            }
        }

        [System.Xml.Serialization.XmlIgnore]
        public Table Table
        {
            get
            {
                if (table == null)
                {
                    table = CreateTable(TableDescriptor);
                    table.SetSourceList(GetSourceList());
                }
                return table;
            }
        }

        protected virtual TableDescriptor CreateTableDescriptor() { return new TableDescriptor(); }
        protected virtual Table CreateTable(TableDescriptor descriptor) { return new Table(this, descriptor); }

        /// <summary>The list the data source and data member name: a DataSet's table, a DataTable's view, an
        /// IListSource's list, or the list itself.</summary>
        public IList GetSourceList()
        {
            object source = dataSource;
            DataSet ds = source as DataSet;
            if (ds != null)
                source = dataMember.Length > 0 ? ds.Tables[dataMember] : (ds.Tables.Count > 0 ? ds.Tables[0] : null);
            IListSource ls = source as IListSource;
            if (ls != null) return ls.GetList();
            return source as IList;
        }

        /// <summary>Rebinds the table to the data source.</summary>
        public void ResetTable()
        {
            if (table != null) table.SetSourceList(GetSourceList());
        }

        /// <summary>Takes the other engine's grouping, sorting and filtering.</summary>
        public virtual void InitializeFrom(Engine other)
        {
            TableDescriptor.GroupedColumns.InitializeFrom(other.TableDescriptor.GroupedColumns);
            TableDescriptor.SortedColumns.InitializeFrom(other.TableDescriptor.SortedColumns);
            TableDescriptor.RecordFilters.Clear();
            foreach (RecordFilterDescriptor f in other.TableDescriptor.RecordFilters) TableDescriptor.RecordFilters.Add(f);
        }
    }

    public class TableEventArgs : EventArgs
    {
        public TableEventArgs(Table table) { Table = table; }
        public Table Table { get; private set; }
    }

    public class GroupEventArgs : EventArgs
    {
        public GroupEventArgs(Group group) { Group = group; }
        public Group Group { get; private set; }
    }

    public class RecordEventArgs : CancelEventArgs
    {
        public RecordEventArgs(Record record) { Record = record; }
        public Record Record { get; private set; }
    }

    public class RecordChangedEventArgs : EventArgs
    {
        public RecordChangedEventArgs(ListChangedType action, Table table, Record record) { Action = action; Table = table; Record = record; }
        public ListChangedType Action { get; private set; }
        public Table Table { get; private set; }
        public Record Record { get; private set; }
    }

    public class RecordValueChangingEventArgs : CancelEventArgs
    {
        public RecordValueChangingEventArgs(Record record, string fieldName, object newValue) { Record = record; FieldName = fieldName; NewValue = newValue; }
        public Record Record { get; private set; }
        public string FieldName { get; private set; }
        public object NewValue { get; set; }
    }

    public class RecordValueChangedEventArgs : EventArgs
    {
        public RecordValueChangedEventArgs(Record record, string fieldName, object oldValue) { Record = record; FieldName = fieldName; OldValue = oldValue; }
        public Record Record { get; private set; }
        public string FieldName { get; private set; }
        public object OldValue { get; private set; }
    }

    public class SelectedRecordsChangedEventArgs : EventArgs
    {
        public SelectedRecordsChangedEventArgs(Table table, Record record, ListChangedType action) { Table = table; Record = record; Action = action; }
        public Table Table { get; private set; }
        public Record Record { get; private set; }
        public ListChangedType Action { get; private set; }
    }

    public class TableListChangedEventArgs : EventArgs
    {
        public TableListChangedEventArgs(Table table, ListChangedEventArgs listChangedEventArgs) { Table = table; ListChangedEventArgs = listChangedEventArgs; }
        public Table Table { get; private set; }
        public ListChangedEventArgs ListChangedEventArgs { get; private set; }
    }

    public class ExceptionRaisedEventArgs : CancelEventArgs
    {
        public ExceptionRaisedEventArgs(Exception exception) { Exception = exception; }
        public Exception Exception { get; private set; }
    }

    public class DisplayElementChangingEventArgs : CancelEventArgs
    {
        public DisplayElementChangingEventArgs(Table table, Element element) { Table = table; Element = element; }
        public Table Table { get; private set; }
        public Element Element { get; private set; }
    }

    public class DisplayElementChangedEventArgs : EventArgs
    {
        public DisplayElementChangedEventArgs(Table table, Element element) { Table = table; Element = element; }
        public Table Table { get; private set; }
        public Element Element { get; private set; }
    }

    public class CurrentRecordContextChangeEventArgs : CancelEventArgs
    {
        public CurrentRecordContextChangeEventArgs(CurrentRecordAction action, Table table, object item, bool cancel) : base(cancel)
        {
            Action = action; Table = table; Item = item;
        }
        public CurrentRecordAction Action { get; private set; }
        public Table Table { get; private set; }
        public object Item { get; private set; }
    }

    public class FieldValueEventArgs : EventArgs
    {
        public FieldValueEventArgs(FieldDescriptor field, Record record, object value) { Field = field; Record = record; Value = value; }
        public FieldDescriptor Field { get; private set; }
        public Record Record { get; private set; }
        public object Value { get; set; }
    }

    public class QueryRecordMeetsFilterCriteriaEventArgs : EventArgs
    {
        public QueryRecordMeetsFilterCriteriaEventArgs(Record record, bool result) { Record = record; Result = result; }
        public Record Record { get; private set; }
        public bool Result { get; set; }
    }

    public class DescriptorPropertyChangedEventArgs : EventArgs
    {
        public DescriptorPropertyChangedEventArgs(string propertyName) { PropertyName = propertyName; }
        public string PropertyName { get; private set; }
    }

    public delegate void TableEventHandler(object sender, TableEventArgs e);
    public delegate void GroupEventHandler(object sender, GroupEventArgs e);
    public delegate void RecordEventHandler(object sender, RecordEventArgs e);
    public delegate void RecordChangedEventHandler(object sender, RecordChangedEventArgs e);
    public delegate void RecordValueChangingEventHandler(object sender, RecordValueChangingEventArgs e);
    public delegate void RecordValueChangedEventHandler(object sender, RecordValueChangedEventArgs e);
    public delegate void SelectedRecordsChangedEventHandler(object sender, SelectedRecordsChangedEventArgs e);
    public delegate void TableListChangedEventHandler(object sender, TableListChangedEventArgs e);
    public delegate void ExceptionRaisedEventHandler(object sender, ExceptionRaisedEventArgs e);
    public delegate void DisplayElementChangingEventHandler(object sender, DisplayElementChangingEventArgs e);
    public delegate void DisplayElementChangedEventHandler(object sender, DisplayElementChangedEventArgs e);
    public delegate void CurrentRecordContextChangeEventHandler(object sender, CurrentRecordContextChangeEventArgs e);
    public delegate void FieldValueEventHandler(object sender, FieldValueEventArgs e);
    public delegate void DescriptorPropertyChangedEventHandler(object sender, DescriptorPropertyChangedEventArgs e);

    /// <summary>Receives the events of a table: grouping, sorting, record and list changes.</summary>
    public interface ITableEventsTarget
    {
        void OnCategorizedRecords(TableEventArgs e);
        void OnCategorizingRecords(TableEventArgs e);
        void OnCurrentRecordContextChange(CurrentRecordContextChangeEventArgs e);
        void OnCurrentRecordManagerReset(TableEventArgs e);
        void OnDisplayElementChanged(DisplayElementChangedEventArgs e);
        void OnDisplayElementChanging(DisplayElementChangingEventArgs e);
        void OnExceptionRaised(ExceptionRaisedEventArgs e);
        void OnGroupAdded(GroupEventArgs e);
        void OnGroupCollapsed(GroupEventArgs e);
        void OnGroupCollapsing(GroupEventArgs e);
        void OnGroupExpanded(GroupEventArgs e);
        void OnGroupExpanding(GroupEventArgs e);
        void OnGroupRemoving(GroupEventArgs e);
        void OnGroupSummaryInvalidated(GroupEventArgs e);
        void OnInvalidatingCounters(TableEventArgs e);
        void OnInvalidatingSummaries(TableEventArgs e);
        void OnRecordCollapsed(RecordEventArgs e);
        void OnRecordCollapsing(RecordEventArgs e);
        void OnRecordDeleted(RecordEventArgs e);
        void OnRecordDeleting(RecordEventArgs e);
        void OnRecordExpanded(RecordEventArgs e);
        void OnRecordExpanding(RecordEventArgs e);
        void OnRecordValueChanged(RecordValueChangedEventArgs e);
        void OnRecordValueChanging(RecordValueChangingEventArgs e);
        void OnSelectedRecordsChanged(SelectedRecordsChangedEventArgs e);
        void OnSelectedRecordsChanging(SelectedRecordsChangedEventArgs e);
        void OnSortedItemsInGroup(GroupEventArgs e);
        void OnSortingItemsInGroup(GroupEventArgs e);
        void OnSourceListListChanged(TableListChangedEventArgs e);
        void OnSourceListListChangedCompleted(TableListChangedEventArgs e);
        void OnSourceListRecordChanged(RecordChangedEventArgs e);
        void OnSourceListRecordChanging(RecordChangedEventArgs e);
        void OnTableSourceListChanged(TableEventArgs e);
    }
}
