Imports System.Configuration
Imports System.ServiceProcess
Imports Microsoft.Win32

<Assembly: Runtime.CompilerServices.InternalsVisibleTo("renveLix.Tests")>

''' <summary>
''' The e-mail module's service: seeds its registry settings from app.config where they are not set,
''' then starts the module host and runs the Engine timers (mail polling, sending, acknowledgements,
''' engine monitor).
''' </summary>
Public Class renveLixService
    Inherits ServiceBase

    Protected tmrMain3 As New System.Timers.Timer(5000)
    Protected tmrMain4 As New System.Timers.Timer(1000)
    Protected tmrMain6 As New System.Timers.Timer(1000)
    Protected tmrMain7 As New System.Timers.Timer(1000)

    <MTAThread()>
    Shared Sub Main()
        Dim settings As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik\brilaVik Email Server")
        For Each name As String In ConfigurationManager.AppSettings
            If settings.GetValue(name) Is Nothing Then settings.SetValue(name, ConfigurationManager.AppSettings(name))
        Next
        Dim product As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik")
        If product.GetValue("InstallationPath") Is Nothing Then product.SetValue("InstallationPath", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c))
        IO.Directory.CreateDirectory(product.GetValue("InstallationPath") & "\brilaVik Email Server")
        ServiceBase.Run(New renveLixService)
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        module_post_load()
        writelog(1, "brilaVik Email Server Service Started, Version " & BuildNumber)
        tmrMain3.Interval = Math.Max(EmailRetrieveTimer, 1) * 1000
        RunTimer(tmrMain3, AddressOf timer3)
        RunTimer(tmrMain4, AddressOf timer4)
        RunTimer(tmrMain6, AddressOf timer6)
        RunTimer(tmrMain7, AddressOf timer7)
        AsynchronousSocketListener.StartListening()
    End Sub

    ''' <summary>
    ''' The timer is stopped while its job runs, so runs never overlap.
    ''' </summary>
    Private Shared Sub RunTimer(ByVal timer As System.Timers.Timer, ByVal job As Action)
        AddHandler timer.Elapsed, Sub()
                                      timer.Enabled = False
                                      job()
                                      timer.Enabled = True
                                  End Sub
        timer.Enabled = True
    End Sub
End Class

Partial Public Class AsynchronousSocketListener
    ''' <summary>
    ''' The administrators to alert come with the settings.
    ''' </summary>
    Private Shared Sub ModuleInit()
        getadministrator()
    End Sub

    ''' <summary>
    ''' The engine answers again: the monitor starts over, and the administrators hear that it is back
    ''' after a down alert. The state is the mailbox's (0 read, 1 failed); the counters are the messages
    ''' waiting to go out, to reach the engine and to be acknowledged.
    ''' </summary>
    Private Shared Sub ModuleStatus(ByRef status As String)
        monitorc = 0
        If timealreted > 0 Then
            timealreted = 0
            monitor_up()
        End If
        status = "Status:" & ispopavailable & ":" & OutgoingMessageQueue.Count & ":" & IncomingMessageQueue.Count & ":" & SendServerAcknowledgeMessageQueue.Count
    End Sub
End Class
