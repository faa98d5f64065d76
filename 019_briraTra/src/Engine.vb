' Polls the alert source through one shared connector and forwards each open alert to the server
' channel. timer3 first checks that the connection settings are present. It then either removes
' the connector when the registry flag asks for it, or makes sure the connector has been
' initialized and created, tracked by SCConnected, before it fetches alerts. Each alert is wrapped
' in its own dictionary and sent while holding ChannelLock. TotalIncoming keeps the last alert
' count or "Error" as a status value, and ErrorCounter counts failed fetches before a reconnect is
' forced.
Imports System
Imports System.Threading
Imports System.ServiceProcess
Imports System.Timers
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.String
Imports System.Security.Cryptography
Imports System.Math
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.Security.Cryptography.X509Certificates

Module Engine
    ''' <summary>
    ''' One connector instance is kept for the life of the process, so a later poll can reuse what
    ''' an earlier poll initialized and created.
    ''' </summary>
    Public MyConnector As New SCOM
    ''' <summary>
    ''' Counts fetches that returned Nothing. It is reset only after it passes 2, not after a
    ''' successful fetch.
    ''' </summary>
    Public ErrorCounter As Integer = 0

    ''' <summary>
    ''' Runs on each tick of the polling timer in Form1. Any exception is caught at the bottom and
    ''' logged, so the next tick simply tries again.
    ''' </summary>
    Sub timer3() 'Polling
        Try
            Dim SCOMMessage As String = ""
            Dim SCOMtxt As String

            Dim AllSCOMtxt As List(Of String)

            Dim ResponseMessage As String
            Dim ModuleInfoDictionaryTemp As Dictionary(Of String, String)

            ' Server and UserName are trimmed before the check, so whitespace-only values count as
            ' empty; Password is not trimmed. If Server or UserName is Nothing, Trim throws and
            ' the outer Catch logs it.
            If (ModuleInfoDictionary.ContainsKey("GAASIPAddress")) AndAlso (String.IsNullOrEmpty(Server.Trim) = False) AndAlso (String.IsNullOrEmpty(UserName.Trim) = False) _
                AndAlso (String.IsNullOrEmpty(Password) = False) Then
                ' While the registry flag is set, each poll initializes and removes the connector
                ' and fetches no alerts.
                If (CheckConnectorRemove = True) Then
                    If (MyConnector.OpsMgrinitialize(Domain, UserName, Password, Server, SCOMMessage)) Then
                        If (MyConnector.OpsMgrRemove(SCOMMessage)) Then
                            writelog(2, "Microsoft Operations Manager " & SCOMMessage)
                        End If
                    Else
                        TotalIncoming = "Error"
                        writelog(2, SCOMMessage)
                    End If
                Else
                    ' SCConnected makes OpsMgrCreate run only until it succeeds. It is cleared
                    ' again after repeated empty fetches, so the next poll initializes and creates
                    ' the connector again.
                    If Not SCConnected Then
                        If (MyConnector.OpsMgrinitialize(Domain, UserName, Password, Server, SCOMMessage)) Then
                            If (MyConnector.OpsMgrCreate(SCOMMessage)) Then
                                SCConnected = True
                                writelog(2, "Microsoft Operations Manager " & SCOMMessage)
                            Else
                                TotalIncoming = "Error"
                                writelog(2, SCOMMessage)
                            End If
                        Else
                            TotalIncoming = "Error"
                            writelog(2, SCOMMessage)
                        End If
                    End If

                    AllSCOMtxt = New List(Of String)

                    ' PollingMode 0 fetches open alerts only. Any other value fetches alerts by
                    ' CustomFieldName and passes that list to GetRecovery, whose result is the
                    ' list used below.
                    If (PollingMode = 0) Then 'Use pulling
                        writelog(2, "Sending polling get command")
                        AllSCOMtxt = MyConnector.GetOpenAlerts
                    Else 'Use interval
                        writelog(2, "Sending Interval get command")
                        AllSCOMtxt = MyConnector.GetOpenAlerts2(CustomFieldName)
                        AllSCOMtxt = MyConnector.GetRecovery(CustomFieldName, AllSCOMtxt)
                    End If

                    If AllSCOMtxt Is Nothing Then
                        ErrorCounter = ErrorCounter + 1
                        TotalIncoming = "Error"
                        writelog(2, "Result count = Nothing")
                        ' Example: three polls that return Nothing raise the counter to 3. It is
                        ' then zeroed and SCConnected is cleared, so the fourth poll initializes
                        ' and creates the connector again.
                        If ErrorCounter > 2 Then
                            ErrorCounter = 0
                            SCConnected = False
                        End If
                    Else
                        writelog(2, "Result count = " & AllSCOMtxt.Count.ToString)
                        TotalIncoming = AllSCOMtxt.Count.ToString

                        For Each SCOMtxt In AllSCOMtxt 'Loop through all alerts
                            ResponseMessage = ""

                            ' A new dictionary is built for each alert because it is handed to the
                            ' server call inside a SerializableDictionary.
                            ModuleInfoDictionaryTemp = New Dictionary(Of String, String)

                            ModuleInfoDictionaryTemp("ModuleNumber") = ModuleInfoDictionary("ModuleNumber")
                            ModuleInfoDictionaryTemp("ModuleNumber") = ModuleInfoDictionary("ModuleNumber")
                            ModuleInfoDictionaryTemp("ReplayMode") = "SendingToServer"
                            ModuleInfoDictionaryTemp("Body") = SCOMtxt

                            writelog(2, "Incoming Alert ")
                            writelog(2, SCOMtxt)
                            writelog(2, "")
                            ' Other threads use the same server channel. A failed send is logged
                            ' and skipped, so the remaining alerts are still sent.
                            Try
                                ' Other threads use the same server channel. A failed send is
                                ' logged and skipped so the remaining alerts are still sent.
                                SyncLock ChannelLock 'Lock so only one thread has access
                                    ResponseMessage = AsynchronousSocketListener.BrilaVikServer.DoActionCallback(New ModuleComm.Commons.DataContracts.SerializableDictionary(ModuleInfoDictionaryTemp))
                                End SyncLock
                            Catch
                                writelog(2, "Unable to send alert to server " & Err.Description)
                            End Try
                        Next
                    End If

                End If
            End If

        Catch
            writelog(2, "Unable to connect/retrive message from operation manager " & Err.Description)
        End Try

    End Sub

End Module
