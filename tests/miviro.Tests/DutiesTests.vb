Imports Xunit

' Duties (Resources): the duties grid and its Duties dialog (supervisors, default contact, time frames).
Public Class DutiesTests

    Private Shared Function Fill(ByVal name As String, ByVal site As String) As Action(Of Duties)
        Return Sub(d)
                   d.TextBox1.Text = name
                   d.TextBox2.Text = "night shift"
                   d.ComboBox16.Text = site
                   d.TextBox3.Text = "Admin"
                   d.Button5.PerformClick()
                   d.ListBox1.SelectedIndex = 0
                   d.Button6.PerformClick()
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    Private Shared Function ActiveSite() As String
        Dim site = Unique("site")
        SitesTests.Added(site)
        Return site
    End Function

    <Fact>
    Public Sub ADutyIsAddedWithItsSupervisorAndTimeFrames()
        LoggedIn.AsUser()
        Dim site = ActiveSite()
        Dim name = Unique("duty")
        Dim screen = Open(Of DutiesControl)("ResourcesTree", "Duties")
        Assert.Empty(WithDialog(Fill(name, site), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Dnumber FROM Duty WHERE Dname = @p0 AND Site = (SELECT Number FROM Sites WHERE Name = @p1)", name, site))
        Assert.Equal(3, CInt(ReadBack("SELECT COUNT(*) FROM DutyTimeFrames WHERE DutyId = @p0", number)))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Duty_Users WHERE DutyId = @p0 AND UserId = 1 AND PermissionId = 1 AND Deleted = 0", number)))

        SelectRow(screen, number)
        Dim supervisors As Integer
        Assert.Empty(WithDialog(Of Duties)(Sub(d)
                                               supervisors = d.ListBox2.Items.Count
                                               d.TextBox2.Text = "day shift"
                                               d.OKBtn.PerformClick()
                                               If d.Visible Then d.CancelBtn.PerformClick()
                                           End Sub, Sub() Click(screen, "EditBtn")))
        Assert.Equal(1, supervisors)
        Assert.Equal("day shift", ReadBack("SELECT Ddescp FROM Duty WHERE Dnumber = @p0", number))
    End Sub

    <Fact>
    Public Sub ADutyNeedsANameOfItsOwn()
        LoggedIn.AsUser()
        Dim site = ActiveSite()
        Dim name = Unique("duty")
        Dim screen = Open(Of DutiesControl)("ResourcesTree", "Duties")
        Assert.Equal({"Duty name is missing"}, WithDialog(Fill("", site), Sub() Click(screen, "Newbtn")))
        WithDialog(Fill(name, site), Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Duty name already exists"}, WithDialog(Fill(name, site), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Duty WHERE Dname = @p0", name)))
    End Sub

    <Fact>
    Public Sub ASupervisorRemovedButKeptForHisShiftsIsDemoted()
        LoggedIn.AsUser()
        Dim name = Unique("duty")
        Dim screen = Open(Of DutiesControl)("ResourcesTree", "Duties")
        WithDialog(Fill(name, ActiveSite()), Sub() Click(screen, "Newbtn"))
        Dim number = CInt(ReadBack("SELECT Dnumber FROM Duty WHERE Dname = @p0", name))
        Dim login = Unique("sup")
        Dim user = CInt(ReadBack("INSERT INTO accounts (uname, fname, lname, role, deleted) VALUES (@p0, 'Sam', 'Berg', 2, 0); SELECT SCOPE_IDENTITY()", login))
        ReadBack("INSERT INTO Duty_Users (DutyId, UserId, PermissionId, Deleted) VALUES (@p0, @p1, 1, 0)", number, user)
        ReadBack("INSERT INTO DutyDetails (DutyId, UserId, StartTime, EndTime) VALUES (@p0, @p1, @p2, @p3)", number, user, Now.AddDays(1), Now.AddDays(1).AddHours(8))

        ' The question on his future shifts is answered Cancel: they stay, and so does he, as a plain member.
        Dim keep As New Timer With {.Interval = 100}
        AddHandler keep.Tick, Sub()
                                  For Each shown In Application.OpenForms.OfType(Of Notification)().Where(Function(n) n.Visible).ToList()
                                      shown.CancelButton.PerformClick()
                                  Next
                              End Sub
        Using d As New Duties(number, True)
            d.Show()
            d.ListBox2.SelectedItem = login & " - Sam Berg"
            d.Button2.PerformClick()
            keep.Start()
            d.OKBtn.PerformClick()
            keep.Stop()
        End Using
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Duty_Users WHERE DutyId = @p0 AND UserId = @p1 AND PermissionId = 2 AND Deleted = 0", number, user)))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM DutyDetails WHERE DutyId = @p0 AND UserId = @p1", number, user)))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Duty_Users WHERE DutyId = @p0 AND UserId = 1 AND PermissionId = 1 AND Deleted = 0", number)))
    End Sub

End Class
