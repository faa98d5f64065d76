Imports System.IO
Imports System.Net.Mail
Imports Microsoft.Win32
Imports ModuleComm.Commons.DataContracts
Imports Xunit

''' <summary>
''' The e-mail module as the engine drives it (048 ModuleProxy), hosted in the test process, against the
''' mail server of stubs/MailServer (POP3 127.0.0.1:1110, SMTP 127.0.0.1:2525).
''' </summary>
Public Class EmailModuleTests
    Implements IClassFixture(Of EngineSide)

    Private ReadOnly engine As EngineSide

    Public Sub New(ByVal engine As EngineSide)
        Me.engine = engine
        engine.Received.Clear()
        OutgoingMessageQueueClear()
    End Sub

    Private Shared Sub OutgoingMessageQueueClear()
        renveLix.renveLix.OutgoingMessageQueue.Clear()
        renveLix.renveLix.IncomingMessageQueue.Clear()
        renveLix.renveLix.SendServerAcknowledgeMessageQueue.Clear()
    End Sub

    Private Shared Function Alert(ByVal toAddress As String, ByVal subject As String) As SerializableDictionary
        Dim message As New SerializableDictionary
        message("UserEmailAddress") = toAddress
        message("Subject") = subject
        message("Body") = "Disk C: is full"
        message("Tag") = "(#17#)"
        message("TimeoutDate") = Now.AddMinutes(5).ToString()
        Return message
    End Function

    Private Shared Function Delivered(ByVal user As String, ByVal subject As String) As String
        Dim box As String = If(Environment.GetEnvironmentVariable("MAILSERVER_ROOT"), "/tmp/brilavik-mail") & "/mail/" & user & "/Maildir/new"
        If Not Directory.Exists(box) Then Return Nothing
        Return Directory.GetFiles(box).Select(Function(f) File.ReadAllText(f)).FirstOrDefault(Function(m) m.Contains(subject))
    End Function

    Private Shared Sub PutInMailbox(ByVal from As String, ByVal subject As String)
        Using smtp As New SmtpClient("127.0.0.1", 2525)
            smtp.Send(from, "brilavik@localhost", subject, "Printer 3 is out of paper")
        End Using
    End Sub

    <Fact>
    Public Sub EngineMessageIsMailedAndAcknowledged()
        Dim subject As String = "Alert " & Guid.NewGuid().ToString("N")
        Assert.Equal("ok", engine.Module.DoAction(Alert("admin@localhost", subject)))
        renveLix.Engine.timer4()
        Dim mail As String = Delivered("admin", subject)
        Assert.NotNull(mail)
        Assert.Contains("Disk C: is full", mail)
        Assert.Contains("(#17#)", mail)
        renveLix.Engine.timer6()
        Dim ack = engine.Received.Single()
        Assert.Equal("AlertSent", ack("ReplayMode"))
        Assert.Equal(subject, ack("Subject"))
    End Sub

    <Fact>
    Public Sub MailIsSentWithTheAuthenticationItsSettingsName()
        Dim subject As String = "Auth " & Guid.NewGuid().ToString("N")
        renveLix.renveLix.SMTPAuthenticationMethod = 2
        Try
            engine.Module.DoAction(Alert("admin@localhost", subject))
            renveLix.Engine.timer4()
            Assert.NotNull(Delivered("admin", subject))
            ' A plain alert goes out as plain text only.
            Assert.DoesNotContain("text/html", Delivered("admin", subject))
            renveLix.renveLix.ModuleInfoDictionary("ModulePOP3Pass") = "wrong"
            engine.Module.DoAction(Alert("admin@localhost", subject & "x"))
            renveLix.Engine.timer4()
            renveLix.Engine.timer6()
            Assert.Equal({"AlertSent", "AlertSentError"}, engine.Received.Select(Function(a) a("ReplayMode")).ToArray())
        Finally
            renveLix.renveLix.SMTPAuthenticationMethod = 0
            renveLix.renveLix.ModuleInfoDictionary("ModulePOP3Pass") = "brilavik"
        End Try
    End Sub

    <Fact>
    Public Sub MailInTheMailboxReachesTheEngineButNotARestrictedSenders()
        PutInMailbox("operator@localhost", "Printer down")
        PutInMailbox("blocked@localhost", "Spam")
        renveLix.Engine.timer3()
        Dim incoming = engine.Received.Single()
        Assert.Equal("Printer down", incoming("Subject"))
        Assert.Equal("operator@localhost", incoming("From"))
        Assert.Equal("SendingToServer", incoming("ReplayMode"))
        Assert.Equal("5", incoming("ModuleNumber"))
        Assert.Contains("Printer 3 is out of paper", incoming("Body"))
        renveLix.Engine.timer3()
        Assert.Single(engine.Received)
    End Sub

    <Fact>
    Public Sub MailWithNoToAddressReachesTheEngine()
        Dim mail As New MailMessage With {.From = New MailAddress("operator@localhost"), .Subject = "Bcc only", .Body = "text"}
        mail.Bcc.Add("brilavik@localhost")
        Using smtp As New SmtpClient("127.0.0.1", 2525)
            smtp.Send(mail)
        End Using
        renveLix.Engine.timer3()
        Assert.Equal("Bcc only", engine.Received.Single()("Subject"))
    End Sub

    <Fact>
    Public Sub MessageToARestrictedAddressIsNotForwarded()
        Dim mail As New MailMessage("operator@localhost", "blocked@localhost", "To the blocked", "text")
        mail.Bcc.Add("brilavik@localhost")
        Using smtp As New SmtpClient("127.0.0.1", 2525)
            smtp.Send(mail)
        End Using
        renveLix.Engine.timer3()
        Assert.Empty(engine.Received)
    End Sub

    <Fact>
    Public Sub UnansweredMessagesWaitForTheNextTick()
        Dim engineGone As SerializableDictionary = Nothing
        renveLix.renveLix.IncomingMessageQueue.Enqueue(New Dictionary(Of String, String) From {{"Subject", "held"}})
        engine.Answer = "busy"
        Try
            renveLix.Engine.timer3()
        Finally
            engine.Answer = "ok"
        End Try
        Assert.Single(engine.Received)
        Assert.Equal(1, renveLix.renveLix.IncomingMessageQueue.Count)
        renveLix.Engine.timer3()
        Assert.Equal(0, renveLix.renveLix.IncomingMessageQueue.Count)
    End Sub

    <Fact>
    Public Sub CheckStatusReportsTheCountersAndEndsAnEngineDownAlert()
        engine.Module.DoAction(Alert("admin@localhost", "one"))
        engine.Module.DoAction(Alert("admin@localhost", "two"))
        Assert.Equal("Status:0:2:0:0", engine.Module.CheckStatus())
        OutgoingMessageQueueClear()
        ' The engine stops asking: after GAASMonitorTimeout ticks the administrators are alerted once.
        For tick As Integer = 1 To 6
            renveLix.Engine.timer7()
        Next
        Dim down As Dictionary(Of String, String) = renveLix.renveLix.OutgoingMessageQueue.Dequeue()
        Assert.Equal("admin@localhost", down("UserEmailAddress"))
        Assert.Equal("eyeShare server is down", down("Body"))
        Assert.Equal(0, renveLix.renveLix.OutgoingMessageQueue.Count)
        ' It answers again.
        engine.Module.CheckStatus()
        Dim up As Dictionary(Of String, String) = renveLix.renveLix.OutgoingMessageQueue.Dequeue()
        Assert.Equal("eyeShare server is up", up("Body"))
    End Sub

