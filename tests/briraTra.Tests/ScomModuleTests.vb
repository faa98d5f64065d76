Imports System.IO
Imports ModuleComm.Commons.DataContracts
Imports OperationsManager
Imports Xunit

''' <summary>
''' The SCOM module as the engine drives it (048 ModuleProxy), hosted in the test process, against the
''' Operations Manager stand-in (stubs/OperationsManager) of a server named "scom1".
''' </summary>
Public Class ScomModuleTests
    Implements IClassFixture(Of EngineSide)

    Private ReadOnly engine As EngineSide
    Private ReadOnly group As New ManagementGroup("scom1", "", "", "")

    Public Sub New(ByVal engine As EngineSide)
        Me.engine = engine
        engine.Received.Clear()
    End Sub

    Private Function Sent(ByVal alert As Dictionary(Of String, String)) As SerializableDictionary()
        Return engine.Received.Where(Function(m) m("Body").Contains(alert("Id"))).ToArray()
    End Function

    <Fact>
    Public Sub OpenAlertIsForwardedOnce()
        Dim alert = group.AddAlert("Disk full on SRV1", "C: is at 99%", "Error")
        briraTra.Engine.timer3()
        briraTra.Engine.timer3()
        Dim message = Sent(alert).Single()
        Assert.Equal("SendingToServer", message("ReplayMode"))
        Assert.Equal("12", message("ModuleNumber"))
        Assert.Contains("Disk full on SRV1", message("Body"))
    End Sub

    <Fact>
    Public Sub CustomFieldModeForwardsTheAlertAndItsRecoveryOnce()
        briraTra.brilaVikSystemCenterServer.PollingMode = 1
        Try
            Dim alert = group.AddAlert("Service stopped", "Spooler", "Warning")
            briraTra.Engine.timer3()
            Dim stored = group.GetAlerts().Single(Function(a) a("Id") = alert("Id"))
            stored("ResolutionState") = "Closed"
            group.Update(stored)
            briraTra.Engine.timer3()
            briraTra.Engine.timer3()
            Dim messages = Sent(alert)
            Assert.Equal(2, messages.Length)
            Assert.StartsWith("Recovery: ", messages(1)("Body"))
            Assert.Equal("Recovered in brilaVik", group.GetAlerts().Single(Function(a) a("Id") = alert("Id"))("CustomField1"))
        Finally
            briraTra.brilaVikSystemCenterServer.PollingMode = 0
        End Try
    End Sub

    <Fact>
    Public Sub UnreachableServerForwardsNothing()
        briraTra.brilaVikSystemCenterServer.Server = "scom-absent"
        briraTra.brilaVikSystemCenterServer.SCConnected = False
        Try
            group.AddAlert("Never seen", "", "Error")
            briraTra.Engine.timer3()
            Assert.Empty(engine.Received)
            Assert.Equal("Error", briraTra.brilaVikSystemCenterServer.TotalIncoming)
        Finally
            briraTra.brilaVikSystemCenterServer.Server = "scom1"
            briraTra.Engine.timer3()
        End Try
    End Sub
End Class

''' <summary>
''' The engine's side, with a fresh Operations Manager stand-in, inited with the console's row of a SCOM
''' module.
''' </summary>
Partial Public Class EngineSide

    Public Sub New()
        If Directory.Exists(Path.Combine(ManagementGroup.Root, "scom1")) Then Directory.Delete(Path.Combine(ManagementGroup.Root, "scom1"), True)
        ManagementGroup.Install("scom1")
        briraTra.AsynchronousSocketListener.StartListening()
        Open("11112", New Dictionary(Of String, String) From {
            {"ModuleNumber", "12"}, {"GAASIPAddress", "127.0.0.1"}, {"ModuleNotActive", "0"},
            {"ModulePOP3", "LAB"}, {"ModulePOP3User", "scomuser"}, {"ModulePOP3Pass", "secret"},
            {"ModuleSMTP", "scom1"}, {"ModuleSMTPOut", "1"}, {"Voicetype", "0"}, {"Voicetypes", "CustomField1"}})
        Assert.Equal(60000, briraTra.brilaVikSystemCenterServer.PollingInterval)
    End Sub
End Class
