using System;
using System.Data;
using System.Globalization;
using Syncfusion.Grouping;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// The keys the grid gives its tables, rows and column headers in element ids, which the page posts back,
    /// and their reading back. A record's key is its index in its table's records, a group's is "G" and the
    /// categories down to it, another row's is "E" and its display index.
    /// </summary>
    internal static class Utils
    {
        public static string GetTableKey(GridTable table) { return table.TableDescriptor.Name ?? ""; }

        public static GridTable GetTableFromKey(string key, GridTable table) { return key == GetTableKey(table) ? table : null; }

        public static string GetTableElementKey(object item)
        {
            Element element = (Element)item;
            Record r = element as Record ?? (element is RecordRow ? element.ParentRecord : null);
            if (r != null) return r.ParentTable.Records.IndexOf(r).ToString(CultureInfo.InvariantCulture);
            Group g = element as Group ?? (element is CaptionRow ? element.ParentGroup : null);
            if (g != null)
            {
                string key = "";
                for (; g != null && g.ParentGroup != null; g = g.ParentGroup) key = "_" + g.Name + key;
                return "G" + key;
            }
            return "E" + element.ParentTable.DisplayElements.IndexOf(element).ToString(CultureInfo.InvariantCulture);
        }

        public static Element GetTableElementFromKey(string key, GridTable table) { return GetTableElement(key, table) as Element; }

        /// <summary>The element a key names, or the column a header, group or filter key names.</summary>
        public static object GetTableElement(string key, GridTable table)
        {
            if (string.IsNullOrEmpty(key)) return null;
            if (key.Length > 3 && key[2] == '_')
            {
                GridTable keyTable;
                bool isHeader;
                return GetColumnFromKey(key, table, out keyTable, out isHeader);
            }
            int i;
            if (key[0] == 'E')
                return int.TryParse(key.Substring(1), out i) && i < table.DisplayElements.Count ? table.DisplayElements[i] : null;
            if (key[0] == 'G')
            {
                Group g = table.TopLevelGroup;
                foreach (string name in key.Substring(1).Split(new[] { '_' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    Group found = null;
                    foreach (Group c in g.Groups) if (c.Name == name) found = c;
                    if (found == null) return null;
                    g = found;
                }
                return g;
            }
            return int.TryParse(key, out i) && i >= 0 && i < table.Records.Count ? table.Records[i] : null;
        }

        public static string GetColumnHeaderKey(Element row, GridColumnDescriptor column) { return "CH_" + GetTableKey((GridTable)row.ParentTable) + "_" + column.Name; }
        public static string GetGroupHeaderKey(GridTable table, GridColumnDescriptor column) { return "GH_" + GetTableKey(table) + "_" + column.Name; }
        public static string GetDragHeaderKey(GridTable table, GridColumnDescriptor column) { return "DH_" + GetTableKey(table) + "_" + column.Name; }
        /// <summary>The name the top-level table goes by in a table's relation path.</summary>
        public const string TopGroupTag = "TopGroup";
        public static string GetGroupButtonKey(GridTable table, GridColumnDescriptor column) { return "GB_" + GetTableKey(table) + "_" + column.Name; }

        /// <summary>The column a header or group button key names; isHeader tells a column header from a group header.</summary>
        public static GridColumnDescriptor GetColumnFromKey(string key, GridTable table, out GridTable keyTable, out bool isHeader)
        {
            keyTable = null;
            isHeader = key.StartsWith("CH_", StringComparison.Ordinal);
            string[] parts = key.Split(new[] { '_' }, 3);
            if (parts.Length < 3) return null;
            keyTable = GetTableFromKey(parts[1], table);
            return keyTable == null ? null : keyTable.TableDescriptor.Columns[parts[2]];
        }

        public static GridColumnDescriptor GetColumn(string name, Group group) { return ((GridTable)group.ParentTable).TableDescriptor.Columns[name]; }

        /// <summary>The place among the visible columns of the column at an index of all columns.</summary>
        public static int ConvertColumnsIndexToVisibleColumnsIndex(int index, GridTableDescriptor descriptor)
        {
            int visible = 0;
            for (int i = 0; i < index && i < descriptor.Columns.Count; i++)
                if (descriptor.VisibleColumns.Contains(descriptor.Columns[i].Name)) visible++;
            return Math.Min(visible, descriptor.VisibleColumns.Count - 1);
        }

        public static DataTable ConvertDataViewToDataTable(DataView view) { return view == null ? null : view.ToTable(); }

        /// <summary>Whether the items of a list are of a compiler-made anonymous type, which can't be serialized.</summary>
        public static bool CheckIfAnonymousType(object source)
        {
            System.Collections.IEnumerable list = source as System.Collections.IEnumerable;
            if (list == null || source is string) return false;
            foreach (object item in list)
                return item != null && item.GetType().Name.Contains("AnonymousType");
            return false;
        }

        public static string StripUnderline(string s) { return s.Replace("_", ""); }
        public static string StripColon(string s) { return s.Replace(":", "").Replace("$", ""); }
        public static string ReplaceSpaces(string s) { return s.Replace(" ", "&nbsp;"); }
    }
}
