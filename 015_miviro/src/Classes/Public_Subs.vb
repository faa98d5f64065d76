Imports System.Data.SqlClient
Imports System.Threading
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("miviro.Tests")>


Namespace eyeShare.Classes

    ''' <summary>The console's globals and shared helpers, written from their callers.</summary>
    Public Module Public_Subs

        Public Enum Log_Level
            User_Errors = 2
        End Enum

        ''' <summary>The engine's system settings (TBL_Settings rows), one field per row name.</summary>
        Public Class SystemSettings
            Public _Page, _CheckForUpdates, _DefaultPlatform, _ManagementRulePropertyColor As String
            Public _ActiveDirectoryAdministrator, _ActiveDirectoryAuthentication, _ActiveDirectoryConnectionStatus, _ActiveDirectoryDomain As String
            Public _ActiveDirectoryEmployeeNumber, _ActiveDirectoryGroups, _ActiveDirectoryImport, _ActiveDirectoryImportDescription As String
            Public _ActiveDirectoryImportEmail, _ActiveDirectoryImportEvery, _ActiveDirectoryImportHomePhone, _ActiveDirectoryImportMobile As String
            Public _ActiveDirectoryImportOffice, _ActiveDirectoryImportOfficePhone, _ActiveDirectoryImportTime, _ActiveDirectoryOus As String
            Public _ActiveDirectoryPassword, _ActiveDirectoryRestriction, _ActiveDirectoryServerIP As String
            Public _DefaultUExecutionPassword, _DefaultUExecutionUserName, _DefaultWExecutionDomain, _DefaultWExecutionPassword, _DefaultWExecutionUserName As String
            Public _ModuleMsgDown, _ModuleMsgUP, _ModuleUpTime, _ServerMaxAlert, _ServerMsgDown, _ServerMsgUp, _ServerReportUpTime, _ServerUpTime As String
            Public _ReportServerDomain, _ReportServerInstance, _ReportServerPassword, _ReportServerUrl, _ReportServerUser As String
            Public _SelectVoice, _VoiceList, _VoiceSpeed, _VoiceVolume As String
            Public _UpdatePhoneNumber, _UpdatePhoneNumberType, _UpdateSMSNumber, _eyeShareReportServerBaseUrl, _ralroVikBaseUrl As String
        End Class

        ''' <summary>An incident as the dialogs look it up by number.</summary>
        Public Class IncidentLoader
            Public Name, Classification As String
            Public Number, Type, ObjectNumber, ClassNumber As Integer
            Public IsProblem As Boolean
        End Class

        ' The database the engine names; files that import DashboardDataProvider's members read the same value as its
        ' ConnectionString, so both names are one.
        Public Property connectionstring As String
            Get
                Return eyeShareDAL.DashboardDataProvider.ConnectionString
            End Get
            Set(value As String)
                eyeShareDAL.DashboardDataProvider.ConnectionString = value
            End Set
        End Property
        Public engineInstance As EngineProxy.EngineServiceProxy
        Public eyeShareSettings As New SystemSettings
        Public Recover_ENCR As New EyeShare_Encr.EyeShare_Encr
        Public ActiveDirectoryConnection As New eyeShareActiveDirectory.ActiveDirectory
        Public OUList As New ArrayList
        Public InstallationPath As String = ""

        Public LoggedInUserNumber, LoggedInUserRule, LoggedInUserSiteNumber, userrolenumber As Integer
        Public LoggedInUserName, userfirstname, userlastname, userrolename As String
        Public productkey As String = ""
        Public LicenseMode As String = ""
        Public LicenseInstalled, eyeShareFreeEdition, TutorialsShow, ViewAllIncidents As Boolean
        ' Server.ServerCommunicateion reaches the engine only while this is on; the dashboard's refresh turns it off
        ' when the engine fails and back on when it answers again.
        Public ServerKeepAlive As Boolean = True
        Public BottomPanelView As Boolean = True
        Public eyeShareServerIP As String = ""
        Public eyeShareServerPort As String = "11000"
        Public ServerAliveCounter, SystemTimer, qmsgr As Integer
        Public MaxSessions As Integer = 1
        Public DashboardID As String = Guid.NewGuid().ToString()
        Public BuildNumber As String = Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        Public EmailModuleExist, SMSModuleExist, VoiceModuleExist As Boolean
        Public NewObjectName As String = ""
        Public pvalueup, pvaluedown, pvaluewarning As String

        Public LoaderForm As Loader
        Public DashboardForm As DashboardPage
        Public Management As MainManagement
        Public NotificationResult As Integer
        Public FormBackColor1 As Color = Color.FromArgb(64, 64, 64)
        Public FormBackColor2 As Color = Color.Black
        Public ManagementTopColor As Color = Color.FromArgb(64, 64, 64)
        Public ManagementButtomColor As Color = Color.Black
        Public ManagementTextColor As Color = Color.White
        Public ScreenResolutionX As Integer = Screen.PrimaryScreen.Bounds.Width
        ' Off-screen trees that hold copies of the management's workflow and active-log branches for the dialogs.
        Public WorkflowTree As New Infragistics.Win.UltraWinTree.UltraTree
        Public ActiveLogsTree As New Infragistics.Win.UltraWinTree.UltraTree

        Public ServerDateTime As Date = Date.UtcNow
        Public DisplayServerDateTime As String
        Public UserTimeZone As TimeZoneInfo = TimeZoneInfo.Local
        Public UserTimeZoneID As String = TimeZoneInfo.Local.Id
        Public DashboardColumnItemList As New Dictionary(Of String, ColumnItem)
        Public DashboardSeveritiesNames As New Dictionary(Of Integer, String)
        Public DashboardSeveritiesColor1 As New Dictionary(Of Integer, String)
        Public DashboardSeveritiesColor2 As New Dictionary(Of Integer, String)
        Public GlobalParameters As New Dictionary(Of String, Integer)
        Public SiteDictionary As New Dictionary(Of Integer, String)
        Public LogsCategories As New Dictionary(Of Integer, String)
        Public LogsCategoriesBack As New Dictionary(Of String, Integer)
        Public WorkflowFolders As New Dictionary(Of Integer, String)
        Public WorkflowFoldersBack As New Dictionary(Of String, Integer)
        Public EventLogNames As New Dictionary(Of Integer, String)
        Public EventLogNumbers As New Dictionary(Of String, Integer)
        Public Platforms As New Dictionary(Of Integer, String)
        Public IncidentListLoader As New Dictionary(Of Integer, IncidentLoader)
        Public IncidentListLock As New ReaderWriterLockSlim
        Public CleanDate As Date = Date.MinValue

        ' The same values under the other spelling of the product's name.
        Public Property brilaVikSettings As SystemSettings
            Get
                Return eyeShareSettings
            End Get
            Set(value As SystemSettings)
                eyeShareSettings = value
            End Set
        End Property
        Public Property brilaVikServerIP As String
            Get
                Return eyeShareServerIP
            End Get
            Set(value As String)
                eyeShareServerIP = value
            End Set
        End Property
        Public Property brilaVikFreeEdition As Boolean
            Get
                Return eyeShareFreeEdition
            End Get
            Set(value As Boolean)
                eyeShareFreeEdition = value
            End Set
        End Property

        ''' <summary>Appends a line to Logs\miviro.log beside the program.</summary>
        Public Sub writelog(ByVal level As Integer, ByVal text As String)
            Try
                Dim folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logs")
                IO.Directory.CreateDirectory(folder)
                IO.File.AppendAllText(IO.Path.Combine(folder, "miviro.log"), Now.ToString("s") & " " & level & " " & text & Environment.NewLine)
            Catch
            End Try
        End Sub

        ''' <summary>Doubles single quotes for a SQL text literal.</summary>
        Public Function cont(ByVal s As Object) As String
            If s Is Nothing OrElse IsDBNull(s) Then Return ""
            Return CStr(s).Replace("'", "''")
        End Function

        Public Sub GetInstallationPath()
            InstallationPath = AppDomain.CurrentDomain.BaseDirectory
        End Sub

        ''' <summary>Reads TBL_Settings into eyeShareSettings, each row into the field of its name; then the incidents (ReloadIncidents), as each login does.</summary>
        Public Sub ReadSystemSettings()
            Dim renamed As New Dictionary(Of String, String) From {{"ServerUpMsg", "ServerMsgUp"}, {"ServerDownMsg", "ServerMsgDown"}, {"ModuleUpMsg", "ModuleMsgUP"}, {"ModuleDownMsg", "ModuleMsgDown"}}
            Try
                Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("SELECT Name, Value FROM TBL_Settings", conn)
                    conn.Open()
                    Using rd As SqlDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            Dim name As String = CStr(rd("Name"))
                            If renamed.ContainsKey(name) Then name = renamed(name)
                            Dim field = GetType(SystemSettings).GetField("_" & name)
                            If field IsNot Nothing Then field.SetValue(eyeShareSettings, If(IsDBNull(rd("Value")), "", CStr(rd("Value"))))
                        End While
                    End Using
                End Using
            Catch ex As Exception
                writelog(2, "Unable to read system settings " & ex.Message)
            End Try
            ReloadIncidents()
        End Sub

        ''' <summary>Reloads IncidentListLoader from the Incidents table.</summary>
        Public Sub ReloadIncidents()
            IncidentListLock.EnterWriteLock()
            Try
                IncidentListLoader.Clear()
                Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("SELECT Number, Object_Name, Object_Type, Class_Name, Host_number, Class_number, IsProblem FROM Incidents", conn)
                    conn.Open()
                    Using rd As SqlDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            IncidentListLoader(rd("Number")) = New IncidentLoader With {.Number = rd("Number"), .Name = rd("Object_Name").ToString(), .Type = Val(rd("Object_Type").ToString()),
                                .Classification = rd("Class_Name").ToString(), .ObjectNumber = Val(rd("Host_number").ToString()),
                                .ClassNumber = Val(rd("Class_number").ToString()), .IsProblem = rd("IsProblem").ToString() = "True" OrElse rd("IsProblem").ToString() = "1"}
                        End While
                    End Using
                End Using
            Catch ex As Exception
                writelog(2, "Unable to load incidents " & ex.Message)
            Finally
                IncidentListLock.ExitWriteLock()
            End Try
        End Sub

        ''' <summary>True once the engine has run a workflow for the event (its workflowmanager row, whose state the caller reads).</summary>
        Public Function WorkflowRunning(ByVal ev As Object) As Boolean
            Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("SELECT COUNT(*) FROM workflowmanager WHERE EventNumber = @ev", conn)
                cmd.Parameters.AddWithValue("@ev", ev)
                conn.Open()
                Return CInt(cmd.ExecuteScalar()) > 0
            End Using
        End Function

        ''' <summary>Notes which message modules exist (types 1 email, 2 SMS, 3 caller).</summary>
        Public Sub SearchExitingModules()
            EmailModuleExist = False : SMSModuleExist = False : VoiceModuleExist = False
            Try
                Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("SELECT DISTINCT mtype FROM modules", conn)
                    conn.Open()
                    Using rd As SqlDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            Select Case Val(rd(0).ToString())
                                Case 1 : EmailModuleExist = True
                                Case 2 : SMSModuleExist = True
                                Case 3 : VoiceModuleExist = True
                            End Select
                        End While
                    End Using
                End Using
            Catch ex As Exception
                writelog(2, "Unable to read modules " & ex.Message)
            End Try
        End Sub

        Public Function get_time_stamp() As String
            Return Now.ToString("yyyyMMddHHmmssfff")
        End Function

        ''' <summary>The product key with all but its first and last four characters hidden.</summary>
        Public Function GetMaskProductKey() As String
            If productkey Is Nothing OrElse productkey.Length <= 8 Then Return productkey
            Return productkey.Substring(0, 4) & New String("*"c, productkey.Length - 8) & productkey.Substring(productkey.Length - 4)
        End Function

        Public Function UserNameLabel() As String
            Return Trim(userfirstname & " " & userlastname)
        End Function

        ''' <summary>Text for a span of seconds: "1d 02:03:04", or "1d 2h 3m" in the short format.</summary>
        Public Function SecondsToText(ByVal Seconds As Integer, ByVal Format As Integer) As String
            Dim span As TimeSpan = TimeSpan.FromSeconds(Seconds)
            If Format = Enumerations.TextFormats.Short Then Return If(span.Days > 0, span.Days & "d ", "") & span.Hours & "h " & span.Minutes & "m"
            Return If(span.Days > 0, span.Days & "d ", "") & span.ToString("hh\:mm\:ss")
        End Function

    End Module

    Public Class Enumerations
        Public Enum TextFormats
            [Long] = 1
            [Short] = 2
        End Enum
    End Class

End Namespace
