using System;
using System.Net;
using System.Security.Principal;
using Microsoft.Reporting.WebForms;

/// <summary>
/// The report server's account, handed to the ReportViewer as network credentials.
/// </summary>
[Serializable]
public class ReportServerCredentials : IReportServerCredentials
{
    private readonly string m_user;
    private readonly string m_password;
    private readonly string m_domain;

    public ReportServerCredentials(string user, string password, string domain)
    {
        m_user = user;
        m_password = password;
        m_domain = domain;
    }

    public WindowsIdentity ImpersonationUser { get { return null; } }

    public ICredentials NetworkCredentials { get { return new NetworkCredential(m_user, m_password, m_domain); } }

    public bool GetFormsCredentials(out Cookie authCookie, out string userName, out string password, out string authority)
    {
        authCookie = null;
        userName = password = authority = null;
        return false;
    }
}
