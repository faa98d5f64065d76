Imports System.Data.SqlClient
Imports System.IO
Imports System.ServiceModel
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports ModuleComm.Commons.DataContracts
Imports ModuleComm.Commons.ServiceContracts
Imports Syncfusion.Windows.Forms.Grid
Imports Xunit

''' <summary>
''' The IM client's window (Form1) in the test process, under a display, with its settings in a folder of
''' its own and its module service on the test's port; the engine's side pushes an alert through 048, or
''' the engine stand-in sends a message.
''' </summary>
Public Class ImClientTests
    Implements IDisposable

    Private ReadOnly product As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\eyeShare")
    Private ReadOnly installed As Object = product.GetValue("InstallationPath")
    Private ReadOnly form As eyeShareIM.Form1
    Private ReadOnly grid As GridControl

    Public Sub New()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "eyeshareim-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "eyeShare IM"))
        File.WriteAllText(Path.Combine(folder, "eyeShare IM", "Conf.ini"), "PopUP = 0" & vbCrLf & "SoundAlert = 0" & vbCrLf & "MessageTimeout = 120" & vbCrLf & "HistoryRecords = 100" & vbCrLf & "AcceptPopUP = 0" & vbCrLf)
        product.SetValue("InstallationPath", folder)
        form = New eyeShareIM.Form1
        form.Show()
        grid = form.Controls.Find("GridControl1", True)(0)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        If installed IsNot Nothing Then product.SetValue("InstallationPath", installed)
    End Sub

    <Fact>
    Public Sub PushedAlertShowsInTheGridAndItsAcceptGoesBack()
        Dim engine As New EngineSide
        engine.Module.DoAction(New SerializableDictionary From {
            {"Body", "Disk full on SRV3"}, {"RespondRequired", "1"}, {"Tag", "(#31#)"}, {"EventNumber", "E-31"},
            {"LineNumber", "31"}, {"Timeout", "300"}, {"ObjectNumber", "4"}, {"Spelled", ""},
            {"ResponseKeys", "Response<VBCRLF>Decline"}, {"FileName", ""}, {"TimeoutDate", Now.AddMinutes(5).ToString()}})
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

        ' A reply the engine refuses is kept and tried again at the next tick.
        engine.Module.DoAction(New SerializableDictionary From {
            {"Body", "Disk full on SRV5"}, {"RespondRequired", "1"}, {"Tag", "(#33#)"}, {"EventNumber", "E-33"},
            {"LineNumber", "33"}, {"Timeout", "300"}, {"ObjectNumber", "4"}, {"Spelled", ""},
            {"ResponseKeys", "Response<VBCRLF>Decline"}, {"FileName", ""}, {"TimeoutDate", Now.AddMinutes(5).ToString()}})
        Assert.True(Until(Function() grid(1, 2).CellValue = "Disk full on SRV5"))
        Click(1)
        DirectCast(form.Controls.Find("ToolStripEx1", True)(0), ToolStrip).Items("AcceptButton").PerformClick()
        Assert.True(Until(Function() engine.Sent("SendingToServer", "33").Length > 0))
        engine.Answer = "ok"
        Dim tried As Integer = engine.Sent("SendingToServer", "33").Length
        Assert.True(Until(Function() engine.Sent("SendingToServer", "33").Length > tried))

        ' Accept answers the event the operator chose, also once a newer one has come in above it; with none
        ' chosen, the one that came in.
        Dim alert = Sub(line As String) engine.Module.DoAction(New SerializableDictionary From {
            {"Body", "Disk full on SRV" & line}, {"RespondRequired", "1"}, {"Tag", "(#" & line & "#)"}, {"EventNumber", "E-" & line},
            {"LineNumber", line}, {"Timeout", "300"}, {"ObjectNumber", "4"}, {"Spelled", ""},
            {"ResponseKeys", "Response<VBCRLF>Decline"}, {"FileName", ""}, {"TimeoutDate", Now.AddMinutes(5).ToString()}})
        Dim accept As ToolStripItem = DirectCast(form.Controls.Find("ToolStripEx1", True)(0), ToolStrip).Items("AcceptButton")
        grid.Selections.Clear()
        alert("34")
        Assert.True(Until(Function() grid(1, 2).CellValue = "Disk full on SRV34"))
        accept.PerformClick()
        Assert.True(Until(Function() engine.Sent("SendingToServer", "34").Length > 0))
        alert("35")
        Assert.True(Until(Function() grid(1, 2).CellValue = "Disk full on SRV35"))
        Click(1)
        alert("36")
        Assert.True(Until(Function() grid(1, 2).CellValue = "Disk full on SRV36"))
        accept.PerformClick()
        Assert.Equal("Response", grid(2, 3).CellValue)
        Assert.True(Until(Function() engine.Sent("SendingToServer", "35").Length > 0))
    End Sub

    <Fact>
    Public Sub TheEnginesMessageShowsInTheGrid()
        ' the console's New Message to the Admin by IM (999994), through the engine stand-in and the IM client's
        ' modules row (db/042_eyeShareIM.sql), pointed for the test at the test's port
        Dim engine As EngineService = New ChannelFactory(Of EngineService)(New NetTcpBinding(SecurityMode.None), "net.tcp://127.0.0.1:11000/").CreateChannel()
        Using db As New SqlConnection(engine.GetConnectionString()), port As New SqlCommand("UPDATE Modules SET Mport = @p0 WHERE Mtype = 4 AND Mport = @p1", db)
            db.Open()
            port.Parameters.AddWithValue("@p0", "11108")
            port.Parameters.AddWithValue("@p1", "11008")
            Assert.Equal(1, port.ExecuteNonQuery())
            Dim number As Integer = New SqlCommand("SELECT Mnumber FROM Modules WHERE Mport = '11108'", db).ExecuteScalar()
            Try
                ' linked once the window listens
                Assert.True(Until(Function() engine.LoadModule(number) AndAlso engine.GetModuleStatus(number) = 1, 1000))
                Dim receipts As New SqlCommand("SELECT COUNT(*) FROM engine_messages WHERE ReplayMode = 'AlertSent'", db)
                Dim received As Integer = receipts.ExecuteScalar()
                Assert.True(engine.NewMessage(6, 999994, "Admin@Dashboard<VBCRLF>1<VBCRLF>Disk full<VBCRLF>Disk full on SRV5", 0))
                Assert.True(Until(Function() grid(1, 2).CellValue = "Disk full on SRV5"))
                Assert.Equal("No Response Required", grid(1, 3).CellValue)

                ' an incident assigned to the Admin by IM waits for an answer; Respond sends it to the engine (sent once
                ' the first message's receipt is in: a call to the module crossing the module's call can hang on Mono)
                Assert.True(Until(Function() receipts.ExecuteScalar() > received))
                Assert.True(engine.NewIncident("Disk full on SRV6"))
                Dim incident As Integer = New SqlCommand("SELECT MAX(Number) FROM Incidents", db).ExecuteScalar()
                Assert.True(engine.AssignTo(incident, 1, 999994, 1, "E-" & incident, 5, 0))
                Assert.True(Until(Function() grid(1, 2).CellValue = "Disk full on SRV6"))
                Assert.Equal("Waiting For Response", grid(1, 3).CellValue)
                ' a second one, once the first one's receipt is in
                Assert.True(Until(Function() receipts.ExecuteScalar() > received + 1))
                Assert.True(engine.NewIncident("Disk full on SRV7"))
                Assert.True(engine.AssignTo(incident + 1, 1, 999994, 1, "E-" & (incident + 1), 5, 0))
                Assert.True(Until(Function() grid(1, 2).CellValue = "Disk full on SRV7"))
                ' the user turns the note popups on in 042's Settings and presses OK: Conf.ini holds them, and the
                ' window is enabled again
                Dim buttons As ToolStrip = form.Controls.Find("ToolStripEx1", True)(0)
                Dialog(Of eyeShareIM.Settings)(Sub(d)
                                                   Box(d, "CheckBox4").Checked = True
                                                   Box(d, "CheckBox5").Checked = True
                                                   DirectCast(d.Controls.Find("ButtonAdv1", True)(0), Button).PerformClick()
                                               End Sub)
                buttons.Items("SettingsButton").PerformClick()
                Dim conf As String = Path.Combine(product.GetValue("InstallationPath"), "eyeShare IM", "Conf.ini")
                Dim saved As String = File.ReadAllText(conf)
                Assert.Contains("AcceptPopUP = 1" & vbCrLf & "DeclinePopUP = 1", saved)
                Assert.True(form.Enabled)
                ' opened again, it shows them; a change cancelled leaves the file as it was and the window enabled
                Dim shown As Boolean
                Dialog(Of eyeShareIM.Settings)(Sub(d)
                                                   shown = Box(d, "CheckBox4").Checked AndAlso Box(d, "CheckBox5").Checked
                                                   Box(d, "CheckBox5").Checked = False
                                                   DirectCast(d.Controls.Find("ButtonAdv2", True)(0), Button).PerformClick()
                                               End Sub)
                buttons.Items("SettingsButton").PerformClick()
                Assert.True(shown)
                Assert.Equal(saved, File.ReadAllText(conf))
                Assert.True(form.Enabled)
                ' the user clicks the first message's row, then the first assignment's, and responds with a note;
                ' the window is enabled again after the note dialog
                Click(3)
                Click(2)
                Assert.True(buttons.Items("AcceptButton").Enabled)
                Note("on my way")
                buttons.Items("AcceptButton").PerformClick()
                Assert.True(form.Enabled)
                ' the second assignment is declined with a note
                Click(1)
                Note("busy")
                buttons.Items("DeclineButton").PerformClick()
                Dim answers As New SqlCommand("SELECT COUNT(*) FROM engine_messages WHERE Direction = 'in' AND ReplayMode = 'SendingToServer' AND ((Params LIKE @p0 AND Body = 'on my way') OR (Params LIKE @p1 AND Body = 'Decline busy'))", db)
                answers.Parameters.AddWithValue("@p0", "%EventNumber=E-" & incident & vbLf & "%")
                answers.Parameters.AddWithValue("@p1", "%EventNumber=E-" & (incident + 1) & vbLf & "%")
                Assert.True(Until(Function() answers.ExecuteScalar() = 2))
            Finally
                port.Parameters("@p0").Value = "11008"
                port.Parameters("@p1").Value = "11108"
                port.ExecuteNonQuery()
                engine.LoadModule(number)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Runs the window's timers until done holds (asked every so many milliseconds), at most 30 seconds.
    ''' </summary>
    Private Shared Function Until(ByVal done As Func(Of Boolean), Optional ByVal every As Integer = 50) As Boolean
        Dim deadline As Date = Now.AddSeconds(30)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(every)
        End While
        Return done()
    End Function

    ''' <summary>
    ''' Types the note into the note dialog once it shows, and sends it.
    ''' </summary>
    Private Shared Sub Note(ByVal text As String)
        Dialog(Of eyeShareIM.Messages)(Sub(d)
                                           d.Controls.Find("TextBox1", True)(0).Text = text
                                           DirectCast(d.Controls.Find("ButtonAdv1", True)(0), Button).PerformClick()
                                       End Sub)
    End Sub

    ''' <summary>
    ''' Does what the user does in the dialog of that type once it shows.
    ''' </summary>
    Private Shared Sub Dialog(Of T As Form)(ByVal user As Action(Of T))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim shown As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If shown Is Nothing OrElse Not shown.Visible Then Return
                                   timer.Dispose()
                                   user(shown)
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function Box(ByVal dialog As Form, ByVal name As String) As CheckBox
        Return dialog.Controls.Find(name, True)(0)
    End Function

    Private Sub Click(ByVal row As Integer)
        Dim x As Integer = grid.Width \ 2, r, c As Integer
        For y As Integer = 0 To grid.Height
            grid.PointToRowCol(New Drawing.Point(x, y), r, c)
            If r = row AndAlso c >= 0 Then
                GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                Return
            End If
        Next
        Throw New InvalidOperationException("row " & row & " is not shown")
    End Sub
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
