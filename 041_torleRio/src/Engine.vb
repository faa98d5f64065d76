' Runs periodic tick routines that move messages between queues, external programs and the server.
' timer3 polls one executable for incoming SMS every SSPPInterval ticks, then drains
' OutgoingMessageQueue by launching another executable once per message. timer5 and timer6 forward
' the incoming and acknowledgement queues to BrilaVikServer. Each routine stops its queue at the
' first failure, so the rest waits for the next tick. timer7 counts ticks and calls monitor_down.
Imports torleRio.AsynchronousSocketListener
Imports System.Runtime.Serialization.Formatters.Binary
Imports torleRio.torleRio
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports ModuleComm.Commons.ServiceContracts
Imports ModuleComm.Commons.DataContracts
Imports System.Configuration.Install
Module Engine
 
  ''' <summary>
  ''' Reading and sending are in separate Try blocks, so a failure while reading still lets the
  ''' outgoing queue drain. Both steps run only when both module keys are present.
  ''' </summary>
  Public Sub timer3() ' read incomming sms if communicator is loaded

    Dim mvarAppPath As String
    Dim mvarParam As String

    Try
      If ModuleInfoDictionary.ContainsKey("ModuleSMSComm") And ModuleInfoDictionary.ContainsKey("ModuleNotActive") Then
        Dim rsp As String = ""
        readtype = "1"
        mvarAppPath = String.Concat(InstallationPath, "brilaviksspp.exe")
        Dim arguments As String = ModuleInfoDictionary("ModuleSMSComm")

        ' The counter only advances while both keys are present. With SSPPInterval 5, the
        ' executable is polled on every fifth such call.
        SSPPCounter = SSPPCounter + 1
        If SSPPCounter >= SSPPInterval Then
          SSPPCounter = 0
          Try
            rsp = GetSMS(mvarAppPath, arguments)
          Catch ex As Exception
            writelog(2, "Unable to execute SSPP")
          End Try
          
          ' An empty reply, which includes a failed GetSMS call because rsp stays "", changes
          ' nothing. "9" and "10" set iscomavailable to 1. Any other text sets it to 0 and is
          ' passed to WriteSMS.
          If String.IsNullOrEmpty(rsp) = False Then
            Select Case rsp
              Case "9"
                iscomavailable = 1
              Case "10"
                iscomavailable = 1
              Case Else
                iscomavailable = 0
                WriteSMS(rsp)
            End Select
          End If

        End If
      End If
    Catch ex As Exception
      writelog(2, "Unable to read SMS")
    End Try

    Dim SendMsg As String = ""
    Try
      If ModuleInfoDictionary.ContainsKey("ModuleSMSComm") And ModuleInfoDictionary.ContainsKey("ModuleNotActive") Then
        ' Sending stops at the first message for which runthis returns nonzero. That message has
        ' already been dequeued and is handed to runthis.
        While OutgoingMessageQueue.Count > 0
          Dim SavedMessage As Dictionary(Of String, String)

          SavedMessage = CType(OutgoingMessageQueue.Dequeue(), Dictionary(Of String, String))

          mvarAppPath = String.Concat(InstallationPath, "normemex.exe")

          SendMsg = SavedMessage("Body")

          ' Every restrict_sms row whose column 1 is a prefix of the cell number applies its
          ' replacement, in row order. Later rows therefore see the text earlier rows produced.
          For sn As Integer = 1 To restrict_smsc
            If Mid(SavedMessage("UserCellNumber"), 1, Len(restrict_sms(sn, 1))) = restrict_sms(sn, 1) Then
              If restrict_sms(sn, 2) <> "" And restrict_sms(sn, 3) <> "" Then
                SendMsg = SendMsg.Replace(restrict_sms(sn, 2), restrict_sms(sn, 3))
              End If
            End If
          Next


          ' The arranged text is quoted so it reaches the executable as one argument.
          mvarParam = ModuleInfoDictionary("ModuleSMSComm") + " -p " + SavedMessage("UserCellNumber") + " " + QuoteArgument(arrangemsg(SendMsg, SavedMessage("Tag"), SavedMessage("SMSLength")))
          writelog(2, "sending to  " & mvarAppPath & " " & mvarParam)
          If runthis(mvarAppPath, mvarParam, SavedMessage) <> 0 Then Exit While


        End While

      End If
    Catch ex As Exception
      writelog(2, "Unable to send SMS")
    End Try

    mvarAppPath = Nothing
    mvarParam = Nothing


  End Sub

  ''' <summary>
  ''' Quotes value for a Windows command line. Backslashes are kept literally unless they precede a
  ''' quote or the closing quote: then they are doubled, and a quote gets one extra backslash. For
  ''' example, a"b becomes "a\"b", c:\dir\ becomes "c:\dir\\", and Nothing becomes "".
  ''' </summary>
  Private Function QuoteArgument(ByVal value As String) As String
    If value Is Nothing Then value = ""
    Dim sb As New System.Text.StringBuilder()
    Dim backslashes As Integer = 0
    sb.Append(Chr(34))
    For Each c As Char In value
      If c = "\"c Then
        backslashes += 1
      ElseIf c = Chr(34) Then
        sb.Append("\"c, backslashes * 2 + 1)
        sb.Append(c)
        backslashes = 0
      Else
        sb.Append("\"c, backslashes)
        sb.Append(c)
        backslashes = 0
      End If
    Next
    sb.Append("\"c, backslashes * 2)
    sb.Append(Chr(34))
    Return sb.ToString()
  End Function

  Public Sub timer5()

    
    While IncomingMessageQueue.Count > 0
      Dim SavedIncomingMessage As Dictionary(Of String, String) = CType(IncomingMessageQueue.Dequeue(), Dictionary(Of String, String))
      Dim resp As String = ""
      SavedIncomingMessage("ModuleNumber") = ModuleInfoDictionary("ModuleNumber")
      SavedIncomingMessage("ReplayMode") = "SendingToServer"

      Try
        ' ChannelLock keeps timer5 and timer6 from calling the server at the same time.
        SyncLock ChannelLock
          resp = BrilaVikServer.DoActionCallback(New SerializableDictionary(SavedIncomingMessage))
        End SyncLock
      Catch ex As Exception
      End Try
      ' The message is requeued, still stamped, whenever the reply is not "ok", including when the
      ' call throws, and waits for the next tick.
      If resp <> "ok" Then
        IncomingMessageQueue.Enqueue(SavedIncomingMessage)
        Exit While
      End If


    End While

  End Sub

  Public Sub timer6()

    Try

      While SendServerAcknowledgeMessageQueue.Count > 0
        Dim resp As String = ""
        Dim SavedMessage As Dictionary(Of String, String)
        SavedMessage = CType(SendServerAcknowledgeMessageQueue.Dequeue(), Dictionary(Of String, String))

        ' A message that lacks either key, has passed its timeout or carries tag (#BBBB#) is
        ' dropped without being sent.
        If SavedMessage.ContainsKey("TimeoutDate") AndAlso SavedMessage.ContainsKey("Tag") AndAlso
        (CType(SavedMessage("TimeoutDate"), Date) > Now) AndAlso SavedMessage("Tag") <> "(#BBBB#)" Then

          Try
            SyncLock ChannelLock
              resp = BrilaVikServer.DoActionCallback(New SerializableDictionary(SavedMessage))
            End SyncLock
          Catch ex As Exception
          End Try
          ' A failed or non-"ok" reply requeues the message at the back and ends this tick.
          If resp <> "ok" Then
            SendServerAcknowledgeMessageQueue.Enqueue(SavedMessage)
            Exit While
          End If
        End If
      End While

    Catch ex As Exception
      writelog(2, "Error timer 6 " & Err.Description)
    End Try

  End Sub

  Public Sub timer7() ' Starts monitor sleeping

    Try
      If ModuleInfoDictionary.ContainsKey("GAASMonitorTimeout") Then
        If userslistAc > 0 Then
          monitorc = monitorc + 1
          ' With GAASMonitorTimeout 3 and GAASMonitorTimes 2, alerts fire at ticks 3 and 6. After
          ' that the counter is no longer reset, so it passes 3 and equality never holds again. A
          ' GAASMonitorTimes of -1 removes the limit.
          If monitorc = ModuleInfoDictionary("GAASMonitorTimeout") Then
            If (timealreted < ModuleInfoDictionary("GAASMonitorTimes")) Or (ModuleInfoDictionary("GAASMonitorTimes") = -1) Then
              timealreted = timealreted + 1
              monitorc = 0
              monitor_down()

            End If
          End If
        End If
      End If
    Catch ex As Exception
      writelog(2, "Error while monitoring brilaVik Server")
    End Try

  End Sub

End Module
