using System;
using System.Collections;
using System.Data;

namespace eyeShareService.DataEntities
{
    /// <summary>
    /// Common part of the typed tables of the data sets: rows of type TRow, columns by name. A collection of
    /// its rows, so that a paged GridView bound to the table counts them (Mono takes a data source that is
    /// enumerable as it is, before asking it for its list).
    /// </summary>
    [Serializable]
    public abstract class TypedDataTable<TRow> : TypedTableBase<TRow>, ICollection where TRow : DataRow
    {
        private readonly Func<DataRowBuilder, TRow> newRow;

        protected TypedDataTable(string tableName, Func<DataRowBuilder, TRow> newRow)
        {
            this.TableName = tableName;
            this.newRow = newRow;
        }

        public int Count
        {
            get { return Rows.Count; }
        }

        public TRow this[int index]
        {
            get { return (TRow)Rows[index]; }
        }

        void ICollection.CopyTo(Array array, int index)
        {
            Rows.CopyTo(array, index);
        }

        bool ICollection.IsSynchronized
        {
            get { return false; }
        }

        object ICollection.SyncRoot
        {
            get { return Rows; }
        }

        protected DataColumn AddColumn(string name, Type type)
        {
            return Columns.Add(name, type);
        }

        /// <summary>Key column numbered -1, -2, ... for rows added here, until the database gives the real number.</summary>
        protected DataColumn AddKeyColumn(string name)
        {
            DataColumn column = AddColumn(name, typeof(int));
            column.AutoIncrement = true;
            column.AutoIncrementSeed = -1;
            column.AutoIncrementStep = -1;
            PrimaryKey = new[] { column };
            return column;
        }

        protected TRow NewTypedRow()
        {
            return (TRow)NewRow();
        }

        protected override Type GetRowType()
        {
            return typeof(TRow);
        }

        protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
        {
            return newRow(builder);
        }

        protected override DataTable CreateInstance()
        {
            return (DataTable)Activator.CreateInstance(GetType());
        }
    }

    /// <summary>
    /// Common part of the typed rows: a column's value by name, null for an empty string column.
    /// </summary>
    public abstract class TypedDataRow : DataRow
    {
        protected TypedDataRow(DataRowBuilder builder) : base(builder)
        {
        }

        protected T Get<T>(string column)
        {
            return this.Field<T>(column);
        }

        protected void Set(string column, object value)
        {
            this[column] = value ?? DBNull.Value;
        }
    }
}
