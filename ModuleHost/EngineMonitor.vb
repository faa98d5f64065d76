''' <summary>
''' The module host's part for the modules that watch the engine (016 e-mail, 041 SMS; each links this
''' file as well): the administrators to alert come with the settings; when the engine asks for the
''' status again the monitor starts over, and the administrators hear that it is back after a down
''' alert. The status is the module's own state (its ModuleState: 0 working) and the counters of the
''' messages waiting to go out, to reach the engine and to be acknowledged.
''' </summary>
Partial Public Class AsynchronousSocketListener
    Private Shared Sub ModuleInit()
        getadministrator()
    End Sub

    Private Shared Sub ModuleStatus(ByRef status As String)
        monitorc = 0
        If timealreted > 0 Then
            timealreted = 0
            monitor_up()
        End If
        status = "Status:" & ModuleState() & ":" & OutgoingMessageQueue.Count & ":" & IncomingMessageQueue.Count & ":" & SendServerAcknowledgeMessageQueue.Count
    End Sub
End Class

''' <summary>
''' The service's start: its registry settings seeded from app.config, and its timers: each is stopped
''' while its job runs, so runs never overlap.
''' </summary>
Module ServiceTimers
    ''' <summary>
    ''' Sets each app.config setting under each of the given registry keys where it is not set, and the
    ''' product's installation path (this folder) where none is set; returns the product's key.
    ''' </summary>
    Public Function SeedSettings(ByVal ParamArray keys As String()) As Microsoft.Win32.RegistryKey
        For Each key As String In keys
            Dim settings As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
            For Each name As String In System.Configuration.ConfigurationManager.AppSettings
                If settings.GetValue(name) Is Nothing Then settings.SetValue(name, System.Configuration.ConfigurationManager.AppSettings(name))
            Next
            ' Written out now: Mono gives the module's own opening of the key (with a trailing backslash) a handle
            ' of its own, which reads the values from the disk.
            settings.Flush()
        Next
        Dim product As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik")
        If product.GetValue("InstallationPath") Is Nothing Then product.SetValue("InstallationPath", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c))
        Return product
    End Function

    Public Sub RunTimer(ByVal timer As System.Timers.Timer, ByVal job As Action)
        AddHandler timer.Elapsed, Sub()
                                      timer.Enabled = False
                                      job()
                                      timer.Enabled = True
                                  End Sub
        timer.Enabled = True
    End Sub
End Module
