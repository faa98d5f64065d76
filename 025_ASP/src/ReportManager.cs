using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Web;
using System.Xml.Linq;

/// <summary>
/// The report server's catalog and the site's own report definitions (the Reports folder). The server's
/// address and account come with the site's configuration (ReportServerUrl, ReportServerUser,
/// ReportServerPw, ReportServerDomain); it is asked by URL: "?/path&amp;rs:Command=ListChildren" lists a
/// folder, "?/path&amp;rs:Command=CreateReport" puts a definition.
/// </summary>
public class ReportManager
{
    public ReportManager()
    {
        foreach (eyeShareService.DataEntities.dsSettings.SettingsRow setting in ServicesGateway.eyeShareServiceGateway.FillSettingsData().Settings)
        {
            switch (setting.Name)
            {
                case "ReportServerUrl": ReportServerUrl = setting.Value; break;
                case "ReportServerUser": ReportServerUser = setting.Value; break;
                case "ReportServerPassword": ReportServerPw = setting.Value; break;
                case "ReportServerDomain": ReportServerDomain = setting.Value; break;
            }
        }
        LocalReportsPath = Path.Combine(HttpRuntime.AppDomainAppPath, "Reports");
    }

    public string ReportServerUrl { get; private set; }
    public string ReportServerUser { get; private set; }
    public string ReportServerPw { get; private set; }
    public string ReportServerDomain { get; private set; }
    public string LocalReportsPath { get; private set; }

    private WebClient CreateClient()
    {
        WebClient client = new WebClient();
        client.Credentials = new NetworkCredential(ReportServerUser, ReportServerPw, ReportServerDomain);
        client.Encoding = System.Text.Encoding.UTF8;
        return client;
    }

    private string CommandUrl(string path, string command)
    {
        return ReportServerUrl + "?" + Uri.EscapeDataString(path).Replace("%2F", "/") + "&rs:Command=" + command;
    }

    /// <summary>
    /// The folder at "/" + root (the whole catalog when root is null), with its children, and theirs when
    /// recursive; null when there is no such folder.
    /// </summary>
    public ReportDetails GetReportTree(bool recursive, string root)
    {
        string path = root == null ? "/" : "/" + root;
        XElement folder;
        try
        {
            using (WebClient client = CreateClient())
            {
                folder = XElement.Parse(client.DownloadString(CommandUrl(path, "ListChildren")));
            }
        }
        catch (WebException exc)
        {
            HttpWebResponse response = exc.Response as HttpWebResponse;
            if (response != null && response.StatusCode == HttpStatusCode.NotFound)
            {
                return null;
            }
            throw;
        }
        return ToReportDetails(folder, recursive);
    }

    private static ReportDetails ToReportDetails(XElement item, bool recursive)
    {
        ReportDetails details = new ReportDetails();
        details.Name = (string)item.Attribute("Name");
        details.Path = (string)item.Attribute("Path");
        details.Description = (string)item.Attribute("Description");
        details.Hidden = (bool?)item.Attribute("Hidden") ?? false;
        details.Type = item.Name.LocalName == "Folder" ? ReportDetails.ReportType.folder : ReportDetails.ReportType.report;
        foreach (XElement child in item.Elements())
        {
            ReportDetails childDetails = ToReportDetails(child, recursive);
            if (!recursive)
            {
                childDetails.m_children.Clear();
            }
            details.m_children.Add(childDetails);
        }
        return details;
    }

    /// <summary>
    /// Every report definition under the Reports folder.
    /// </summary>
    public List<LocalReportDetails> GetLocalReports()
    {
        List<LocalReportDetails> reports = new List<LocalReportDetails>();
        if (Directory.Exists(LocalReportsPath))
        {
            foreach (string rdl in Directory.GetFiles(LocalReportsPath, "*.rdl", SearchOption.AllDirectories))
            {
                reports.Add(new LocalReportDetails(LocalReportsPath, rdl));
            }
        }
        return reports;
    }

    /// <summary>
    /// Puts the definition on the report server under its full path, with its description, replacing one
    /// that is there.
    /// </summary>
    public void UploadReport(LocalReportDetails localReport)
    {
        using (WebClient client = CreateClient())
        {
            string url = CommandUrl(localReport.FullPath, "CreateReport");
            if (localReport.Description != null)
            {
                url += "&rs:Description=" + Uri.EscapeDataString(localReport.Description);
            }
            client.UploadData(url, "PUT", File.ReadAllBytes(localReport.RdlFile));
        }
    }
}
