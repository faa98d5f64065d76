Imports System.Data.SqlClient
Imports System.IO
Imports System.Web
Imports Xunit

''' <summary>
''' The alert web service (043) answering requests, run by ASP.NET in the site's own application domain as xsp4 runs
''' it, against the engine stand-in on 127.0.0.1:11000.
''' </summary>
Public Class AlertServiceTests

    Public Class SiteHost
        Inherits MarshalByRefObject

        Public Function [Get](ByVal page As String, ByVal query As String) As String
            Using writer As New StringWriter()
                HttpRuntime.ProcessRequest(New Hosting.SimpleWorkerRequest(page, query, writer))
                Return writer.ToString()
            End Using
        End Function
    End Class

    Private Shared site As SiteHost

    Private Shared Function Answer(ByVal method As String, ParamArray ByVal arguments() As String) As String
        If site Is Nothing Then
            Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../043_part/src"))
            File.Copy(GetType(SiteHost).Assembly.Location, Path.Combine(root, "bin", "App.Tests.dll"), True)
            site = CType(Hosting.ApplicationHost.CreateApplicationHost(GetType(SiteHost), "/", root), SiteHost)
        End If
        Dim names() As String = If(method.EndsWith("Email_Format"),
            {"BrilaVik_IP_ADDR", "Source", "Destination", "Subject", "Message", "HtmlMessage"},
            {"BrilaVik_IP_ADDR", "Source", "Device", "Classification", "Info", "State"})
        Dim query As String = String.Join("&", names.Select(Function(n, i) n & "=" & HttpUtility.UrlEncode(arguments(i))))
        Return Xml.Linq.XElement.Parse(site.Get("Service.asmx/" & method, query)).Value
    End Function

    ''' <summary>The recorded value, waiting a few seconds for the engine's row under a loaded machine.</summary>
    Private Shared Function RecordedSoon(ByVal subjectOrFrom As String, ByVal column As String) As Object
        Dim value As Object = Recorded(subjectOrFrom, column)
        For i As Integer = 1 To 20
            If value IsNot Nothing Then Exit For
            Threading.Thread.Sleep(500)
            value = Recorded(subjectOrFrom, column)
        Next
        Return value
    End Function

    Private Shared Function Recorded(ByVal subjectOrFrom As String, ByVal column As String) As Object
        Using connection As New SqlConnection("Data Source=127.0.0.1,1433;Initial Catalog=brilaVik;User ID=sa;Password=sa")
            Using command As New SqlCommand("SELECT " & column & " FROM engine_messages WHERE Subject = @p OR MsgFrom = @p", connection)
                command.Parameters.AddWithValue("@p", subjectOrFrom)
                connection.Open()
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    <Fact>
    Public Sub EmailAlertReachesTheEngine()
        Dim subject As String = "Disk full " & Guid.NewGuid().ToString("N")
        Assert.Equal("0", Answer("BrilaVikWebService_Email_Format", "127.0.0.1", "web form", "admins", subject, "C: at 95%", "<b>C:</b>"))
        Assert.Equal(999998, CInt(RecordedSoon(subject, "ModuleNumber")))
        Assert.Equal("C: at 95%", Recorded(subject, "Body"))
        Assert.Contains("OriginalBody=<b>C:</b>" & vbLf, CStr(Recorded(subject, "Params")))
    End Sub

    <Fact>
    Public Sub IncidentAlertReachesTheEngineWithItsDetails()
        Dim source As String = "monitor " & Guid.NewGuid().ToString("N")
        Assert.Equal("0", Answer("BrilaVikWebService_Incident_Format", "127.0.0.1", source, "host7", "disk", "C: full", "down"))
        Dim params As String = CStr(RecordedSoon(source, "Params"))
        Assert.Contains("ModuleNumber=999998" & vbLf, params)
        Assert.Contains("Device=host7" & vbLf, params)
        Assert.Contains("Classification=disk" & vbLf, params)
        Assert.Contains("Info=C: full" & vbLf, params)
        Assert.Contains("State=down" & vbLf, params)
    End Sub

    <Fact>
    Public Sub MissingArgumentGivesTwoAndUnreachableEngineOne()
        Dim subject As String = "No body " & Guid.NewGuid().ToString("N")
        Assert.Equal("2", Answer("BrilaVikWebService_Email_Format", "127.0.0.1", "web form", "admins", subject, "", ""))
        Assert.Equal("2", Answer("BrilaVikWebService_Incident_Format", "127.0.0.1", "", "host7", "disk", "full", "down"))
        Assert.Null(Recorded(subject, "Number"))
        Assert.Equal("1", Answer("BrilaVikWebService_Incident_Format", "127.0.0.2", "monitor", "host7", "disk", "full", "down"))
    End Sub
End Class
