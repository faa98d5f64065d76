using System;
using System.Data.SqlTypes;
using System.IO;
using System.Xml.Linq;

/// <summary>
/// A report definition of the site's Reports folder (Name.rdl), its metadata (Name.xml: a Report element
/// with Name and Description) and its optional SQL script (Name.sql). Write times are kept to the second,
/// as the database keeps them; a missing file counts as the earliest date the database holds.
/// </summary>
public class LocalReportDetails
{
    public LocalReportDetails(string reportsRoot, string rdlFile)
    {
        string folder = Path.GetDirectoryName(rdlFile).Substring(reportsRoot.TrimEnd('/').Length).Replace('\\', '/');
        string baseName = Path.Combine(Path.GetDirectoryName(rdlFile), Path.GetFileNameWithoutExtension(rdlFile));
        RdlFile = rdlFile;
        XmlFile = baseName + ".xml";
        SqlFile = baseName + ".sql";
        XElement metaData = File.Exists(XmlFile) ? XElement.Load(XmlFile) : null;
        ReportNameFromXml = metaData != null && metaData.Attribute("Name") != null ? metaData.Attribute("Name").Value : Path.GetFileNameWithoutExtension(rdlFile);
        Description = metaData != null && metaData.Attribute("Description") != null ? metaData.Attribute("Description").Value : null;
        FolderPath = folder.Length == 0 ? "/" : folder;
        FullPath = folder + "/" + ReportNameFromXml;
        HasSqlQuery = File.Exists(SqlFile);
        RdlLastWrite = LastWrite(RdlFile);
        XmlLastWrite = LastWrite(XmlFile);
        SqlLastWrite = LastWrite(SqlFile);
    }

    private static DateTime LastWrite(string file)
    {
        if (!File.Exists(file))
        {
            return SqlDateTime.MinValue.Value;
        }
        DateTime time = File.GetLastWriteTimeUtc(file);
        return new DateTime(time.Ticks - time.Ticks % TimeSpan.TicksPerSecond);
    }

    public string RdlFile { get; private set; }
    public string XmlFile { get; private set; }
    public string SqlFile { get; private set; }
    public string ReportNameFromXml { get; private set; }
    public string Description { get; private set; }
    /// <summary>The report's folder on the report server ("/Duties").</summary>
    public string FolderPath { get; private set; }
    /// <summary>The report's path on the report server ("/Duties/Duty shifts").</summary>
    public string FullPath { get; private set; }
    public bool HasSqlQuery { get; private set; }
    public DateTime RdlLastWrite { get; private set; }
    public DateTime XmlLastWrite { get; private set; }
    public DateTime SqlLastWrite { get; private set; }
}
