' Moves messages between the message queue server and the server callback on timer ticks. timer3
' pulls from IBM MQ when QueueType is 0, otherwise from Microsoft MQ, into IncomingMessageQueue
' and forwards each entry to the callback. timer4 hands OutgoingMessageQueue entries to the
' matching send function, which fills SendServerAcknowledgeMessageQueue, and timer6 forwards those
' acknowledgements. Callback calls are serialized on ChannelLock, and a failed delivery puts the
' message back and ends the loop until the next tick.
Imports symeZo.symeZo

Public Module Engine

    Public Sub timer3()
        'timer3 elapsed
        'loop to get messages
        If ModuleInfoDictionary.ContainsKey("GAASIPAddress") AndAlso ModuleInfoDictionary.ContainsKey("ModuleNotActive") Then
            If InQueueName <> "" Then
                If QueueType = 0 Then
                    GetIBMMQMessages()
                Else
                    GetMicrosoftMQMessages()
                End If
                While IncomingMessageQueue.Count > 0
                    Dim serverMessage As Dictionary(Of String, String)
                    serverMessage = IncomingMessageQueue.Dequeue
                    Dim s As String = ""
                    ' Requires a ModuleNumber entry; a missing key throws KeyNotFoundException,
                    ' which nothing in this method catches.
                    serverMessage("ModuleNumber") = ModuleInfoDictionary("ModuleNumber")
                    serverMessage("ReplayMode") = "SendingToServer"
                    Try
                        SyncLock (ChannelLock)
                            s = AsynchronousSocketListener.BrilaVikServer.DoActionCallback(New ModuleComm.Commons.DataContracts.SerializableDictionary(serverMessage))
                        End SyncLock
                    Catch
                    End Try
                    ' An exception leaves s empty, so it counts as a failure too. Requeueing goes
                    ' to the tail: with A and B pending, a failed A leaves B, A for the next tick.
                    If s <> "ok" Then
                        IncomingMessageQueue.Enqueue(serverMessage)
                        Exit While
                    End If
                End While
            End If
        End If
    End Sub

    Public Sub timer4()
        'timer4 elapsed
        'loop to send messages
        If ModuleInfoDictionary.ContainsKey("GAASIPAddress") And ModuleInfoDictionary.ContainsKey("ModuleNotActive") Then
            ' Each send function enqueues an acknowledgement on both its success and failure
            ' paths, so a message leaves this queue after one attempt.
            While OutgoingMessageQueue.Count > 0
                Dim NewMessage As Dictionary(Of String, String)
                NewMessage = OutgoingMessageQueue.Dequeue
                If QueueType = 0 Then
                    SendIBMMQMessage(NewMessage)
                Else
                    SendMicrosoftMQMessage(NewMessage)
                End If
            End While
        End If
    End Sub

    Public Sub timer6()
        Try
            While SendServerAcknowledgeMessageQueue.Count > 0
                Dim s As String = ""
                Dim NewMessage As Dictionary(Of String, String) = SendServerAcknowledgeMessageQueue.Dequeue
                ' Entries whose TimeoutDate is not later than Now, or whose Tag is "(#BBBB#)", are
                ' dequeued and not forwarded; a missing key or an unparsable date jumps to the
                ' outer Catch and ends this tick.
                If CDate(NewMessage("TimeoutDate")) > Now And Not NewMessage("Tag") = "(#BBBB#)" Then
                    Try
                        SyncLock (ChannelLock)
                            s = AsynchronousSocketListener.BrilaVikServer.DoActionCallback(New ModuleComm.Commons.DataContracts.SerializableDictionary(NewMessage))
                        End SyncLock
                    Catch
                    End Try
                    If s <> "ok" Then
                        SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
                        Exit While
                    End If
                End If
            End While
        Catch
            writelog(2, "Error timer 6 " & Err.Description)
        End Try
    End Sub

End Module
