using System;
using DataAccess;
using System.Data.Common;
using System.Data;

namespace evriZo.DataAccess
{
    /// <summary>
    /// Each method opens its own database and runs one statement; no call here shares a transaction
    /// with another.
    /// </summary>
    public class ReportSyncInfoDAL : BaseDAL
    {
        /// <summary>
        /// Returns a typed dataset row corresponding to the specific report path
        /// </summary>
        /// <param name="fullPath"></param>
        /// <returns></returns>
        public static DataEntities.ReportSyncInfo.TBL_ReportSyncInfoRow GetReportSyncInfoByFullPath(String fullPath)
        {
            //construct the typed dataset that will be returned
            DataEntities.ReportSyncInfo reportSyncInfo = new DataEntities.ReportSyncInfo();

            //Declare new DB objects for querying DB
            Microsoft.Practices.EnterpriseLibrary.Data.Database database = GetDatabase();
            // The path is passed as a parameter, so quotes or other characters in it are not read
            // as SQL.
            DbCommand selectCommand = database.GetSqlStringCommand("SELECT * FROM TBL_ReportSyncInfo WHERE ReportFullPath = @fullPath");
            database.AddInParameter(selectCommand, "@fullPath", DbType.String, fullPath);
            // The rows are loaded into the typed table by its own name, which is why the check
            // below reads that table.
            database.LoadDataSet(selectCommand, reportSyncInfo, reportSyncInfo.TBL_ReportSyncInfo.TableName);

            //if the item exists, return that report, otherwise return null
            if (reportSyncInfo.TBL_ReportSyncInfo != null && reportSyncInfo.TBL_ReportSyncInfo.Count == 1)
                return reportSyncInfo.TBL_ReportSyncInfo[0];
            else
                return null;
        }

        /// <summary>
        /// This method removes the report from the list of reports that need to be synced
        /// </summary>
        /// <param name="fullPath"></param>
        public static void RemoveReportSyncInfoByFullPath(String fullPath)
        {
            Microsoft.Practices.EnterpriseLibrary.Data.Database database = GetDatabase();
            // Deletes every row with this path; if none match, nothing happens and no error is
            // raised.
            DbCommand selectCommand = database.GetSqlStringCommand("DELETE FROM TBL_ReportSyncInfo WHERE ReportFullPath = @fullPath");
            database.AddInParameter(selectCommand, "@fullPath", DbType.String, fullPath);
            database.ExecuteNonQuery(selectCommand);
        }

        /// <summary>
        /// Adds the sync dates in the DB for the report, scripts and metadata
        /// </summary>
        public static void AddReportSyncInfo(String fullPath, DateTime MetaDataDate, DateTime ScriptsDate, DateTime ReportDate)
        {
            Microsoft.Practices.EnterpriseLibrary.Data.Database database = GetDatabase();
            DbCommand insertCommand = database.GetSqlStringCommand("INSERT INTO TBL_ReportSyncInfo (ReportFullPath, MetaDataDate, ScriptsDate, ReportDate) VALUES (@fullPath, @MetaDataDate, @ScriptsDate, @ReportDate)");
            database.AddInParameter(insertCommand, "@fullPath", DbType.String, fullPath);
            database.AddInParameter(insertCommand, "@MetaDataDate", DbType.DateTime, MetaDataDate);
            database.AddInParameter(insertCommand, "@ScriptsDate", DbType.DateTime, ScriptsDate);
            database.AddInParameter(insertCommand, "@ReportDate", DbType.DateTime, ReportDate);
            // An insert failure is swallowed only when the path already has a row, so an existing
            // row keeps its old dates. Any other failure is rethrown to the caller.
            try
            {
                database.ExecuteNonQuery(insertCommand);
            }
            catch (Exception)
            {
                //this item already exists in the database
                if (GetReportSyncInfoByFullPath(fullPath) == null)
                    throw;
            }

        }
    }
}
