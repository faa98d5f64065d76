/*
 * Stores one sync record per report in the database through ReportSyncInfoDAL, keyed by full path
 * and holding the last write times of its XML, SQL and RDL files. ConfigModule hands it to
 * ReportSynchronizer.
 */
using System;

using evriZo.DataAccess;
using evriZo.DataEntities;

public class DbSyncInfoPersistor : ISyncInfoPersistor
{
  #region C'tor
  public DbSyncInfoPersistor()
  {   
  }
  #endregion

  #region Public methods
    public void SaveReport(LocalReportDetails localReport)
    {
        // Removing first replaces any record for the same path instead of adding a second one.
        RemoveReport(localReport);
        ReportSyncInfoDAL.AddReportSyncInfo(localReport.FullPath, localReport.XmlLastWrite, localReport.SqlLastWrite, localReport.RdlLastWrite);

    }

    public void RemoveReport(LocalReportDetails localReport)
    {
        string fullpath = localReport.FullPath;
        ReportSyncInfoDAL.RemoveReportSyncInfoByFullPath(fullpath);

    }

    /// <summary>
    /// True only when a record exists and all three stored times equal the local ones; one changed
    /// file makes it false.
    /// </summary>
    public bool IsExactMatchExist(LocalReportDetails localReport)
    {
        ReportSyncInfo.TBL_ReportSyncInfoRow reportSyncInfoRow = ReportSyncInfoDAL.GetReportSyncInfoByFullPath(localReport.FullPath);
        if (reportSyncInfoRow == null)
        {
            return false;
        }
        if (reportSyncInfoRow.MetaDataDate.Equals(localReport.XmlLastWrite))
        {
            if (reportSyncInfoRow.ScriptsDate.Equals(localReport.SqlLastWrite))
            {
                return reportSyncInfoRow.ReportDate.Equals(localReport.RdlLastWrite);
            }
            return false;
        }
        return false;
       
    }

    public void Save()
    {
    }
  #endregion
}
