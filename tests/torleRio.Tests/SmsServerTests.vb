Imports System.Collections.Concurrent
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Data.SqlClient
Imports System.IO
Imports System.ServiceModel
Imports System.Threading
Imports Microsoft.Win32
Imports ModuleComm.Commons.DataContracts
Imports ModuleComm.Commons.ServiceContracts
Imports Xunit

''' <summary>
''' The SMS server (041) started as its README says, with the modem stand-in; the tests play the engine
''' through 048 and look at what the modem was sent and what comes back.
''' </summary>
<ServiceModel.CallbackBehavior(ConcurrencyMode:=ServiceModel.ConcurrencyMode.Multiple, UseSynchronizationContext:=False)>
Public Class SmsServerFixture
    Implements IDisposable, ModuleProxy.CallbackInterfaces.EngineCallback

    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
    Public Shared ReadOnly Helpers As String = Path.Combine(Root, "out", "brilaVik SMS Server")
    Public Const ModemDir As String = "/tmp/brilavik-modem"
    Public ReadOnly Received As New ConcurrentQueue(Of Dictionary(Of String, String))
    Public Engine As ModuleProxy.ModuleServiceProxy
    Public Answer As String = "ok"
    Private ReadOnly server As Process

    Public Sub New()
        Process.Start("bash", Path.Combine(Root, "stubs/Modem/start.sh")).WaitForExit()
        File.Delete(Path.Combine(ModemDir, "sent.jsonl"))
        File.Delete(Path.Combine(ModemDir, "inbox.jsonl"))
        SetMode(0)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik\brilaVik SMS Server")
            key.SetValue("SSPPInterval", "2")
        End Using
        ' The helpers are run from the installation path in the registry: this checkout's out/.
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik")
            key.SetValue("InstallationPath", Path.Combine(Root, "out"))
        End Using
        File.Delete(Path.Combine(ModemDir, "torleRio.lock"))
        ' The engine stand-in drives the module of the SMS row (db/041_torleRio.sql) on port 11041: the
        ' tests' server, a copy beside it, listens on 11141.
        File.Copy(Path.Combine(Root, "out", "torleRio.exe"), Path.Combine(Root, "out", "torleRio.Tests.exe"), True)
        File.WriteAllText(Path.Combine(Root, "out", "torleRio.Tests.exe.config"), File.ReadAllText(Path.Combine(Root, "out", "torleRio.exe.config")).Replace("11041", "11141"))
        Dim start As New ProcessStartInfo("mono-service", "--no-daemon -l:" & Path.Combine(ModemDir, "torleRio.lock") & " torleRio.Tests.exe") With {
            .WorkingDirectory = Path.Combine(Root, "out"), .UseShellExecute = False}
        start.EnvironmentVariables("MONO_PATH") = Helpers
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        server = Process.Start(start)
        ' The module's callbacks come while a test waits on it: they are not to queue behind the test's thread.
        SynchronizationContext.SetSynchronizationContext(Nothing)
        For i As Integer = 1 To 100
            Try
                Connect()
                Exit For
            Catch ex As Exception
                Thread.Sleep(300)
            End Try
        Next
    End Sub

    ' A link of its own for each message: under Mono a duplex channel on which the module has called
    ' back does not carry the engine's next request.
    Public Function Connect() As ModuleProxy.ModuleServiceProxy
        Dim link As ModuleProxy.ModuleServiceProxy = ModuleProxy.ModuleProxy.GetModuleService("127.0.0.1", "11141", "", Me)
        link.Init(Settings())
        Engine = link
        Return link
    End Function

    Public Function DoActionCallback(ByVal message As SerializableDictionary) As String Implements ModuleComm.Commons.ServiceContracts.IActionCallbackContract.DoActionCallback
        Received.Enqueue(New Dictionary(Of String, String)(message))
        Return Answer
    End Function

    Private Shared Function Settings() As InitData
        Dim init As New InitData()
        init.SetDictionary(New Dictionary(Of String, String) From {
            {"ModuleNumber", "41"}, {"ModuleSMSComm", "3,9600,8,None,1"}, {"ModuleNotActive", "0"}})
        Return init
    End Function

    Public Shared Sub SetMode(ByVal mode As Integer)
        For Each name As String In {"SOFTWARE\brilaVik\brilaVik SMS Server", "SOFTWARE\eyeShare\eyeShare SMS Server"}
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(name)
                key.SetValue("SMSMode", mode.ToString())
            End Using
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Engine.Close()
        server.Kill()
        server.WaitForExit()
        SetMode(0)
    End Sub
End Class

