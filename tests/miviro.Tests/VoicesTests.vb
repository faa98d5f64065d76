Imports Xunit

' Recordings (workflow tools): the recordings grid and its Voices dialog, which records through the WaveEx control
' (stubs/TAPIEx), plays it back and stores the wave in the database.
Public Class VoicesTests

    <Fact>
    Public Sub ARecordingIsRecordedPlayedAndStored()
        LoggedIn.AsUser()
        Dim name = Unique("rec")
        Dim screen = Open(Of VoicesControl)("WorkflowDesignerTree", "Recordings")
        Assert.Empty(WithDialog(Of Voices)(Sub(d)
                                               d.NameText.Text = name
                                               d.StartBtn.PerformClick()
                                               Dim until = Now.AddMilliseconds(700)
                                               While Now < until
                                                   Application.DoEvents()
                                               End While
                                               d.StopBtn.PerformClick()
                                               Assert.True(d.LoadBtn.Enabled)
                                               d.PlayBtn.PerformClick()
                                               d.OKBtn.PerformClick()
                                           End Sub, Sub() Click(screen, "Newbtn")))
        Dim wave = CType(ReadBack("SELECT Binary FROM TBL_Wavfile WHERE Name = @p0", name), Byte())
        Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(wave, 0, 4))
        Assert.True(wave.Length > 44)
    End Sub

    <Fact>
    Public Sub ARecordingNeedsANameOfItsOwn()
        LoggedIn.AsUser()
        Dim name = Unique("rec")
        Dim screen = Open(Of VoicesControl)("WorkflowDesignerTree", "Recordings")
        Dim save = Function(text As String) WithDialog(Of Voices)(Sub(d)
                                                                      d.NameText.Text = text
                                                                      d.OKBtn.PerformClick()
                                                                      If d.Visible Then d.CancelBtn.PerformClick()
                                                                  End Sub, Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Recording name is missing"}, save(""))
        Assert.Equal({"Recording name contains invalid characters"}, save("it's"))
        save(name)
        Assert.Equal({"Recording name alrady exists"}, save(name))
    End Sub

    <Fact>
    Public Sub EachRecordingStopsByItselfAtThirtyTicks()
        LoggedIn.AsUser()
        Dim screen = Open(Of VoicesControl)("WorkflowDesignerTree", "Recordings")
        WithDialog(Of Voices)(Sub(d)
                                  d.NameText.Text = Unique("rec")
                                  d.Timer1.Interval = 10
                                  For Each take In {1, 2}
                                      d.StartBtn.PerformClick()
                                      Dim until = Now.AddSeconds(10)
                                      While d.StopBtn.Enabled AndAlso Now < until
                                          Application.DoEvents()
                                      End While
                                      Assert.False(d.StopBtn.Enabled, "recording " & take & " still runs")
                                  Next
                                  d.CancelBtn.PerformClick()
                              End Sub, Sub() Click(screen, "Newbtn"))
    End Sub

End Class
