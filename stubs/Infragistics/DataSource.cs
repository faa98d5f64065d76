// Stand-in for Infragistics.Win.UltraWinDataSource: an in-memory data source whose rows either hold
// their values or ask for them through CellDataRequested (load on demand).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;

namespace Infragistics.Win.UltraWinDataSource
{
    public partial class UltraDataSource : Component, ISupportInitialize
    {
        public UltraDataSource() { Band = new UltraDataBand(this); Rows = new UltraDataRowsCollection(this); }
        public UltraDataSource(IContainer container) : this() { container?.Add(this); }
        public UltraDataBand Band { get; }
        public UltraDataRowsCollection Rows { get; }
        public event CellDataRequestedEventHandler CellDataRequested;
        /// <summary>Raised when rows or columns change, so a bound grid can follow.</summary>
        internal event EventHandler Reset;
        internal void OnReset() { Reset?.Invoke(this, EventArgs.Empty); }
        internal object Request(UltraDataRow row, UltraDataColumn column, out bool cache)
        {
            var e = new CellDataRequestedEventArgs(row, column);
            CellDataRequested?.Invoke(this, e);
            cache = e.CacheData;
            return e.Data;
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public partial class UltraDataBand
    {
        internal UltraDataBand(UltraDataSource owner) { Columns = new UltraDataColumnsCollection(owner); }
        public UltraDataColumnsCollection Columns { get; }
        public string Key { get; set; } = "Band 0";
    }

    public partial class UltraDataColumn
    {
        internal UltraDataColumn(string key, Type dataType) { Key = key; DataType = dataType ?? typeof(string); }
        public string Key { get; set; }
        public Type DataType { get; set; }
        public int Index { get; internal set; }
        public object Tag { get; set; }
    }

    public partial class UltraDataColumnsCollection : IEnumerable<UltraDataColumn>
    {
        readonly List<UltraDataColumn> list = new List<UltraDataColumn>();
        readonly UltraDataSource owner;
        internal UltraDataColumnsCollection(UltraDataSource owner) { this.owner = owner; }
        public int Count { get { return list.Count; } }
        public UltraDataColumn this[int index] { get { return list[index]; } }
        public UltraDataColumn this[string key] { get { return list.FirstOrDefault(c => string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)); } }
        public UltraDataColumn Add(string key) { return Add(key, typeof(string)); }
        public UltraDataColumn Add(string key, Type dataType)
        {
            var c = new UltraDataColumn(key, dataType) { Index = list.Count };
            list.Add(c);
            owner.Rows.Widen();
            owner.OnReset();
            return c;
        }
        public void Clear() { list.Clear(); owner.OnReset(); }
        public int IndexOf(string key) { var c = this[key]; return c == null ? -1 : c.Index; }
        public IEnumerator<UltraDataColumn> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    /// <summary>A row: values set on it are kept, others are asked for through CellDataRequested.</summary>
    public partial class UltraDataRow
    {
        readonly UltraDataSource owner;
        object[] values = new object[0];
        bool[] held = new bool[0];
        internal UltraDataRow(UltraDataSource owner, int index) { this.owner = owner; Index = index; Widen(); }
        public int Index { get; internal set; }
        public object Tag { get; set; }
        public UltraDataBand Band { get { return owner.Band; } }
        internal void Widen()
        {
            int n = owner.Band.Columns.Count;
            if (values.Length < n) { Array.Resize(ref values, n); Array.Resize(ref held, n); }
        }
        internal void Forget() { held = new bool[held.Length]; values = new object[values.Length]; }
        int IndexOf(object column)
        {
            if (column is UltraDataColumn c) return c.Index;
            if (column is string s) return owner.Band.Columns.IndexOf(s);
            return Convert.ToInt32(column);
        }
        public object GetCellValue(int column) { return Get(column); }
        public object GetCellValue(string column) { return Get(IndexOf(column)); }
        public object GetCellValue(UltraDataColumn column) { return Get(column.Index); }
        object Get(int i)
        {
            if (i < 0 || i >= owner.Band.Columns.Count) throw new ArgumentOutOfRangeException("column");
            Widen();
            if (held[i]) return values[i];
            bool cache;
            var v = owner.Request(this, owner.Band.Columns[i], out cache);
            if (cache) { values[i] = v; held[i] = true; }
            return v;
        }
        public void SetCellValue(int column, object value) { Set(column, value); }
        public void SetCellValue(string column, object value) { Set(IndexOf(column), value); }
        public void SetCellValue(UltraDataColumn column, object value) { Set(column.Index, value); }
        void Set(int i, object value) { Widen(); values[i] = value; held[i] = true; }
        public object this[int column] { get { return GetCellValue(column); } set { SetCellValue(column, value); } }
        public object this[string column] { get { return GetCellValue(column); } set { SetCellValue(column, value); } }
    }

    public partial class UltraDataRowsCollection : IEnumerable<UltraDataRow>
    {
        readonly List<UltraDataRow> list = new List<UltraDataRow>();
        readonly UltraDataSource owner;
        internal UltraDataRowsCollection(UltraDataSource owner) { this.owner = owner; }
        public int Count { get { return list.Count; } }
        public UltraDataRow this[int index] { get { return list[index]; } }
        /// <summary>Makes the source hold count rows whose values are asked for again; rows that stay keep their identity.</summary>
        public void SetCount(int count)
        {
            if (count < 0) count = 0;
            if (list.Count > count) list.RemoveRange(count, list.Count - count);
            foreach (var r in list) r.Forget();
            while (list.Count < count) list.Add(new UltraDataRow(owner, list.Count));
            owner.OnReset();
        }
        public UltraDataRow Add() { var r = new UltraDataRow(owner, list.Count); list.Add(r); owner.OnReset(); return r; }
        public UltraDataRow Add(object[] values) { var r = new UltraDataRow(owner, list.Count); for (int i = 0; i < values.Length; i++) r.SetCellValue(i, values[i]); list.Add(r); owner.OnReset(); return r; }
        public void Remove(UltraDataRow row) { list.Remove(row); Renumber(); owner.OnReset(); }
        public void Clear() { list.Clear(); owner.OnReset(); }
        void Renumber() { for (int i = 0; i < list.Count; i++) list[i].Index = i; }
        internal void Widen() { foreach (var r in list) r.Widen(); }
        public IEnumerator<UltraDataRow> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class CellDataRequestedEventArgs : EventArgs
    {
        public CellDataRequestedEventArgs(UltraDataRow row, UltraDataColumn column) { Row = row; Column = column; }
        public UltraDataRow Row { get; }
        public UltraDataColumn Column { get; }
        public object Data { get; set; }
        public bool CacheData { get; set; } = true;
    }
    public delegate void CellDataRequestedEventHandler(object sender, CellDataRequestedEventArgs e);
}
