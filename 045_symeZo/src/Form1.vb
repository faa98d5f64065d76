' Starts the service from a form. On load it builds the timers and arms only a one-second
' bootstrap timer, whose tick sets the working directory, wraps the shared queues, enables the
' worker timers and starts the socket listener. Each worker handler disables its timer while the
' Engine routine runs and re-enables it afterwards, to keep ticks of one timer from overlapping.
Imports System.Configuration
Imports System.Dynamic
Imports symeZo.symeZo
Imports System.ServiceModel

Public Class Form1
    ' we define the timers up here as class variable:
    Protected tmrMain As System.Timers.Timer
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on thread-pool threads, so these handlers run off the UI
    ''' thread and reach the shared queues concurrently.
    ''' </summary>
    Protected tmrMain3 As System.Timers.Timer
    Protected tmrMain4 As System.Timers.Timer
    Protected tmrMain5 As System.Timers.Timer
    Protected tmrMain6 As System.Timers.Timer

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' then initialize them in the normal manner.

            'At Queue checking
            tmrMain = New System.Timers.Timer
            tmrMain3 = New System.Timers.Timer
            tmrMain4 = New System.Timers.Timer
            tmrMain5 = New System.Timers.Timer
            tmrMain6 = New System.Timers.Timer

            AddHandler tmrMain.Elapsed, AddressOf tmrMain_Elapsed
            AddHandler tmrMain3.Elapsed, AddressOf tmrMain3_Elapsed
            AddHandler tmrMain4.Elapsed, AddressOf tmrMain4_Elapsed
            AddHandler tmrMain6.Elapsed, AddressOf tmrMain6_Elapsed

            tmrMain.Interval = 1000   ' 1 second 
            ' AppSettings returns a string that is converted implicitly; a missing or non-positive
            ' value throws here, the Catch logs, and tmrMain is never enabled.
            tmrMain3.Interval = ConfigurationManager.AppSettings("QueueGetInterval")
            tmrMain4.Interval = 1000   ' 1 second 
            tmrMain5.Interval = 1000   ' 1 second

            tmrMain6.Interval = 1000   ' 1 second 

            tmrMain.Enabled = True
            writelog(1, "brilaVik Server Service Started")
        Catch
            writelog(1, "Unable to start engines")
        End Try
    End Sub

    Protected Sub tmrMain_Elapsed(source As Object,
    e As System.Timers.ElapsedEventArgs)
        Try
            ' SequenceDone is local and starts at 0 on every call, so running startgaas once
            ' relies on disabling tmrMain first.
            Dim SequenceDone As Object = 0
            If SequenceDone <> 1 Then    ' if at first level ...
                tmrMain.Enabled = False      ' ...stop this timer...
                startgaas()                          ' ... do something
                SequenceDone = 1             ' advance to the second level
            End If
        Catch
            writelog(2, "Unable to start main engine")
        End Try
    End Sub

    Private Sub startgaas()

        module_post_load()
        writelog(1, "Version " & BuildNumber)

        'create threading queues
        'outgoing
        OutgoingMessageQueue = Queue.Synchronized(OutgoingMessageQueue)
        'incoming
        IncomingMessageQueue = Queue.Synchronized(IncomingMessageQueue)
        'acknowlegments
        SendServerAcknowledgeMessageQueue = Queue.Synchronized(SendServerAcknowledgeMessageQueue)

        tmrMain3.Enabled = True
        tmrMain4.Enabled = True
        tmrMain5.Enabled = True
        tmrMain6.Enabled = True
        Try
            AsynchronousSocketListener.StartListening()
        Catch
            writelog(1, "Unable to start server sockets " & Err.Description)
        End Try
    End Sub

    Protected Sub tmrMain3_Elapsed(source As Object,
        e As System.Timers.ElapsedEventArgs)
        ' timer3
        tmrMain3.Enabled = False
        timer3()
        ' Interval is set by the fetch functions: WaitInterval after a failed or empty poll,
        ' QueueGetInterval after a successful one. With settings 1000 and 30000, an empty
        ' Microsoft MQ poll delays the next tick to 30 seconds.
        tmrMain3.Interval = Interval
        tmrMain3.Enabled = True
    End Sub

    Protected Sub tmrMain4_Elapsed(source As Object,
        e As System.Timers.ElapsedEventArgs)
        ' timer4
        tmrMain4.Enabled = False
        timer4()
        tmrMain4.Enabled = True
    End Sub

    Protected Sub tmrMain6_Elapsed(source As Object,
      e As System.Timers.ElapsedEventArgs)
        ' timer6
        tmrMain6.Enabled = False
        timer6()
        tmrMain6.Enabled = True
    End Sub

End Class
