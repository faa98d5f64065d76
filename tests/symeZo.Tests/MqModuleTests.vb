Imports System.IO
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
''' The engine's side: an empty QM1, the module's host, opened through 048 and inited with the
''' console's row of an IBM MQ module; records what the module calls back.
''' </summary>
Public Class EngineSide

    Public ReadOnly Received As New List(Of SerializableDictionary)
    Public ReadOnly [Module] As ModuleProxy.ModuleServiceProxy

    Public Sub New()
        Dim manager As String = Path.Combine(MQQueueManager.Root, "QM1")
        If Directory.Exists(manager) Then Directory.Delete(manager, True)
        Directory.CreateDirectory(Path.Combine(manager, "IN.Q"))
        Directory.CreateDirectory(Path.Combine(manager, "OUT.Q"))
        symeZo.AsynchronousSocketListener.StartListening()
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        [Module] = ModuleProxy.ModuleProxy.GetModuleService("127.0.0.1", "11109", "",
            Function(message)
                SyncLock Received
                    Received.Add(message)
                End SyncLock
                Return "ok"
            End Function)
        Dim init As New InitData
        init.SetDictionary(New Dictionary(Of String, String) From {
            {"ModuleNumber", "13"}, {"GAASIPAddress", "127.0.0.1"}, {"ModuleNotActive", "0"},
            {"ModulePOP3", "QM1"}, {"ModulePOP3User", "IN.Q"}, {"ModuleSMTP", "127.0.0.1"},
            {"ModuleSMTPOut", "SYSTEM.DEF.SVRCONN"}, {"Voicetype", "0"}, {"Voicetypes", "OUT.Q"}})
        Assert.Equal("13", [Module].Init(init)("ModuleNumber"))
    End Sub
End Class
