using System;
using System.Data;
using eyeShareService.DataEntities;

namespace CommonDataEntities
{
    /// <summary>
    /// The insert, update and delete procedure definitions of one group (dbo.Stp_StoredProcedure_Select):
    /// one row per parameter, with the procedure's name and type and the column the parameter takes.
    /// </summary>
    [Serializable]
    public class dsStoredProcedureList : DataSet
    {
        public dsStoredProcedureList()
        {
            DataSetName = "dsStoredProcedureList";
            Tables.Add(new StoredProceduresDataTable());
        }

        public StoredProceduresDataTable StoredProcedures { get { return (StoredProceduresDataTable)Tables["StoredProcedures"]; } }

        [Serializable]
        public class StoredProceduresDataTable : TypedDataTable<StoredProceduresRow>
        {
            public StoredProceduresDataTable() : base("StoredProcedures", b => new StoredProceduresRow(b))
            {
                AddColumn("StoredProcedureName", typeof(string));
                AddColumn("StoredProcedureType", typeof(int));
                AddColumn("ParameterName", typeof(string));
                AddColumn("ParameterType", typeof(string));
                AddColumn("SourceColumn", typeof(string));
            }
        }

        public class StoredProceduresRow : TypedDataRow
        {
            internal StoredProceduresRow(DataRowBuilder builder) : base(builder) { }

            public string StoredProcedureName { get { return Get<string>("StoredProcedureName"); } }
            public int StoredProcedureType { get { return Get<int>("StoredProcedureType"); } }
            public string ParameterName { get { return Get<string>("ParameterName"); } }
            public string ParameterType { get { return Get<string>("ParameterType"); } }
            public string SourceColumn { get { return Get<string>("SourceColumn"); } }
        }
    }
}
