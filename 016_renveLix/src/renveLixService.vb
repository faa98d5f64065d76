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
        Dim product As RegistryKey = SeedSettings("SOFTWARE\brilaVik\brilaVik Email Server")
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
End Class

Partial Public Class AsynchronousSocketListener
    ''' <summary>
    ''' The state the module reports to the engine: the mailbox's (0 read, 1 failed).
    ''' </summary>
    Private Shared Function ModuleState() As Integer
        Return ispopavailable
    End Function
End Class