End Class

''' <summary>
''' The engine's side (tests/Shared/EngineSide.vb): seeds the e-mail registry settings as the service's
''' start does (the ports from this project's app.config), starts the module's host, opens the module
''' through 048 and inits it.
''' </summary>
Partial Public Class EngineSide

    Public Sub New()
        Dim settings As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik\brilaVik Email Server")
        settings.SetValue("RestrictedEmails", New String() {"blocked@localhost = ""spam source"""}, RegistryValueKind.MultiString)
        renveLix.SeedSettings("SOFTWARE\brilaVik\brilaVik Email Server")
        renveLix.renveLix.regis()
        renveLix.AsynchronousSocketListener.StartListening()
        Open("11101", New Dictionary(Of String, String) From {
            {"ModuleNumber", "5"}, {"GAASIPAddress", "127.0.0.1"}, {"ModuleNotActive", "0"},
            {"ModulePOP3", "127.0.0.1"}, {"ModulePOP3User", "brilavik"}, {"ModulePOP3Pass", "brilavik"},
            {"ModuleSMTP", "127.0.0.1"}, {"ModuleSMTPOut", "brilavik@localhost"},
            {"AdminUsersList", "Email:admin@localhost#$#Phone:0501234567#$#"},
            {"GAASMonitorTimeout", "3"}, {"GAASMonitorTimes", "1"},
            {"GAASDownMSG", "eyeShare server is down"}, {"GAASDownMSGU", "eyeShare server is up"}})
        ' Mail left from an earlier run.
        renveLix.Engine.timer3()
    End Sub
End Class