<CollectionDefinition("sms")>
Public Class SmsCollection
    Implements ICollectionFixture(Of SmsServerFixture)
End Class

<Collection("sms")>
Public Class SmsServerTests
    Private ReadOnly sms As SmsServerFixture

    Public Sub New(ByVal fixture As SmsServerFixture)
        sms = fixture
    End Sub

    Private Function Send(ByVal number As String, ByVal text As String) As Dictionary(Of String, String)
        Dim id As String = Guid.NewGuid().ToString("N")
        sms.Connect().DoAction(New SerializableDictionary(New Dictionary(Of String, String) From {
            {"UserCellNumber", number}, {"Body", text}, {"Tag", ""}, {"SMSLength", "160"}, {"MessageID", id},
            {"TimeoutDate", Now.AddMinutes(5).ToString()}}))
        Return WaitFor(Function(m) m.ContainsKey("MessageID") AndAlso m("MessageID") = id, 90)
    End Function

    Private Function WaitFor(ByVal match As Func(Of Dictionary(Of String, String), Boolean), ByVal seconds As Integer) As Dictionary(Of String, String)
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Now < deadline
            For Each m As Dictionary(Of String, String) In sms.Received
                If match(m) Then Return m
            Next
            Thread.Sleep(200)
        End While
        Return Nothing
    End Function

    Private Shared Function LastSent() As String
        Return File.ReadAllLines(Path.Combine(SmsServerFixture.ModemDir, "sent.jsonl")).Last()
    End Function

    <Fact>
    Public Sub EngineMessageReachesTheModemInPduAndCdmaMode()
        Dim ack As Dictionary(Of String, String) = Send("0541234567", "Disk full on host7")
        Assert.Equal("AlertSent", ack("ReplayMode"))
        Assert.Contains("""mode"": ""pdu"", ""number"": ""0541234567"", ""text"": ""Disk full on host7 """, LastSent())
        ' Hebrew goes as UCS-2.
        Assert.Equal("AlertSent", Send("0541234567", "הדיסק מלא")("ReplayMode"))
        Assert.Contains("""text"": ""הדיסק מלא """, LastSent())
        ' A bracket takes two septets: the text is cut to fit the 160 septets of one SMS.
        Dim alert As String = String.Concat(Enumerable.Repeat("[disk7 full] ", 11))
        Assert.Equal("AlertSent", Send("0541234567", alert)("ReplayMode"))
        Assert.Contains("""text"": """ & Left(alert, 139) & """", LastSent())

        SmsServerFixture.SetMode(1)
        Try
            ack = Send("0547654321", "Up")
        Finally
            SmsServerFixture.SetMode(0)
        End Try
        Assert.Equal("AlertSent", ack("ReplayMode"))
        Assert.Contains("""mode"": ""cdma"", ""number"": ""0547654321"", ""text"": ""Up """, LastSent())
    End Sub

    <Fact>
    Public Sub BadNumberIsAcknowledgedAsAnError()
        Dim ack As Dictionary(Of String, String) = Send("05x-bad", "Never sent")
        Assert.Equal("AlertSentError", ack("ReplayMode"))
    End Sub

    <Fact>
    Public Sub SmsGivenToTheModemReachesTheEngine()
        File.WriteAllText(Path.Combine(SmsServerFixture.ModemDir, "inbox.jsonl"),
            "{""sender"": ""+972541112233"", ""text"": ""שלום, it's done""}" & vbLf, New Text.UTF8Encoding(False))
        Dim message As Dictionary(Of String, String) = WaitFor(Function(m) m.ContainsKey("From") AndAlso m("From") = "+972541112233", 90)
        Assert.NotNull(message)
        Assert.Equal("שלום, it's done", message("Body"))
        Assert.Equal("41", message("ModuleNumber"))

        ' In CDMA mode the text comes as code page 1255; final kaf is EA.
        SmsServerFixture.SetMode(1)
        Try
            File.WriteAllText(Path.Combine(SmsServerFixture.ModemDir, "inbox.jsonl"),
                "{""sender"": ""0541112244"", ""text"": ""לך""}" & vbLf, New Text.UTF8Encoding(False))
            message = WaitFor(Function(m) m.ContainsKey("From") AndAlso m("From") = "0541112244", 90)
        Finally
            SmsServerFixture.SetMode(0)
        End Try
        Assert.Contains("ך", message("Body"))
    End Sub

    <Fact>
    Public Sub SmsTheEngineDoesNotTakeWaitsForTheNextTick()
        Dim held As Func(Of Dictionary(Of String, String), Boolean) = Function(m) m.ContainsKey("From") AndAlso m("From") = "0549990000"
        sms.Answer = "busy"
        Try
            File.WriteAllText(Path.Combine(SmsServerFixture.ModemDir, "inbox.jsonl"), "{""sender"": ""0549990000"", ""text"": ""held""}" & vbLf)
            Assert.NotNull(WaitFor(held, 90))
            Thread.Sleep(3000)
            ' Once a tick (a second), not over and over.
            Assert.InRange(sms.Received.Where(held).Count(), 1, 5)
        Finally
            sms.Answer = "ok"
        End Try
        Dim tries As Integer = sms.Received.Where(held).Count()
        Thread.Sleep(3000)
        Assert.Equal(tries + 1, sms.Received.Where(held).Count())
    End Sub

    <Fact>
    Public Sub AnIncidentAssignedBySmsReachesTheSmsServerNotModuleTwo()
        ' The console's Assign To by SMS (its channel 2, a module type) through the engine stand-in, while 017, module 2 of
        ' db/, is up and linked; the SMS row (db/041_torleRio.sql) pointed for the test at the tests' server.
        Dim engine As EngineService = New ChannelFactory(Of EngineService)(New NetTcpBinding(SecurityMode.None), "net.tcp://127.0.0.1:11000/").CreateChannel()
        Dim start As New ProcessStartInfo("mono", "welveVel.exe") With {.WorkingDirectory = Path.Combine(SmsServerFixture.Root, "out"), .UseShellExecute = False}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim executor As Process = Process.Start(start)
        Using db As New SqlConnection(engine.GetConnectionString()), port As New SqlCommand("UPDATE Modules SET Mport = @p0 WHERE Mtype = 2 AND Mport = @p1", db)
            db.Open()
            port.Parameters.AddWithValue("@p0", "11141")
            port.Parameters.AddWithValue("@p1", "11041")
            Assert.Equal(1, port.ExecuteNonQuery())
            Dim executorRow As Integer = New SqlCommand("SELECT Mnumber FROM Modules WHERE Mtype = 10 AND Deleted = 0", db).ExecuteScalar()
            Try
                Dim deadline As Date = Now.AddSeconds(30)
                While Not (engine.LoadModule(executorRow) AndAlso engine.GetModuleStatus(executorRow) = 1) AndAlso Now < deadline
                    Thread.Sleep(300)
                End While
                Dim text As String = "raid degraded " & Guid.NewGuid().ToString("N").Substring(0, 8)
                engine.NewIncident(text)
                Dim user As New SqlCommand("INSERT INTO accounts (uname, fname, lname, role, deleted, Pnumber2) VALUES (@p0, 'Sam', 'Lee', 2, 0, '0541239876'); SELECT SCOPE_IDENTITY()", db)
                user.Parameters.AddWithValue("@p0", text)
                Dim incident As New SqlCommand("SELECT Number FROM Incidents WHERE theevent = @p0", db)
                incident.Parameters.AddWithValue("@p0", text)
                Assert.True(engine.AssignTo(incident.ExecuteScalar(), user.ExecuteScalar(), 2, 1, "", 5, 0))
                deadline = Now.AddSeconds(90)
                While Not LastSent().Contains("""text"": """ & text) AndAlso Now < deadline
                    Thread.Sleep(300)
                End While
                Assert.Contains("""number"": ""0541239876"", ""text"": """ & text, LastSent())
            Finally
                port.Parameters("@p0").Value = "11041"
                port.Parameters("@p1").Value = "11141"
                port.ExecuteNonQuery()
                executor.Kill()
                executor.WaitForExit()
                engine.LoadModule(executorRow)
                engine.LoadModule(New SqlCommand("SELECT Mnumber FROM Modules WHERE Mtype = 2 AND Deleted = 0", db).ExecuteScalar())
                sms.Connect()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub NormemexWithoutMessageExits4()
        Dim start As New ProcessStartInfo("mono", "normemex.exe 3,9600,8,None,1 -p 0541234567") With {
            .WorkingDirectory = SmsServerFixture.Helpers, .UseShellExecute = False, .RedirectStandardOutput = True}
        Using normemex As Process = Process.Start(start)
            normemex.WaitForExit()
            Assert.Equal(4, normemex.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub NormemexWithABadBaudRateExits10()
        Dim start As New ProcessStartInfo("mono", "normemex.exe 3,fast,8,None,1 -p 0541234567 ""Never sent""") With {
            .WorkingDirectory = SmsServerFixture.Helpers, .UseShellExecute = False, .RedirectStandardOutput = True}
        Using normemex As Process = Process.Start(start)
            normemex.WaitForExit()
            Assert.Equal(10, normemex.ExitCode)
        End Using
    End Sub
End Class
