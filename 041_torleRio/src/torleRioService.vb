Imports System.Configuration
Imports System.ServiceProcess
Imports Microsoft.Win32

''' <summary>
''' The SMS module's service "torleRio" (its installer's name): seeds its registry settings from
''' app.config where they are not set, then does what Form1 does: loads the settings, starts the module
''' host and runs the Engine timers (send and read SMS, forward received SMS, acknowledgements, engine
''' monitor). Started with mono-service.
''' </summary>
Public Class torleRioService
    Inherits ServiceBase

    Protected tmrMain3 As New System.Timers.Timer(1000)
    Protected tmrMain5 As New System.Timers.Timer(1000)
    Protected tmrMain6 As New System.Timers.Timer(1000)
    Protected tmrMain7 As New System.Timers.Timer(1000)

    <MTAThread()>
    Shared Sub Main()
        Dim settings As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik\brilaVik SMS Server")
        Dim readerSettings As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\eyeShare\eyeShare SMS Server")
        For Each name As String In ConfigurationManager.AppSettings
            If settings.GetValue(name) Is Nothing Then settings.SetValue(name, ConfigurationManager.AppSettings(name))
            If readerSettings.GetValue(name) Is Nothing Then readerSettings.SetValue(name, ConfigurationManager.AppSettings(name))
        Next
        Dim product As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik")
        If product.GetValue("InstallationPath") Is Nothing Then product.SetValue("InstallationPath", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c))
        ServiceBase.Run(New torleRioService With {.ServiceName = "torleRio"})
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        module_post_load()
        writelog(1, "brilaVik SMS Server Service Started, Version " & BuildNumber)
        RunTimer(tmrMain3, AddressOf timer3)
        RunTimer(tmrMain5, AddressOf timer5)
        RunTimer(tmrMain6, AddressOf timer6)
        RunTimer(tmrMain7, AddressOf timer7)
        AsynchronousSocketListener.StartListening()
    End Sub
End Class

Partial Public Class AsynchronousSocketListener
    ''' <summary>
    ''' The state the module reports to the engine: the modem's (0 answering, 1 not).
    ''' </summary>
    Private Shared Function ModuleState() As Integer
        Return iscomavailable
    End Function
End Class
