// Stand-in for Microsoft.Reporting.WebForms (ReportViewer for ASP.NET) in remote mode: the report is
// rendered by the report server (URL access, rs:Command=Render) and its HTML shown in the page.
using System;
using System.Net;
using System.Security.Principal;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Microsoft.Reporting.WebForms
{
    public enum ProcessingMode { Local, Remote }

    public interface IReportServerCredentials
    {
        WindowsIdentity ImpersonationUser { get; }
        ICredentials NetworkCredentials { get; }
        bool GetFormsCredentials(out Cookie authCookie, out string userName, out string password, out string authority);
    }

    public class ServerReport
    {
        public Uri ReportServerUrl { get; set; }
        public IReportServerCredentials ReportServerCredentials { get; set; }
        public string ReportPath { get; set; }
        /// <summary>The report as the server last rendered it.</summary>
        internal string RenderedHtml { get; private set; }

        /// <summary>Has the server render the report anew.</summary>
        public void Refresh()
        {
            using (WebClient client = new WebClient())
            {
                client.Encoding = System.Text.Encoding.UTF8;
                if (ReportServerCredentials != null)
                {
                    client.Credentials = ReportServerCredentials.NetworkCredentials;
                }
                RenderedHtml = client.DownloadString(ReportServerUrl + "?" + Uri.EscapeDataString(ReportPath).Replace("%2F", "/") + "&rs:Command=Render&rs:Format=HTML4.0");
            }
        }
    }

    public class ReportViewer : WebControl
    {
        private ServerReport serverReport = new ServerReport();

        public ReportViewer() : base(HtmlTextWriterTag.Div) { }

        public ProcessingMode ProcessingMode { get; set; }
        public ServerReport ServerReport { get { return serverReport; } }
        public bool ShowReportBody { get; set; } = true;

        public void Reset()
        {
            serverReport = new ServerReport();
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            if (ShowReportBody && serverReport.RenderedHtml != null)
            {
                writer.Write(serverReport.RenderedHtml);
            }
        }
    }
}
