' Timer routines that move message dictionaries between local queues and the server channel.
' timer3 first pulls mail over WebDav or POP, then forwards each queued incoming message through
' DoActionCallback; timer6 does the same for acknowledgements until they expire, and both requeue
' anything not answered "ok". Calls on the channel are serialized by the shared ChannelLock.
' timer4 drains the outgoing queue only when Engine4 returns True, and timer7 counts ticks to call
' monitor_down after a configured timeout, a configured number of times.
Imports ModuleComm.Commons.DataContracts
Imports ModuleComm.Commons.ServiceContracts
Imports System.Threading

Module Engine
    Dim msg As TheMessage

    Sub timer3()
        timer3_monitor = 0 ''reset for monitor
        timer4_monitor = 0
        timer6_monitor = 0
        timer7_monitor = 0
        If ModuleInfoDictionary.ContainsKey("GAASIPAddress") And ModuleInfoDictionary.ContainsKey("ModuleNotActive") Then 'BrilaVik Server ready
            ' InStr gives a position or 0, so any "http" in the lowercased setting, such as
            ' "HTTP", picks WebDav and everything else falls to POP.
            If InStr(LCase(ModuleInfoDictionary("ModulePOP3")), "http") Then
                If ModuleInfoDictionary("ModulePOP3") <> "" And ModuleInfoDictionary("ModulePOP3User") <> "" And ModuleInfoDictionary("ModulePOP3Pass") <> "" And ModuleInfoDictionary("ModuleNotActive") = "0" Then
                    RetriveAllEmailsWebDav()
                End If

            Else
                If ModuleInfoDictionary("ModulePOP3") <> "" And ModuleInfoDictionary("ModulePOP3User") <> "" And ModuleInfoDictionary("ModulePOP3Pass") <> "" And ModuleInfoDictionary("ModuleNotActive") = "0" Then
                    RetriveAllEmailsPOP()
                End If
            End If
            ' Each queued message is tried once per tick, so an unreachable server doesn't hold the
            ' timer in the loop.
            For pending As Integer = 1 To IncomingMessageQueue.Count
                ' The loop bound is read once, so messages requeued in this pass wait for the next
                ' tick.
                Dim incomingMessages As Dictionary(Of String, String) = IncomingMessageQueue.Dequeue()
                Dim Response As String = ""

                ' These fields stay on the dictionary when it is requeued, so retries resend them
                ' unchanged.
                incomingMessages("ModuleNumber") = ModuleInfoDictionary("ModuleNumber")
                incomingMessages("ReplayMode") = "SendingToServer"
                Try
                    SyncLock ChannelLock
                        Response = AsynchronousSocketListener.BrilaVikServer.DoActionCallback(New SerializableDictionary(incomingMessages))
                    End SyncLock
                Catch
                End Try

                ' Any reply other than "ok", including a swallowed exception, requeues the message
                ' for the next tick.
                If Response <> "ok" Then
                    IncomingMessageQueue.Enqueue(incomingMessages)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Unlike timer3 and timer6, the While recheck of Count also drains anything queued during
    ''' RunEngine4.
    ''' </summary>
    Sub timer4()
        If Engine4() Then
            While OutgoingMessageQueue.Count > 0
                Dim incomingMessages As Dictionary(Of String, String) = OutgoingMessageQueue.Dequeue()
                RunEngine4(incomingMessages)
            End While
        End If
    End Sub

    Sub timer6()
        Try
            For pending As Integer = 1 To SendServerAcknowledgeMessageQueue.Count
                Dim Response As String = ""
                Dim incomingMessages As Dictionary(Of String, String) = SendServerAcknowledgeMessageQueue.Dequeue()

                ' Expired or tagged entries are dequeued and not put back, so they are dropped.
                If (incomingMessages("TimeoutDate") > Now) And (incomingMessages("Tag") <> "(#BBBB#)") Then
                    Try
                        SyncLock ChannelLock
                            Response = AsynchronousSocketListener.BrilaVikServer.DoActionCallback(New SerializableDictionary(incomingMessages))
                        End SyncLock
                    Catch
                    End Try

                    If Response <> "ok" Then
                        SendServerAcknowledgeMessageQueue.Enqueue(incomingMessages)
                    End If
                End If
            Next
        Catch
            writelog(2, "Error timer 6 " & Err.Description)
        End Try
    End Sub

    Sub timer7()
        Try
            If ModuleInfoDictionary.ContainsKey("GAASMonitorTimeout") Then
                If userslistAc > 0 Then
                    monitorc = monitorc + 1
                    ' monitorc resets only when an alert fires; e.g. timeout 5 and times 2 alert
                    ' at ticks 5 and 10, then monitorc passes 5 and never matches again.
                    If monitorc = ModuleInfoDictionary("GAASMonitorTimeout") Then
                        ' A value of -1 removes the limit.
                        If timealreted < ModuleInfoDictionary("GAASMonitorTimes") Or ModuleInfoDictionary("GAASMonitorTimes") = -1 Then
                            timealreted = timealreted + 1
                            monitorc = 0
                            monitor_down()
                        End If
                    End If
                End If
            End If
        Catch
            writelog(2, "Error while monitoring brilaVik Server")
        End Try
    End Sub

End Module
