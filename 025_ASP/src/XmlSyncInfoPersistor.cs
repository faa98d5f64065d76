/*
 * Keeps the last-write times of each report's RDL, metadata and optional SQL script in an XML
 * file. The constructor loads the file, or starts an empty document, and every member then works
 * on that in-memory tree. SaveReport replaces the entry with the same Name and writes the file.
 * IsExactMatchExist rebuilds an entry from the current details and compares it with the stored
 * one.
 */
using System;
using System.IO;
using System.Linq;
using System.Web;
using System.Xml.Linq;
using System.Collections.Generic;

public class XmlSyncInfoPersistor : ISyncInfoPersistor, IDisposable
{
    private const string defaultXmlDocFileName = "ReportSyncInfo.xml";
    #region private
    private XDocument m_xml;
    private XContainer m_xreports;
    private string m_path;
    private string m_fileName;
    private string m_fullPath;

    private XmlSyncInfoPersistor() { }

    #endregion

    #region ctor

    public XmlSyncInfoPersistor(string path) : this(path, defaultXmlDocFileName)
    {
    }

    /// <summary>
    /// The directory must already exist, but the file may be absent and is created on the first
    /// save.
    /// </summary>
    public XmlSyncInfoPersistor(string path, string fileName)
    {
        if (!Directory.Exists(path))
        {
            throw new Exception("Path not valid or does not exist: " + path);
        }

        if (string.IsNullOrEmpty(fileName))
        {
            fileName = XmlSyncInfoPersistor.defaultXmlDocFileName;
        }

        m_fileName = fileName;
        m_path = path;
        // Joined with a backslash, so a path "C:\data" with the default name gives
        // "C:\data\ReportSyncInfo.xml".
        m_fullPath = m_path + "\\" + m_fileName;
        this.Init();
    }

    #endregion

    private void Init()
    {
        if (File.Exists(m_fullPath))
        {
            using (TextReader tr = File.OpenText(m_fullPath))
            {
                m_xml = XDocument.Load(tr);
            }
        }
        else
        {
            m_xml = new XDocument();
        }

        VerifyXmlSchema();
    }

    /// <summary>
    /// Only a document with no root gets the SyncInfo/Reports structure; a loaded root that lacks a
    /// Reports child leaves m_xreports null.
    /// </summary>
    private void VerifyXmlSchema()
    {
        if(m_xml.Root == null)
        {
            m_xml.Add(new XElement("SyncInfo", new XElement("Reports")));
        }
        m_xreports = m_xml.Root.Element("Reports");
    }

    #region ISyncInfoPersistor Members

    public void SaveReport(LocalReportDetails localReport)
    {
        XElement reportXml = SerializeReportDetails(localReport);
        // Removing first keeps at most one Report element per name, so the new entry replaces the
        // old one instead of duplicating it.
        RemoveReport(localReport);// if there's already a report node
        m_xreports.Add(reportXml);
        this.Save();

    }

    /// <summary>
    /// The removal changes only the in-memory tree until Save or Dispose writes the file.
    /// </summary>
    public void RemoveReport(LocalReportDetails localReport)
    {
        XElement oldReportXml = GetReportElement(localReport.ReportNameFromXml);
        if (oldReportXml != null)
        {
            oldReportXml.Remove();
        }
    }

    private XElement SerializeReportDetails(LocalReportDetails localReport)
    {
        XElement sqlNode = null;
        // With no query, sqlNode stays null and the XElement constructor ignores it, so no Script
        // element is written.
        if (localReport.HasSqlQuery)
        {
            sqlNode = new XElement("Script", new XElement("AddedDate", localReport.SqlLastWrite));
        }

        string reportName = localReport.ReportNameFromXml;
        XElement rdlNode = new XElement("Rdl", new XElement("AddedDate", localReport.RdlLastWrite));
        XElement xmlNode = new XElement("MetaData", new XElement("AddedDate", localReport.XmlLastWrite));

        XElement reportNode = new XElement("Report",
            new XAttribute("Name", reportName),
            rdlNode,
            xmlNode,
            sqlNode);

        return reportNode;
    }

    private XElement GetReportElement(string name)
    {
        var selection = from r in m_xreports.Elements("Report")
                        where r.Attribute("Name").Value == name
                        select r;

        if (selection != null && selection.Count() > 0)
        {
            return selection.First();
        }

        return null;
    }

    public bool IsExactMatchExist(LocalReportDetails localReport)
    {
        XElement reportElement = this.GetReportElement(localReport.ReportNameFromXml);
        if (reportElement == null)
        {
            return false;
        }

        var reportXml = SerializeReportDetails(localReport);
        // DeepEquals compares element names, attributes, child order and AddedDate text, so a
        // changed write time or an added or dropped script gives false.
        return XNode.DeepEquals(reportElement, reportXml);


    }

    #endregion

    public void Save()
    {
        m_xml.Save(m_fullPath);
    }

    #region IDisposable Members

    /// <summary>
    /// Disposing writes the whole in-memory document, including removals not yet saved.
    /// </summary>
    public void Dispose()
    {
        this.Save();
    }

    #endregion
}
