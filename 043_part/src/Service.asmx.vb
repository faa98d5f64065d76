Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Globalization
Imports brilaVik.Logger
Imports System.Text
Imports System.Web
Imports ModuleComm.Commons.DataContracts

''' <summary>
''' Web service with two GET/JSON methods. Each one checks its inputs, builds a key/value message
''' and sends it to the brilaVik server through a module proxy.
''' </summary>
<System.Web.Services.WebService(Namespace:="http://BrilaVikWebService.Mydomain.com/")> _
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Service
    Inherits System.Web.Services.WebService
    ''' <summary>
    ''' Version string written to the log at the start of each call to either web method.
    ''' </summary>
    Public BuildNumber As String = "3.6"
    ''' <summary>
    ''' Filled by GetInstallationPath from the registry. It stays empty when the registry key cannot
    ''' be opened.
    ''' </summary>
    Private InstallationPath As String = ""
    <WebMethod()>
    <Script.Services.ScriptMethod(UseHttpGet:=True, ResponseFormat:=Script.Services.ResponseFormat.Json)>
    Public Function BrilaVikWebService_Email_Format(ByVal BrilaVik_IP_ADDR As String, ByVal Source As String, ByVal Destination As String, ByVal Subject As String, ByVal Message As String, ByVal HtmlMessage As String) As String
        GetInstallationPath()

        Dim sb As New StringBuilder()

        sb.AppendLine("Request start:")
        ' Header names are compared without regard to case, so Authorization and Cookie values are
        ' masked as *** however they are capitalised.
        For Each key As String In HttpContext.Current.Request.Headers.Keys
            If String.Equals(key, "Authorization", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(key, "Cookie", StringComparison.OrdinalIgnoreCase) Then
                sb.AppendLine(String.Format("[{0}] - {1}]", key, "***"))
            Else
                sb.AppendLine(String.Format("[{0}] - {1}]", key, HttpContext.Current.Request.Headers(key)))
            End If
        Next

        writelog(2, sb.ToString())

        sb = New StringBuilder()
        sb.AppendLine("Parameters:")
        sb.AppendLine(String.Format("IP : {0}", BrilaVik_IP_ADDR))
        sb.AppendLine(String.Format("Source: {0}", Source))
        sb.AppendLine(String.Format("Destination : {0}", Destination))
        sb.AppendLine(String.Format("Subject : {0}", Subject))
        sb.AppendLine(String.Format("Message : {0}", Message))
        sb.AppendLine(String.Format("HtmlMessage : {0}", HtmlMessage))

        writelog(2, sb.ToString())

        ' MSGReceived is the outgoing message. BrilaVik_MSGTOSND starts empty so that a failed
        ' send still leaves a dictionary to test for "ok".
        Dim MSGReceived As New Dictionary(Of System.String, System.String)
        Dim BrilaVik_MSGTOSND As New Dictionary(Of System.String, System.String)

        writelog(1, "Version " + BuildNumber)

        ' Fields are stored before the checks, but nothing is sent unless every check below
        ' passes.
        MSGReceived("GAASIPAddress") = BrilaVik_IP_ADDR
        MSGReceived("From") = Source
        MSGReceived("To") = Destination
        MSGReceived("Subject") = Subject
        MSGReceived("Body") = Message
        MSGReceived("OriginalBody") = HtmlMessage

        ' Checks run in order and stop at the first empty field; HtmlMessage is not checked. The
        ' Integer 2 is converted to the String "2" because the function returns a String.
        If BrilaVik_IP_ADDR = "" Then
            writelog(1, "Missing brilaVik server IP address")
            Return 2
        ElseIf Source = "" Then
            writelog(1, "Missing source")
            Return 2
        ElseIf Destination = "" Then
            writelog(1, "Missing destination")
            Return 2
        ElseIf Subject = "" Then
            writelog(1, "Missing subject")
            Return 2
        ElseIf Message = "" Then
            writelog(1, "Missing Message")
            Return 2
        End If

        ' Marks the message as outbound and stamps it with the local date and time. The date
        ' layout comes from dateformat, for example MM/dd/yyyy on a US-style culture.
        MSGReceived("ReplayMode") = "SendingToServer"
        MSGReceived("Date") = Format(Date.Parse(CStr(Now)), dateformat())
        MSGReceived("Time") = Format(Date.Parse(CStr(Now)), "HH:mm:ss")
        MSGReceived("ModuleNumber") = "999998"
        ' The Catch below handles any exception from connecting or from Init. BrilaVik_MSGTOSND
        ' then stays empty, so the method returns 1.
        Try
            Dim Server As ModuleProxy.ModuleServiceProxy = GetServer(BrilaVik_IP_ADDR, "11000")
            If Server Is Nothing Then
                System.Console.WriteLine("Error unable to communicate with brilaVik server")
                writelog(1, "Unable to communicate with brilaVik server " & Err.Description)
            Else
                Dim data = New InitData()
                data.SetDictionary(MSGReceived)
                ' The Finally block closes the channel even when Init throws, so the connection is
                ' released before the outer Catch logs the error.
                Try
                    BrilaVik_MSGTOSND = Server.Init(data)
                Finally
                    writelog(2, "Channel closing...")
                    Server.Close()
                    writelog(2, "Channel closed")
                End Try
            End If
        Catch
            writelog(1, "Unable to communicate with brilaVik server " & Err.Description)
        End Try

        ' Success depends only on the reply containing an "ok" key; its value is never read.
        If BrilaVik_MSGTOSND.ContainsKey("ok") Then
            writelog(1, "Alert sent")
            writelog(1, "IPAddr: " & BrilaVik_IP_ADDR)
            writelog(1, "Source: " & Source)
            writelog(1, "Destination: " & Destination)
            writelog(1, "Subject: " & Subject)
            writelog(1, "Message: " & Message)
            Return 0
        End If
        writelog(1, "Unable to communicate with BrilaVik server")
        Return 1
    End Function
    ''' <summary>
    ''' Follows the same flow as the email method, but only the IP address and Source are required,
    ''' so Device, Classification, Info and State may be empty. Success details are logged at level
    ''' 2 here.
    ''' </summary>
    <WebMethod()>
    <Script.Services.ScriptMethod(UseHttpGet:=True, ResponseFormat:=Script.Services.ResponseFormat.Json)>
    Public Function BrilaVikWebService_Incident_Format(ByVal BrilaVik_IP_ADDR As String, ByVal Source As String, ByVal Device As String, ByVal Classification As String,
                                      ByVal Info As String, ByVal State As String) As String
        GetInstallationPath()

        Dim MSGReceived As New Dictionary(Of System.String, System.String)
        Dim BrilaVik_MSGTOSND As New Dictionary(Of System.String, System.String)

        writelog(1, "Version " + BuildNumber)

        MSGReceived("GAASIPAddress") = BrilaVik_IP_ADDR
        MSGReceived("From") = Source
        MSGReceived("Device") = Device
        MSGReceived("Classification") = Classification
        MSGReceived("Info") = Info
        MSGReceived("State") = State

        If BrilaVik_IP_ADDR = "" Then
            writelog(1, "Missing brilaVik Server IP address")
            Return 2
        ElseIf Source = "" Then
            writelog(1, "Missing source")
            Return 2
        End If

        MSGReceived("ReplayMode") = "SendingToServer"
        MSGReceived("Date") = Format(Date.Parse(CStr(Now)), dateformat())
        MSGReceived("Time") = Format(Date.Parse(CStr(Now)), "HH:mm:ss")
        MSGReceived("ModuleNumber") = "999998"
        Try
            Dim Server As ModuleProxy.ModuleServiceProxy = GetServer(BrilaVik_IP_ADDR, "11000")
            If Server Is Nothing Then
                System.Console.WriteLine("Error unable to communicate with brilaVik server")
                writelog(1, "Unable to communicate with brilaVik server " & Err.Description)
            Else
                Dim data = New InitData()
                data.SetDictionary(MSGReceived)
                Try
                    BrilaVik_MSGTOSND = Server.Init(data)
                Finally
                    writelog(2, "Channel closing...")
                    Server.Close()
                    writelog(2, "Channel closed")
                End Try
            End If
        Catch
            ' Unlike the email method, this log line leaves out the exception description.
            writelog(2, "Unable to communicate with brilaVik server")
        End Try

        If BrilaVik_MSGTOSND.ContainsKey("ok") Then
            writelog(2, "Alert sent")
            writelog(2, "IPAddr: " & BrilaVik_IP_ADDR)
            writelog(2, "Source: " & Source)
            Return 0
        End If
        writelog(1, "Unable to communicate with brilaVik server")
        Return 1
    End Function

    ''' <summary>
    ''' Asks the proxy factory for a service at the given address and port and registers
    ''' ReadCallback as the server callback. It returns the proxy, or Nothing when the factory gives
    ''' none.
    ''' </summary>
    Public Function GetServer(ByVal IPAddress As String, ByVal Port As String) As ModuleProxy.ModuleServiceProxy
        Dim server As ModuleProxy.ModuleServiceProxy = ModuleProxy.ModuleProxy.GetModuleService(IPAddress, Port, "", New ModuleProxy.ServerCallbackMethod(AddressOf AsynchronousSocketListener.ReadCallback))
        If server IsNot Nothing Then
            Return server
        End If
        Return Nothing
    End Function
    ' this function gets the date layout according to the server international settings
    Public Function dateformat() As String
        ' Picks a fixed layout from the first letter of the culture's short date pattern. For
        ' example, en-US "M/d/yyyy" starts with m and gives "MM/dd/yyyy", and fr-FR "dd/MM/yyyy"
        ' starts with d and gives "dd/MM/yyyy". Any other first letter returns Nothing.
        Dim ci As CultureInfo = New CultureInfo(CultureInfo.CurrentCulture.ToString())
        If LCase(Mid(ci.DateTimeFormat.ShortDatePattern.ToString(), 1, 1)) = "m" Then
            Return "MM/dd/yyyy"
        End If
        If LCase(Mid(ci.DateTimeFormat.ShortDatePattern.ToString(), 1, 1)) = "d" Then
            Return "dd/MM/yyyy"
        End If
        If LCase(Mid(ci.DateTimeFormat.ShortDatePattern.ToString(), 1, 1)) = "y" Then
            Return "yyyy/MM/dd"
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads the InstallationPath value from HKLM\SOFTWARE\brilaVik, opened for writing, and adds
    ''' the web service folder to it. Any failure, such as a missing key, is swallowed and the field
    ''' keeps its previous value.
    ''' </summary>
    Public Sub GetInstallationPath()
        Try
            Dim MyRegKey As Microsoft.Win32.RegistryKey
            MyRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik", True)
            InstallationPath = MyRegKey.GetValue("InstallationPath") + "\brilaVik Web Service\"
            MyRegKey.Close()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Passes the level and message on to TextLogger and discards any exception it raises, so a
    ''' logging failure cannot end a request.
    ''' </summary>
    Public Sub writelog(ByVal LogType As Integer, ByVal LogMessage As String)
        Try
            brilaVik.Logger.TextLogger.Append(LogType, LogMessage)
        Catch
        End Try
        Return
    End Sub
End Class
