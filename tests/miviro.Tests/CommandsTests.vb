Imports Xunit

' Commands (workflow tools): the commands grid and its Commands dialog; Run saves the command, hands it to the engine
' and waits for the result the engine puts in ExecutionLog (here written by the test in the engine's place, since the
' engine stand-in does not run commands).
Public Class CommandsTests

    Private Shared Function Fill(ByVal name As String, ByVal path As String, ByVal device As String) As Action(Of Commands)
        Return Sub(d)
                   d.TextBox1.Text = name
                   d.TextBox3.Text = path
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
        Dim screen = Open(Of CommandsControl)("WorkflowDesignerTree", "Commands")

        Assert.Empty(WithDialog(Fill(name, "hostname", host), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Number FROM TBL_Commands WHERE Name = @p0", name))
        Assert.Equal(device, CInt(ReadBack("SELECT DeviceNumber FROM TBL_Commands WHERE Number = @p0", number)))

        ' Run from the dialog: the engine gets the command; its result, once in ExecutionLog, replaces "Executing...".
        Dim shownResult As String = Nothing
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    Dim waiting = Application.OpenForms.OfType(Of Notification)().FirstOrDefault(Function(n) n.Visible)
                                    If waiting Is Nothing Then Return
                                    If waiting.OKButton.Visible Then
                                        shownResult = waiting.Label1.Text
                                        waiting.OKButton.PerformClick()
                                    ElseIf waiting.Label1.Text = "Executing..." AndAlso CInt(ReadBack("SELECT COUNT(*) FROM ExecutionLog WHERE Commandnumber = @p0", number)) = 0 Then
                                        Dim sent = CStr(ReadBack("SELECT Params FROM engine_messages WHERE Direction = 'out' AND Subject = @p0 ORDER BY Number DESC", name))
                                        Dim stamp = sent.Split(ControlChars.Lf).First(Function(l) l.StartsWith("EventNumber=")).Substring(12)
                                        ReadBack("INSERT INTO ExecutionLog (Commandnumber, Eventnumber, Date, Result) VALUES (@p0, @p1, @p2, '$%^host1$%^')", number, stamp, Now)
                                    End If
                                End Sub
        answer.Start()
        Dim dialog As New Commands(number, True)
        dialog.Show()
        dialog.UltraButton2.PerformClick()
        answer.Stop()
        dialog.Close()
        Assert.Equal("host1", shownResult)
    End Sub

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
