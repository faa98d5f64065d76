Imports System.IO
Imports System.Messaging
Imports IBM.WMQ
Imports ModuleComm.Commons.DataContracts
Imports Xunit

''' <summary>
''' The MQ module as the engine drives it (048 ModuleProxy), hosted in the test process, against the
''' queue manager QM1 of the IBM MQ stand-in (stubs/IBMWMQ), in queue IN.Q and out queue OUT.Q.
''' </summary>
Public Class MqModuleTests
    Implements IClassFixture(Of EngineSide)

    Private ReadOnly engine As EngineSide

    Public Sub New(ByVal engine As EngineSide)
        Me.engine = engine
        engine.Received.Clear()
        symeZo.symeZo.Interval = 1000
    End Sub

    <Fact>
    Public Sub MessageOnTheInQueueReachesTheEngine()
        Dim message As New MQMessage With {.Format = "MQSTR   "}
        message.WriteString("Queue depth high on ORDERS")
        Call New MQQueueManager("QM1", "", "").Put("IN.Q", message, New MQPutMessageOptions)
        symeZo.Engine.timer3()
        Dim sent = engine.Received.Single()
        Assert.Equal("Queue depth high on ORDERS", sent("Body"))
        Assert.Equal("SendingToServer", sent("ReplayMode"))
        Assert.Equal("13", sent("ModuleNumber"))
    End Sub

    <Fact>
    Public Sub EngineMessageLandsOnTheOutQueueAndIsAcknowledged()
        engine.Module.DoAction(New SerializableDictionary From {{"Body", "Restart ORDERS"}, {"Tag", "(#21#)"}, {"TimeoutDate", Now.AddMinutes(5).ToString()}})
        symeZo.Engine.timer4()
        Dim landed As New MQMessage
        Call New MQQueueManager("QM1", "", "").AccessQueue("OUT.Q", 0).Get(landed, New MQGetMessageOptions)
        Assert.Equal("Restart ORDERS", landed.ReadString(landed.MessageLength))
        symeZo.Engine.timer6()
        Assert.Equal("AlertSent", engine.Received.Single()("ReplayMode"))
    End Sub

    <Fact>
    Public Sub MessagesTheEngineRefusesWaitForTheNextTick()
        Dim message As New MQMessage With {.Format = "MQSTR   "}
        message.WriteString("Channel stopped")
        Call New MQQueueManager("QM1", "", "").Put("IN.Q", message, New MQPutMessageOptions)
        symeZo.symeZo.SendServerAcknowledgeMessageQueue.Enqueue(New Dictionary(Of String, String) From {{"Tag", "(#24#)"}, {"TimeoutDate", Now.AddMinutes(5).ToString()}})
        engine.Answer = "busy"
        Try
            Assert.True(Threading.Tasks.Task.Run(AddressOf symeZo.Engine.timer3).Wait(10000))
            Assert.True(Threading.Tasks.Task.Run(AddressOf symeZo.Engine.timer6).Wait(10000))
        Finally
            engine.Answer = "ok"
        End Try
        Assert.Equal(2, engine.Received.Count)
        symeZo.Engine.timer3()
        symeZo.Engine.timer6()
        Assert.Equal(4, engine.Received.Count)
        Assert.Equal("Channel stopped", engine.Received(2)("Body"))
    End Sub

    <Fact>
    Public Sub UnreachableQueueManagerBacksOffAndFailsTheSend()
        symeZo.symeZo.QueueManager = "QM-absent"
        Try
            symeZo.Engine.timer3()
            Assert.Equal(10000, symeZo.symeZo.Interval)
            engine.Module.DoAction(New SerializableDictionary From {{"Body", "lost"}, {"Tag", "(#22#)"}, {"TimeoutDate", Now.AddMinutes(5).ToString()}})
            symeZo.Engine.timer4()
            symeZo.Engine.timer6()
            Assert.Equal("AlertSentError", engine.Received.Single()("ReplayMode"))
        Finally
            symeZo.symeZo.QueueManager = "QM1"
        End Try
    End Sub

    <Fact>
    Public Sub MsmqMessagesReachTheEngineAndTheOutQueue()
        Directory.CreateDirectory(Path.Combine(MessageQueue.Root, "private$", "alerts.in"))
        Directory.CreateDirectory(Path.Combine(MessageQueue.Root, "private$", "alerts.out"))
        symeZo.symeZo.QueueType = 1
        symeZo.symeZo.InQueueName = ".\private$\alerts.in"
        symeZo.symeZo.OutQueueName = ".\private$\alerts.out"
        Try
            Call New MessageQueue(".\private$\alerts.in").Send("Backlog on ORDERS")
            symeZo.Engine.timer3()
            Assert.Equal("Backlog on ORDERS", engine.Received.Single()("Body"))
            engine.Module.DoAction(New SerializableDictionary From {{"Body", "Drain ORDERS"}, {"Tag", "(#23#)"}, {"TimeoutDate", Now.AddMinutes(5).ToString()}})
            symeZo.Engine.timer4()
            Dim landed = New MessageQueue(".\private$\alerts.out").GetAllMessages().Single()
            landed.Formatter = New XmlMessageFormatter(New String() {"System.String,mscorlib"})
            Assert.Equal("Drain ORDERS", landed.Body)
            symeZo.Engine.timer6()
            Assert.Equal("AlertSent", engine.Received.Last()("ReplayMode"))
            ' Messages that arrive while the queue is read are kept for the next read.
            Dim inQueue As New MessageQueue(".\private$\alerts.in")
            Dim sent As Integer = 50, reading As Boolean = True
            For i As Integer = 1 To sent : inQueue.Send("early") : Next
            Dim late = Threading.Tasks.Task.Run(Sub()
                                                    While reading
                                                        inQueue.Send("late")
                                                        sent += 1
                                                    End While
                                                End Sub)
            symeZo.symeZo.GetMicrosoftMQMessages()
            reading = False
            late.Wait()
            Assert.Equal(sent, symeZo.symeZo.IncomingMessageQueue.Count + inQueue.GetAllMessages().Length)
        Finally
            symeZo.symeZo.IncomingMessageQueue.Clear()
            symeZo.symeZo.QueueType = 0
            symeZo.symeZo.InQueueName = "IN.Q"
            symeZo.symeZo.OutQueueName = "OUT.Q"
            Directory.Delete(MessageQueue.Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub UnreachableMsmqBacksOff()
        symeZo.symeZo.QueueType = 1
        Try
            symeZo.Engine.timer3()
            Assert.Equal(10000, symeZo.symeZo.Interval)
            Assert.Empty(engine.Received)
        Finally
            symeZo.symeZo.QueueType = 0
        End Try
    End Sub
End Class

''' <summary>
''' The engine's side, with an empty QM1, inited with the console's row of an IBM MQ module.
''' </summary>
Partial Public Class EngineSide

    Public Sub New()
        Dim manager As String = Path.Combine(MQQueueManager.Root, "QM1")
        If Directory.Exists(manager) Then Directory.Delete(manager, True)
        Directory.CreateDirectory(Path.Combine(manager, "IN.Q"))
        Directory.CreateDirectory(Path.Combine(manager, "OUT.Q"))
        symeZo.AsynchronousSocketListener.StartListening()
        Open("11109", New Dictionary(Of String, String) From {
            {"ModuleNumber", "13"}, {"GAASIPAddress", "127.0.0.1"}, {"ModuleNotActive", "0"},
            {"ModulePOP3", "QM1"}, {"ModulePOP3User", "IN.Q"}, {"ModuleSMTP", "127.0.0.1"},
            {"ModuleSMTPOut", "SYSTEM.DEF.SVRCONN"}, {"Voicetype", "0"}, {"Voicetypes", "OUT.Q"}})
    End Sub
End Class
