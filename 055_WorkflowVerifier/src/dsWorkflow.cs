using System;
using System.Data;

namespace WorkflowVerifier
{
    /// <summary>
    /// Typed data set of the saved workflows: their names and XOML.
    /// </summary>
    public class dsWorkflow : DataSet
    {
        private WorkflowDataTable tableWorkflow;

        public dsWorkflow()
        {
            DataSetName = "dsWorkflow";
            tableWorkflow = new WorkflowDataTable();
            Tables.Add(tableWorkflow);
        }

        public WorkflowDataTable Workflow { get { return tableWorkflow; } }

        public class WorkflowDataTable : DataTable
        {
            public WorkflowDataTable() : base("Workflow")
            {
                Columns.Add("Name", typeof(string));
                Columns.Add("Xoml", typeof(string));
            }

            public int Count { get { return Rows.Count; } }

            public WorkflowRow this[int index] { get { return (WorkflowRow)Rows[index]; } }

            protected override Type GetRowType()
            {
                return typeof(WorkflowRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new WorkflowRow(builder);
            }
        }

        public class WorkflowRow : DataRow
        {
            internal WorkflowRow(DataRowBuilder builder) : base(builder) { }

            public string Name { get { return this["Name"] as string; } set { this["Name"] = value; } }

            public string Xoml { get { return this["Xoml"] as string; } set { this["Xoml"] = value; } }
        }
    }
}
