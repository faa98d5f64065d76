Imports Xunit

' Commands (workflow tools): the commands grid and its Commands dialog; Run saves the command, hands it to the engine
' and waits for the result the engine puts in ExecutionLog, once the remote-execution module 017 ran it.
Public Class CommandsTests

    Private Shared Function Fill(ByVal name As String, ByVal path As String, ByVal device As String, Optional ByVal parameters As String = "") As Action(Of Commands)
        Return Sub(d)
                   d.TextBox1.Text = name
                   d.TextBox3.Text = path
                   d.TextBox4.Text = parameters
                   d.DeviceCB.Text = device
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub ACommandIsAddedRunAndItsResultShown()
        LoggedIn.AsUser()
        Dim name = Unique("cmd"), host = Unique("host")
        Dim device = NewDevice(host)
        ReadBack("UPDATE Hosts SET IPAddress = '127.0.0.1' WHERE Hnumber = @p0", device)
        Dim file = IO.Path.GetTempFileName(), lines = "disk C: 12% free" & vbCrLf & "disk D: 80% free" & vbCrLf
        IO.File.WriteAllText(file, lines)
        Dim screen = Open(Of CommandsControl)("WorkflowDesignerTree", "Commands")

        ' the command is one of 017's functions, its parameters as 017 reads them
        Assert.Empty(WithDialog(Fill(name, "ReadFile", host, "Path<Value>" & file), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Number FROM TBL_Commands WHERE Name = @p0", name))
        Assert.Equal(device, CInt(ReadBack("SELECT DeviceNumber FROM TBL_Commands WHERE Number = @p0", number)))
        Assert.Equal(lines, Shown(number))
        ' 017 was linked and is stopped: the engine finds its link closed and the run fails at once
        Dim took = Stopwatch.StartNew()
        Assert.Equal("Unable to run command", Ran(number))
        Assert.InRange(took.Elapsed.TotalSeconds, 0, 5)
    End Sub

    <Fact>
    Public Sub AResultSetShowsAsText()
        ' 017 answers WriteFile with a result set, here its Error row: a folder can't be written as a file
        LoggedIn.AsUser()
        Dim name = Unique("cmd"), host = Unique("host"), folder = IO.Path.GetTempPath()
        ReadBack("UPDATE Hosts SET IPAddress = '127.0.0.1' WHERE Hnumber = @p0", NewDevice(host))
        Dim screen = Open(Of CommandsControl)("WorkflowDesignerTree", "Commands")
        Assert.Empty(WithDialog(Fill(name, "WriteFile", host, "Path<Value>" & folder & "<CBCRLF>Value<Value>x"), Sub() Click(screen, "Newbtn")))
        Dim failure = Assert.ThrowsAny(Of Exception)(Sub() IO.File.WriteAllText(folder, "x")).Message
        Assert.Equal(failure, Shown(CInt(ReadBack("SELECT Number FROM TBL_Commands WHERE Name = @p0", name))))
    End Sub

    ''' <summary>
    ''' Runs the command from its Commands dialog while 017 runs, and gives the result the console shows.
    ''' </summary>
    Private Shared Function Shown(ByVal number As Integer) As String
        ' the engine links 017 through its modules row when the command comes
        Dim executor = StartExecutor()
        Try
            Return Ran(number)
        Finally
            executor.Kill()
            executor.WaitForExit()
        End Try
    End Function

    ''' <summary>
    ''' 017 started as its README says, once it listens.
    ''' </summary>
    Friend Shared Function StartExecutor() As Process
        Dim start As New ProcessStartInfo("mono", "welveVel.exe") With {.UseShellExecute = False,
            .WorkingDirectory = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../out"))}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim executor = Process.Start(start)
        For i = 1 To 100
            Try
                Using New Net.Sockets.TcpClient("127.0.0.1", 11006)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(300)
            End Try
        Next
        Return executor
    End Function

    ''' <summary>
    ''' Runs the command from its Commands dialog and gives the result, or the failure, the console shows.
    ''' </summary>
    Private Shared Function Ran(ByVal number As Integer) As String
        ' Run from the dialog: the engine has 017 run the command; its result, once in ExecutionLog, replaces
        ' "Executing..." (a minute late, the wait is cancelled, as a user would, and the test fails; after a failure
        ' shown, at once)
        Dim shownResult As String = Nothing
        Dim late = Now.AddMinutes(1)
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    Dim waiting = Application.OpenForms.OfType(Of Notification)().FirstOrDefault(Function(n) n.Visible)
                                    If waiting Is Nothing Then Return
                                    If waiting.OKButton.Visible Then
                                        shownResult = waiting.Label1.Text
                                        waiting.OKButton.PerformClick()
                                    ElseIf Now > late OrElse shownResult IsNot Nothing Then
                                        waiting.CancelButton.PerformClick()
                                    End If
                                End Sub
        answer.Start()
        Dim dialog As New Commands(number, True)
        dialog.Show()
        dialog.UltraButton2.PerformClick()
        answer.Stop()
        dialog.Close()
        Return shownResult
    End Function

    <Fact>
    Public Sub ACommandNeedsANameOfItsOwnAndAPath()
        LoggedIn.AsUser()
        Dim name = Unique("cmd")
        Dim screen = Open(Of CommandsControl)("WorkflowDesignerTree", "Commands")
        Assert.Equal({"Command name is missing"}, WithDialog(Fill("", "x", ""), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Command path is missing"}, WithDialog(Fill(name, "", ""), Sub() Click(screen, "Newbtn")))
        WithDialog(Fill(name, "x", ""), Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Command name already exists"}, WithDialog(Fill(name, "y", ""), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM TBL_Commands WHERE Name = @p0", name)))
    End Sub

End Class
