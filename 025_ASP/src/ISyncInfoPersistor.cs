/*
 * Declares operations to save, remove and match-check report details, plus a parameterless Save.
 */
using System.Xml.Serialization;
using System.Web;

public interface ISyncInfoPersistor
{
    void SaveReport(LocalReportDetails localReport);
    void RemoveReport(LocalReportDetails localReport);
    bool IsExactMatchExist(LocalReportDetails localReport);
    void Save();
}
