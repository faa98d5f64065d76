' Holds the settings and status that Engine and Form1 share as module-level fields, plus helpers
' that read the machine registry and write the log. Server, Domain, UserName, Password,
' PollingMode, CustomFieldName and ModuleInfoDictionary are read by timer3 but are not assigned in
' this module. ChannelLock is the one object that every sender locks on before using the server
' channel.
Imports System
Imports System.ServiceProcess
Imports System.Timers
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.String
Imports System.Security.Cryptography
Imports System.Math
Imports System.Net.Sockets
Imports Microsoft.Win32

Module brilaVikSystemCenterServer
    Public BuildNumber As String = "3.6"

    Public Server As String
    Public Domain As String
    Public UserName As String
    Public Password As String
    Public PollingMode As Integer
    Public PollingInterval As Integer = 0
    Public ModuleInfoDictionary As New Dictionary(Of String, String)
    ''' <summary>
    ''' Send alerts to the server channel only while holding this object, so that concurrent senders
    ''' are serialized.
    ''' </summary>
    Public ChannelLock As New Object
    Public SCConnected As Boolean = False 'used to know if OpsMgrCreate have been called or not


    Public tmr3ready As Integer 'to know when to kick off the worker
    Public tmr4ready As Integer
    Public tmr5ready As Integer
    Public tmr6ready As Integer

    'Status Items
    Public TotalIncoming As String = "Error"
    Public TotalOutgoing As String = "0"
    Public CustomFieldName As String = ""

    Public InstallationPath As String = ""

    Public Sub module_post_load()
        GetInstallationPath()
    End Sub

    ''' <summary>
    ''' Returns True only when the RemoveConnector value equals "true", ignoring case. A missing key
    ''' fails inside the inner Try, and that case, like a missing value or any other text, leaves
    ''' the default False.
    ''' </summary>
    Function CheckConnectorRemove() As Boolean
        Dim CheckConnectorRemoveRes As String
        Dim reg As Microsoft.Win32.RegistryKey
        Try
            reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik\brilaVik Operations Manager Server\", True)
            Try
                CheckConnectorRemoveRes = reg.GetValue("RemoveConnector")
                If LCase(CheckConnectorRemoveRes) = "true" Then
                    CheckConnectorRemove = True
                    Exit Function
                End If
            Catch ex As Exception
            End Try
            reg = Nothing
        Catch
            writelog(2, "Unable to check if connector needs to be remove " & Err.Description)
        End Try
    End Function

    Public Sub GetInstallationPath()
        Try
            Dim reg As RegistryKey
            reg = Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik", True)
            ' If the key is missing, reg is Nothing and the exception is swallowed, so
            ' InstallationPath keeps its previous value, which starts as "".
            InstallationPath = reg.GetValue("InstallationPath") + "\brilaVik Operations Manager Server\"
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' In this code, level 1 is used for startup messages and level 2 for polling messages. Logging
    ''' errors are swallowed so that the Catch blocks calling this cannot throw from here.
    ''' </summary>
    Public Sub writelog(ByVal LogType As Integer, ByVal LogMessage As String)
        Try
            brilaVik.Logger.TextLogger.Append(LogType, LogMessage)
        Catch
        End Try
    End Sub
End Module
