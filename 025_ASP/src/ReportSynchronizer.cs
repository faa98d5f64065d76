using System.Data.Common;
using System.IO;

/// <summary>
/// Brings the report server up to the site's Reports folder: a report whose definition, metadata or
/// script changed since its kept sync dates gets its script run on the database and its definition put
/// on the server; one that did not is skipped.
/// </summary>
public class ReportSynchronizer
{
    private readonly ReportManager m_manager;
    private readonly ISyncInfoPersistor m_persistor;

    public ReportSynchronizer(ReportManager manager, ISyncInfoPersistor persistor)
    {
        m_manager = manager;
        m_persistor = persistor;
    }

    public void SynchronizeReports()
    {
        foreach (LocalReportDetails localReport in m_manager.GetLocalReports())
        {
            if (m_persistor.IsExactMatchExist(localReport))
            {
                continue;
            }
            if (localReport.HasSqlQuery)
            {
                Microsoft.Practices.EnterpriseLibrary.Data.Database database = DataAccess.BaseDAL.GetDatabase();
                DbCommand command = database.GetSqlStringCommand(File.ReadAllText(localReport.SqlFile));
                database.ExecuteNonQuery(command);
            }
            m_manager.UploadReport(localReport);
            m_persistor.SaveReport(localReport);
        }
        m_persistor.Save();
    }
}
