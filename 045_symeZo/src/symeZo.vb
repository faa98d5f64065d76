' Holds the shared state and the adapters for IBM MQ and Microsoft MQ. Fetch functions turn each
' received text into a dictionary with Body and Date, push it onto IncomingMessageQueue, and set
' Interval and ServiceAvailable from the outcome. Send functions write a dictionary's Body to
' OutQueueName, then mark that same dictionary with ReplayMode AlertSent or AlertSentError and
' push it onto SendServerAcknowledgeMessageQueue, so callers learn the result through that queue
' rather than the return value. writelog wraps the logger.
Imports System.Configuration
Imports Microsoft.Win32
Imports System.Messaging


Module symeZo

    Public BuildNumber As String = "3.6"
    'server service available?
    Public ServiceAvailable As Boolean = False
    Public ModuleInfoDictionary As New Dictionary(Of String, String)
    ''' <summary>
    ''' Serializes the server callback calls made from timer3 and timer6.
    ''' </summary>
    Public ChannelLock As Object = New Object()
    'outgoing message queue
    Public OutgoingMessageQueue As New Queue
    'incoming message queue
    Public IncomingMessageQueue As New Queue
    'send server acknowlegement queue
    Public SendServerAcknowledgeMessageQueue As New Queue
    Public InstallationPath As String = ""
    ''' <summary>
    ''' Read once at module start, then rewritten by the fetch functions and read by the tmrMain3
    ''' handler as its next delay in milliseconds; a non-numeric setting makes module initialization
    ''' fail.
    ''' </summary>
    Public Interval As Integer = ConfigurationManager.AppSettings("QueueGetInterval")
    Public WaitInterval As Integer = ConfigurationManager.AppSettings("QueueWaitInterval")
    Public QueueManager As String = ""
    Public InQueueName As String = ""
    Public OutQueueName As String = ""
    Public ChannelName As String = ""
    Public MQServer As String = ""
    Public QueueType As Integer = 1 'msmq is 1, IBM queuem is 0

    Sub module_post_load()
        GetInstallationPath()
        If Trim(InstallationPath) = "" Then InstallationPath = "C:\Program files\brilaVik\brilaVik MQ Server"
        ' SetCurrentDirectory throws if the folder does not exist; the exception reaches
        ' tmrMain_Elapsed, which logs it, and the worker timers are never enabled.
        System.IO.Directory.SetCurrentDirectory(InstallationPath)

    End Sub

    Sub GetInstallationPath()
        'get installation path for components
        Try
            Dim softwareKey As Microsoft.Win32.RegistryKey
            ' A missing key returns Nothing, so the next line throws into the empty Catch and
            ' InstallationPath stays empty for the fallback in module_post_load.
            softwareKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik", True)
            InstallationPath = softwareKey.GetValue("InstallationPath") + "\brilaVik MQ Server\"
        Catch

        End Try
    End Sub


#Region "get message from IBM MQ"
    Public Function GetIBMMQMessages() As Boolean
        'connect to a queue manager
        Dim MyMessage As Object = New IBM.WMQ.MQMessage
        Dim MyGetMessageOptions As New IBM.WMQ.MQGetMessageOptions
        Dim queueMgr As IBM.WMQ.MQQueueManager
        Dim MQConn As IBM.WMQ.MQQueue
        ' Get blocks for up to 10000 ms waiting for a message, inside the timer3 tick while
        ' tmrMain3 is disabled.
        MyGetMessageOptions.Options = IBM.WMQ.MQC.MQGMO_WAIT + IBM.WMQ.MQC.MQGMO_FAIL_IF_QUIESCING
        MyGetMessageOptions.WaitInterval = 10000
        Try
            ' A new connection is opened on every call; either failure below marks the service
            ' unavailable and slows polling to WaitInterval.
            queueMgr = New IBM.WMQ.MQQueueManager(QueueManager, ChannelName, MQServer)
        Catch
            writelog(2, "Unable to communicate with IBM MQ Server " & Err.Description)
            ServiceAvailable = False
            Interval = WaitInterval
            Return False
        End Try
        Try
            MQConn = queueMgr.AccessQueue(InQueueName, IBM.WMQ.MQC.MQOO_INPUT_AS_Q_DEF + IBM.WMQ.MQC.MQOO_FAIL_IF_QUIESCING)
        Catch
            writelog(2, "Unable to retrive messages from queue - " & InQueueName & " " & Err.Description)
            ServiceAvailable = False
            Interval = WaitInterval
            Return False
        End Try
        ServiceAvailable = True
        Interval = ConfigurationManager.AppSettings("QueueGetInterval")
        Try
            ' Get takes at most one message, so this path moves one message per tick, whereas the
            ' Microsoft MQ path takes all waiting messages.
            MQConn.Get(MyMessage, MyGetMessageOptions)
            ' MQ format names are eight characters padded with spaces, hence the trailing blanks;
            ' a non-string message has already been removed by Get and is only logged.
            If MyMessage.Format.CompareTo("MQSTR   ") = 0 Then
                Dim result As String = MyMessage.ReadString(MyMessage.MessageLength)
                Dim NewMessage As New Dictionary(Of String, String)
                NewMessage("Body") = result
                NewMessage("Date") = Now
                IncomingMessageQueue.Enqueue(NewMessage)
                writelog(1, "Incoming Message:")
                writelog(1, result)
            Else
                writelog(1, "Incoming empty Message!")
            End If
        Catch ex As IBM.WMQ.MQException
            ' Unlike the Microsoft MQ path, an empty queue leaves Interval at QueueGetInterval.
            If ex.Reason = 2033 Then
                'the queue is empty
                writelog(2, "No messages to retrive")
            Else
                writelog(2, "Unable to retrive messages " & ex.Message)
            End If
        Catch
            writelog(2, "Unable to retrive messages " & Err.Description)
        End Try
    End Function
