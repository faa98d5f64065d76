using System.Collections.Generic;

/// <summary>
/// One item of the report server's catalog: a folder with its children, or a report.
/// </summary>
public class ReportDetails
{
    public enum ReportType { folder, report }

    public List<ReportDetails> m_children = new List<ReportDetails>();
    public string Name;
    public string Path;
    public string Description;
    public bool Hidden;
    public ReportType Type;
}
