Imports System.ServiceProcess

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
        SeedSettings("SOFTWARE\brilaVik\brilaVik SMS Server", "SOFTWARE\eyeShare\eyeShare SMS Server")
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
