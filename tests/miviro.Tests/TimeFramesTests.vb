Imports Xunit

' Time Frames (Studio): the time frames grid and its TimeFrames dialog.
Public Class TimeFramesTests

    Private Shared Function Fill(ByVal name As String, Optional ByVal untilDate As Date = Nothing) As Action(Of TimeFrames)
        Return Sub(d)
                   d.NameText.Text = name
                   d.TimeZoneCB.SelectedItem = d.TimeZoneCB.Items.ValueList.FindByDataValue("Europe/London")
                   d.IsDaily.Checked = False
                   d.isMon.Checked = True
                   d.isTue.Checked = True
                   If untilDate <> Nothing Then d.EVDate.Value = untilDate
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub ATimeFrameIsAddedWithItsDaysAndEdited()
        LoggedIn.AsUser()
        Dim name = Unique("tf")
        Dim screen = Open(Of TimeFramesControl)("StudioTree", "Time Frames")

        Assert.Empty(WithDialog(Fill(name), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Tnumber FROM TimeFrames WHERE Name = @p0", name))
        Assert.Equal("0110000", ReadBack("SELECT Days FROM TimeFrames WHERE Tnumber = @p0", number))

        SelectRow(screen, number)
        WithDialog(Of TimeFrames)(Sub(d)
                                      Assert.True(d.isTue.Checked)
                                      Assert.False(d.isWed.Checked)
                                      d.isWed.Checked = True
                                      d.DescText.Text = "edited"
                                      d.OKBtn.PerformClick()
                                  End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal("0111000", ReadBack("SELECT Days FROM TimeFrames WHERE Tnumber = @p0", number))
        Assert.Equal("edited", ReadBack("SELECT Description FROM TimeFrames WHERE Tnumber = @p0", number))
    End Sub

    <Fact>
    Public Sub ATimeFrameNeedsANameOfItsOwnAndAFutureEnd()
        LoggedIn.AsUser()
        Dim name = Unique("tf")
        Dim screen = Open(Of TimeFramesControl)("StudioTree", "Time Frames")
        Assert.Equal({"Time frame name is missing"}, WithDialog(Fill(""), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"End date should be in the future"}, WithDialog(Fill(name, Today.AddDays(-2)), Sub() Click(screen, "Newbtn")))
        WithDialog(Fill(name), Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Time frame already exists"}, WithDialog(Fill(name), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM TimeFrames WHERE Name = @p0", name)))
    End Sub

    <Fact>
    Public Sub AValidityOfTodayStartsNoEarlierThanNow()
        LoggedIn.AsUser()
        Dim screen = Open(Of TimeFramesControl)("StudioTree", "Time Frames")
        Dim before = Now
        WithDialog(Of TimeFrames)(Sub(d)
                                      d.SVDate.Value = Today
                                      d.EVDate.Value = Today
                                      Assert.True(Format(d.SVTime.Value, "HH:mm") >= Format(before, "HH:mm"), Format(d.SVTime.Value, "HH:mm"))
                                      d.CancelBtn.PerformClick()
                                  End Sub, Sub() Click(screen, "Newbtn"))
    End Sub

End Class
