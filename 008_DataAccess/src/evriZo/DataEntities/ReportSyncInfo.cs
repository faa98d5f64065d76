using System;
using System.Data;
using eyeShareService.DataEntities;

namespace evriZo.DataEntities
{
    /// <summary>
    /// When each report's metadata, scripts and definition were last pushed to the report server
    /// (table TBL_ReportSyncInfo).
    /// </summary>
    [Serializable]
    public class ReportSyncInfo : DataSet
    {
        public ReportSyncInfo()
        {
            DataSetName = "ReportSyncInfo";
            Tables.Add(new TBL_ReportSyncInfoDataTable());
        }

        public TBL_ReportSyncInfoDataTable TBL_ReportSyncInfo { get { return (TBL_ReportSyncInfoDataTable)Tables["TBL_ReportSyncInfo"]; } }

        [Serializable]
        public class TBL_ReportSyncInfoDataTable : TypedDataTable<TBL_ReportSyncInfoRow>
        {
            public TBL_ReportSyncInfoDataTable() : base("TBL_ReportSyncInfo", b => new TBL_ReportSyncInfoRow(b))
            {
                AddColumn("ReportFullPath", typeof(string));
                AddColumn("MetaDataDate", typeof(DateTime));
                AddColumn("ScriptsDate", typeof(DateTime));
                AddColumn("ReportDate", typeof(DateTime));
            }
        }

        public class TBL_ReportSyncInfoRow : TypedDataRow
        {
            internal TBL_ReportSyncInfoRow(DataRowBuilder builder) : base(builder) { }

            public string ReportFullPath { get { return Get<string>("ReportFullPath"); } }
            public DateTime MetaDataDate { get { return Get<DateTime>("MetaDataDate"); } }
            public DateTime ScriptsDate { get { return Get<DateTime>("ScriptsDate"); } }
            public DateTime ReportDate { get { return Get<DateTime>("ReportDate"); } }
        }
    }
}
