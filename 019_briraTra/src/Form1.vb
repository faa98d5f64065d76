' Hosts the timers that start and drive the service work. Load arms a one-second startup timer.
' Its first tick turns that timer off and runs startgaas, which reads the installation path, logs
' the version, enables the polling timer and starts the socket listener. Each polling tick turns
' its own timer off while timer3 runs, so polls never overlap.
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

Public Class Form1
    Inherits System.Windows.Forms.Form

    Protected tmrMain As System.Timers.Timer
    Protected tmrMain3 As System.Timers.Timer

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            tmrMain = New System.Timers.Timer
            tmrMain3 = New System.Timers.Timer
            AddHandler tmrMain.Elapsed, AddressOf tmrMain_Elapsed
            AddHandler tmrMain3.Elapsed, AddressOf tmrMain3_Elapsed
            ' The startup timer fires once after 1 s. Polls start 10 s after the previous poll has
            ' finished.
            tmrMain.Interval = 1000
            tmrMain3.Interval = 10000

            tmrMain.Enabled = True

            writelog(1, "brilaVik Operations Manager Server Service Started")
        Catch
            writelog(1, "Unable to start engines")
        End Try
    End Sub

    Protected Sub tmrMain_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try

            Dim tmr0ready As Object = 0
            ' tmr0ready is a local that is reset to 0 on every call, so this test always passes.
            ' Turning off tmrMain is what stops startup from running twice.
            If tmr0ready <> 1 Then
                tmrMain.Enabled = False
                startgaas()
                tmr0ready = 1
            End If

        Catch
            writelog(2, "Unable to start main engine")
        End Try
    End Sub

    Private Sub startgaas()
        module_post_load()
        writelog(1, "Version " & BuildNumber)

        ' Polling is enabled before the listener starts, so a listener failure is logged and
        ' polling still continues.
        tmrMain3.Enabled = True

        Try
            AsynchronousSocketListener.StartListening()
        Catch
            writelog(1, "Unable to start server sockets " & Err.Description)
        End Try

    End Sub

    Protected Sub tmrMain3_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' System.Timers.Timer raises Elapsed on a pool thread. Turning the timer off for the run
        ' keeps a slow poll from overlapping the next tick. timer3 catches its own errors, so the
        ' timer is always turned back on.
        tmrMain3.Enabled = False
        timer3()
        tmrMain3.Enabled = True
    End Sub
End Class
