' Starts the background service from the form's Load event. A one-shot startup timer fires after
' one second. It runs the module's post-load setup, logs the build, enables four recurring
' one-second timers and starts the socket listener. Each recurring timer calls its matching Engine
' routine. The timers for routines 3, 5 and 6 switch themselves off while the routine runs, so a
' slow run cannot overlap the next tick.
Imports System.Timers

Public Class Form1

    Protected tmrMain As Timers.Timer
    Protected tmrMain3 As Timers.Timer
    Protected tmrMain5 As Timers.Timer
    Protected tmrMain6 As Timers.Timer
    Protected tmrMain7 As Timers.Timer

    ''' <summary>
    ''' Only tmrMain is enabled here. The other four timers get their handlers and intervals now but
    ''' stay off until startgaas enables them, after the registry settings have been loaded.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            tmrMain = New Timers.Timer
            tmrMain3 = New Timers.Timer
            tmrMain5 = New Timers.Timer
            tmrMain6 = New Timers.Timer
            tmrMain7 = New Timers.Timer
            AddHandler tmrMain.Elapsed, AddressOf tmrMain_Elapsed
            AddHandler tmrMain3.Elapsed, AddressOf tmrMain3_Elapsed
            AddHandler tmrMain5.Elapsed, AddressOf tmrMain5_Elapsed
            AddHandler tmrMain6.Elapsed, AddressOf tmrMain6_Elapsed
            AddHandler tmrMain7.Elapsed, AddressOf tmrMain7_Elapsed
            tmrMain.Interval = 1000
            tmrMain3.Interval = 1000
            tmrMain5.Interval = 1000
            tmrMain6.Interval = 1000
            tmrMain7.Interval = 1000
            tmrMain.Enabled = True
            writelog(1, "brilaVik SMS Server Service Started")

        Catch ex As Exception
            writelog(1, "Unable to start engines")
        End Try

    End Sub

    ' When the timer Is up run the program for first time
    Protected Sub tmrMain_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Dim xa As Object
        xa = 0
        If xa <> 1 Then
            ' The startup timer is switched off before the setup work begins, so later elapsed
            ' events cannot run startgaas a second time.
            tmrMain.Enabled = False
            startgaas()
            xa = 1
        End If
    End Sub

    ''' <summary>
    ''' Order matters here: module_post_load reads the installation path and registry settings
    ''' before the engine timers and the listener start, so their routines see loaded values. If the
    ''' listener fails to start, the error description is logged and the timers keep running.
    ''' </summary>
    Private Sub startgaas()
        module_post_load()

        writelog(1, "Version " & BuildNumber)
        tmrMain3.Enabled = True
        tmrMain5.Enabled = True
        tmrMain6.Enabled = True
        tmrMain7.Enabled = True
        Try
            AsynchronousSocketListener.StartListening()
        Catch
            writelog(1, "Unable to start server sockets " + Err.Description)
        End Try


    End Sub

    ' On every elapsed interval 
    Protected Sub tmrMain3_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' Disable timer for this interval
        tmrMain3.Enabled = False
        ' Run Timer 3 function
        Engine.timer3()
        ' Enable this timer interval
        tmrMain3.Enabled = True
    End Sub

    ''' <summary>
    ''' This follows the same pattern as timer 3. The timer is off while Engine.timer5 runs, so a
    ''' run longer than the one-second interval does not start a second, overlapping run.
    ''' </summary>
    Protected Sub tmrMain5_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        tmrMain5.Enabled = False
        Engine.timer5()
        tmrMain5.Enabled = True
    End Sub

    Protected Sub tmrMain6_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        tmrMain6.Enabled = False
        Engine.timer6()
        tmrMain6.Enabled = True
    End Sub
    Protected Sub tmrMain7_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)

        Engine.timer7()
        tmrMain7.Enabled = True
    End Sub

End Class