#End Region

#Region "send IBM message"
    Public Function SendIBMMQMessage(ByVal NewMessage As Dictionary(Of String, String)) As Boolean

        'Setup message to contain a simple text string and output
        Dim Message As New IBM.WMQ.MQMessage()
        'Set up the put message options
        Dim pmo As New IBM.WMQ.MQPutMessageOptions()
        'Connect to the specified queue manager
        Dim mgr As IBM.WMQ.MQQueueManager
        Try
            mgr = New IBM.WMQ.MQQueueManager(QueueManager, ChannelName, MQServer)
        Catch
            writelog(2, "Unable to communicate with IBM MQ Server " & Err.Description)
            ' The incoming dictionary itself becomes the acknowledgement, so its Body and other
            ' keys travel back together with the error text.
            NewMessage("ReplayMode") = "AlertSentError"
            NewMessage("ErrorMessage") = Err.Description
            SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
            Return False
        End Try

        Try
            writelog(1, "Sending Message:")
            writelog(1, NewMessage("Body"))
            'Specify the message options...
            pmo.Options = pmo.Options + IBM.WMQ.MQC.MQPMO_NO_SYNCPOINT
            Message.CharacterSet = 1255
            ' Matches the format check in GetIBMMQMessages, so a reader using that check accepts
            ' these messages.
            Message.Format = "MQSTR   "
            Message.WriteString(NewMessage("Body"))
            'Put the message on the destination queue
            mgr.Put(OutQueueName, Message, pmo)
            'Commit then disconnect from the queue manager
            mgr.Commit()
            mgr.Disconnect()
            NewMessage("ReplayMode") = "AlertSent"
            SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
        Catch
            NewMessage("ReplayMode") = "AlertSentError"
            NewMessage("ErrorMessage") = Err.Description
            SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
            writelog(2, "Unable to send message to IBM MQ Server on queue " & OutQueueName & " " & Err.Description)
        End Try

    End Function

#End Region

#Region "get message from Microsoft MQ"
    ''' <summary>
    ''' GetAllMessages copies the queue without removing anything. Each copied message is then
    ''' received by its id once it has been enqueued, so one that arrives meanwhile stays for the next run.
    ''' </summary>
    Public Function GetMicrosoftMQMessages() As Boolean
        Dim qu As MessageQueue
        Try
            qu = New MessageQueue(InQueueName)
            If qu.CanRead = False Then Throw New Exception("Error communicating with microsoft MQ")
        Catch
            writelog(2, "Unable to communicate with Microsoft MQ Server " & Err.Description)
            ServiceAvailable = False
            Interval = WaitInterval
            Return False
        End Try
        Try
            Dim mm As Message() = qu.GetAllMessages()
            ServiceAvailable = True
            ' A non-empty read restores the normal poll interval; an empty one switches to
            ' WaitInterval below.
            If mm.Count > 0 Then
                Interval = ConfigurationManager.AppSettings("QueueGetInterval")
                For Each m As Message In mm
                    ' Bodies must be XML-serialized strings, which is what Send in
                    ' SendMicrosoftMQMessage produces with the queue's default
                    ' XmlMessageFormatter.
                    m.Formatter = New XmlMessageFormatter(New String() {"System.String,mscorlib"})
                    Dim result As String = m.Body
                    Dim NewMessage As New Dictionary(Of String, String)
                    NewMessage("Body") = result
                    NewMessage("Date") = Now
                    IncomingMessageQueue.Enqueue(NewMessage)
                    qu.ReceiveById(m.Id)
                    writelog(1, "Incoming Message:")
                    writelog(1, result)
                Next
            Else
                'the queue is empty
                writelog(2, "No messages to retrive")
                Interval = WaitInterval
            End If
        Catch
            writelog(2, "Unable to retrive messages from queue - " & InQueueName & " " & Err.Description)
            ServiceAvailable = False
            Interval = WaitInterval
        End Try
    End Function
#End Region

#Region "send Microsoft message"
    Public Function SendMicrosoftMQMessage(ByVal NewMessage As Dictionary(Of String, String)) As Boolean
        Dim qu As MessageQueue
        Try
            qu = New MessageQueue(OutQueueName)
            ' Throwing here sends an unwritable queue through the same acknowledgement path as a
            ' failed constructor.
            If qu.CanWrite = False Then Throw New Exception("Error communicating with microsoft MQ on outgoing queue " & OutQueueName)
        Catch
            writelog(2, "Unable to communicate with MQ Server " & Err.Description)
            NewMessage("ReplayMode") = "AlertSentError"
            NewMessage("ErrorMessage") = Err.Description
            SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
            Return False
        End Try
        Try
            writelog(1, "Sending Message:")
            writelog(1, NewMessage("Body"))
            qu.Send(NewMessage("Body"))
            NewMessage("ReplayMode") = "AlertSent"
            SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
        Catch
            NewMessage("ReplayMode") = "AlertSentError"
            NewMessage("ErrorMessage") = Err.Description
            SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
            writelog(2, "Unable to send message to Microsofot MQ Server " & Err.Description)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Logging failures are swallowed so a logger problem does not break the caller; this code
    ''' passes 1 for normal progress and 2 for failures and empty polls.
    ''' </summary>
    Sub writelog(ByVal LogType As Integer, ByVal LogMessage As String)
        Try
            brilaVik.Logger.TextLogger.Append(LogType, LogMessage)
        Catch

        End Try
    End Sub
End Module
