' On start, two one-second timers are created but only the first is enabled. Its first tick
' disables it and runs a one-time startup: load modules, log the build number, enable the second
' timer and start the socket listener. The second timer then calls Engine.timer3 on each tick.
' Start, stop and startup failures are logged rather than thrown.
Imports briraTra.brilaVikSystemCenterServer
Imports briraTra.Engine
Imports briraTra.AsynchronousSocketListener
Imports System.Timers
Public Class brilaVikEmail

    Protected tmrMain As System.Timers.Timer
    Protected tmrMain3 As System.Timers.Timer
    Protected Overrides Sub OnStart(ByVal args() As String)
        Try
            tmrMain = New System.Timers.Timer
            tmrMain3 = New System.Timers.Timer


            AddHandler tmrMain.Elapsed, AddressOf tmrMain_Elapsed

            AddHandler tmrMain3.Elapsed, AddressOf tmrMain3_Elapsed
            tmrMain.Interval = 1000
            tmrMain3.Interval = 1000
            ' tmrMain3 stays disabled here; startgaas enables it only after modules load.
            tmrMain.Enabled = True

            brilaVikSystemCenterServer.writelog(1, "brilaVik Operations Manager Server Service Started")


        Catch

            brilaVikSystemCenterServer.writelog(1, "Unable to start engines")
        End Try
    End Sub

    Protected Overrides Sub OnStop()
        Try
            tmrMain.Stop()
            tmrMain3.Stop()

        Catch
            brilaVikSystemCenterServer.writelog(1, "Unable to shutdown engines")

        End Try

        ' Logged even when stopping the timers failed.
        brilaVikSystemCenterServer.writelog(1, "brilaVik Operations Manager Server Service Stopped")
    End Sub

    Protected Sub tmrMain_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try

            Dim x
            x = 0
            If x <> 1 Then
                ' Disabling the timer before startup means startgaas runs once rather than every
                ' second.
                tmrMain.Enabled = False

                startgaas()


                x = 1
            End If
        Catch

            brilaVikSystemCenterServer.writelog(2, "Unable to start main engine")

        End Try

    End Sub
    Private Sub startgaas()
        module_post_load()

        brilaVikSystemCenterServer.writelog(1, "Version " & brilaVikSystemCenterServer.BuildNumber)
        ' Polling is enabled before the listener starts, so it runs even if StartListening throws.
        tmrMain3.Enabled = True

        Try
            AsynchronousSocketListener.StartListening()

        Catch

            brilaVikSystemCenterServer.writelog(1, "Unable to start server sockets " & Err.Description)
        End Try

    End Sub


    Protected Sub tmrMain3_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        If (brilaVikSystemCenterServer.PollingInterval > 0) Then
            ' A PollingInterval of 5000 gives ticks every 5 seconds; zero or negative keeps the
            ' current interval, initially 1000.
            tmrMain3.Interval = brilaVikSystemCenterServer.PollingInterval
        End If


        ' The timer is paused while Engine.timer3 runs, so no new tick is raised during the call.
        tmrMain3.Enabled = False
        Engine.timer3()
        tmrMain3.Enabled = True
    End Sub
End Class
