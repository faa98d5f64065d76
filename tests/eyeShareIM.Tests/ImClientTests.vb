Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports ModuleComm.Commons.DataContracts
Imports Syncfusion.Windows.Forms.Grid
Imports Xunit

''' <summary>
''' The IM client's window (Form1) in the test process, under a display, with its settings in a folder of
''' its own and its module service on the test's port; the engine's side pushes an alert through 048.
''' </summary>
Public Class ImClientTests

    <Fact>
    Public Sub PushedAlertShowsInTheGridAndItsAcceptGoesBack()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "eyeshareim-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "eyeShare IM"))
        File.WriteAllText(Path.Combine(folder, "eyeShare IM", "Conf.ini"), "PopUP = 0" & vbCrLf & "SoundAlert = 0" & vbCrLf & "MessageTimeout = 120" & vbCrLf & "HistoryRecords = 100" & vbCrLf & "AcceptPopUP = 0" & vbCrLf)
        Dim product As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\eyeShare")
        Dim installed As Object = product.GetValue("InstallationPath")
        product.SetValue("InstallationPath", folder)
        Dim form As New eyeShareIM.Form1
        Try
            form.Show()
            Dim engine As New EngineSide
            engine.Module.DoAction(New SerializableDictionary From {
                {"Body", "Disk full on SRV3"}, {"RespondRequired", "1"}, {"Tag", "(#31#)"}, {"EventNumber", "E-31"},
                {"LineNumber", "31"}, {"Timeout", "300"}, {"ObjectNumber", "4"}, {"Spelled", ""},
                {"ResponseKeys", "Response<VBCRLF>Decline"}, {"FileName", ""}, {"TimeoutDate", Now.AddMinutes(5).ToString()}})
            Dim grid As GridControl = form.Controls.Find("GridControl1", True)(0)
            Assert.True(Until(Function() grid(1, 2).CellValue = "Disk full on SRV3"))
            Assert.Equal("Waiting For Response", grid(1, 3).CellValue)
            Assert.True(Until(Function() engine.Sent("AlertSent", "31").Length > 0))

            grid.Selections.Add(GridRangeInfo.Row(1))
            DirectCast(form.Controls.Find("ToolStripEx1", True)(0), ToolStrip).Items("AcceptButton").PerformClick()
            Assert.Equal("Response", grid(1, 3).CellValue)
            Assert.True(Until(Function() engine.Sent("SendingToServer", "31").Length > 0))
            Assert.Equal("(#31#)", engine.Sent("SendingToServer", "31").Single()("Tag"))

            ' While the engine refuses, the acknowledgement is tried again at each tick and the window goes on.
            engine.Answer = "busy"
            engine.Module.DoAction(New SerializableDictionary From {
                {"Body", "Service down on SRV4"}, {"RespondRequired", "0"}, {"Tag", "(#32#)"}, {"EventNumber", "E-32"},
                {"LineNumber", "32"}, {"Timeout", "300"}, {"ObjectNumber", "4"}, {"Spelled", ""},
                {"ResponseKeys", ""}, {"FileName", ""}, {"TimeoutDate", Now.AddMinutes(5).ToString()}})
            Assert.True(Until(Function() engine.Sent("AlertSent", "32").Length >= 2))
            Assert.Equal("Service down on SRV4", grid(1, 2).CellValue)
        Finally
            form.Close()
            If installed IsNot Nothing Then product.SetValue("InstallationPath", installed)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the window's timers until done holds, at most 30 seconds.
    ''' </summary>
    Private Shared Function Until(ByVal done As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(30)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return done()
    End Function
End Class

''' <summary>
''' The engine's side, once the window has started its module service, inited as the engine inits an IM
''' client.
''' </summary>
Partial Public Class EngineSide

    Public Sub New()
        Dim deadline As Date = Now.AddSeconds(30)
        Do
            Try
                Using New Net.Sockets.TcpClient("127.0.0.1", 11108)
                End Using
                Exit Do
            Catch ex As Net.Sockets.SocketException When Now < deadline
                Threading.Thread.Sleep(200)
            End Try
        Loop
        Open("11108", New Dictionary(Of String, String) From {{"ModuleNumber", "8"}, {"GAASIPAddress", "127.0.0.1"}, {"ModuleNotActive", "0"}})
    End Sub

    ''' <summary>
    ''' The messages of that ReplayMode and line that the module sent.
    ''' </summary>
    Public Function Sent(ByVal replayMode As String, ByVal lineNumber As String) As SerializableDictionary()
        SyncLock Received
            Return Received.Where(Function(m) m("ReplayMode") = replayMode AndAlso m("LineNumber") = lineNumber).ToArray()
        End SyncLock
    End Function
End Class
