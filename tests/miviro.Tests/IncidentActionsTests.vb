Imports Xunit

' The incident actions of the dashboard's context menu (DashboardGrid) and of the incident window (IncidentManagemenet),
' each through the dialog it opens; what they write is read back from the database.
Public Class IncidentActionsTests

    Private Shared Sub Menu(ByVal text As String)
        DashboardForm.DashboardGridControl.SingleRowMenuItems.OfType(Of ToolStripMenuItem)().Single(Function(m) m.Text = text).PerformClick()
    End Sub

    <Fact>
    Public Sub DashboardTakesOwnershipSetsTheStatusMessageAndCloses()
        LoggedIn.AsUser()
        Dim number = NewIncident("service down " & Guid.NewGuid().ToString("N"))
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            SelectRow(DashboardForm.DashboardGridControl, number)
            WithDialog(Of TakeOwnership)(Sub(d) d.UltraButton1.PerformClick(), Sub() Menu("Take ownership"))
            Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM TBL_IncidentAssign WHERE IncidentNumber = @p0 AND UserNumber = 1", number)))

            WithDialog(Of StatusMessage)(Sub(d)
                                             d.UltraTextEditor1.Text = "on it"
                                             d.OKBtn.PerformClick()
                                         End Sub, Sub() Menu("Status message"))
            Assert.Equal("on it", ReadBack("SELECT StatusMessage FROM Incidents WHERE Number = @p0", number))

            WithDialog(Of CloseIncidents)(Sub(d)
                                              d.UltraTextEditor1.Text = "fixed"
                                              d.OKBtn.PerformClick()
                                          End Sub, Sub() Menu("Close"))
            Assert.Equal(3, CInt(ReadBack("SELECT State1 FROM Incidents WHERE Number = @p0", number)))
        Finally
            CloseDashboard()
        End Try
    End Sub

    <Fact>
    Public Sub TheIncidentWindowAddsARemarkToTheCurrentHistory()
        LoggedIn.AsUser()
        Dim number = NewIncident("queue full " & Guid.NewGuid().ToString("N"))
        Dim history = CInt(ReadBack("INSERT INTO TBL_Incidents_History (IncidentNumber, DateOpen) VALUES (@p0, @p1); SELECT SCOPE_IDENTITY()", number, Now))
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            SelectRow(DashboardForm.DashboardGridControl, number)
            Menu("Manage")
            Dim window = Application.OpenForms.OfType(Of IncidentManagemenet)().Single()
            Dim messages = WithDialog(Of Remark)(Sub(d)
                                                     d.OKBtn.PerformClick()
                                                     d.RemarkTxt.Text = "called the vendor"
                                                     d.OKBtn.PerformClick()
                                                 End Sub, Sub() window.RemarkBtn.PerformClick())
            Assert.Equal({"Remark message is empty"}, messages)
            Assert.Equal("called the vendor", ReadBack("SELECT Message FROM TBL_Remarks WHERE HistoryID = @p0", history))
            window.Close()
        Finally
            CloseDashboard()
        End Try
    End Sub

    <Fact>
    Public Sub DashboardPausesContinuesAndStopsTheIncidentsWorkflow()
        LoggedIn.AsUser()
        Dim number = NewIncident("link down " & Guid.NewGuid().ToString("N"))
        Dim ev = CStr(ReadBack("SELECT Eventnumber FROM Incidents WHERE Number = @p0", number))
        engineInstance.RunWorkflow(number, 0, 1, ev)
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            SelectRow(DashboardForm.DashboardGridControl, number)
            For Each action In {("Pause workflow", 3), ("Continue workflow", 1), ("Stop workflow", 4)}
                Assert.Single(Notifications.Answered(Sub() Menu(action.Item1)))
                Assert.Equal(action.Item2, CInt(ReadBack("SELECT workflowstate FROM workflowmanager WHERE IncidentNumber = @p0", number)))
            Next
        Finally
            CloseDashboard()
        End Try
    End Sub

    <Fact>
    Public Sub DashboardOpensANewIncidentOnceForADeviceAndClassification()
        LoggedIn.AsUser()
        Dim host = Unique("host"), cls = Unique("class")
        NewDevice(host)
        ReadBack("INSERT INTO Classifications_type (cname, Severity, Deleted, IsEventNumber, IncidentNumber) VALUES (@p0, 0, 0, 0, 0)", cls)
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            Dim fill = Sub(d As Newincidents)
                           d.NameCB.Text = host
                           d.ClassCB.Text = cls
                           d.OKBtn.PerformClick()
                           If d.Visible Then d.Close()
                       End Sub
            Assert.Empty(WithDialog(fill, Sub() DashboardForm.BtnNewIncident.PerformClick()))
            Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Incidents WHERE Object_Name = @p0 AND Class_Name = @p1 AND Object_Type = 0", host, cls)))
            Assert.Equal({"Incident already exists"}, WithDialog(fill, Sub() DashboardForm.BtnNewIncident.PerformClick()))
        Finally
            CloseDashboard()
        End Try
    End Sub

    <Fact>
    Public Sub DashboardAssignsAUserAndASite()
        LoggedIn.AsUser()
        Dim last = Unique("Lee")
        Dim user = CInt(ReadBack("INSERT INTO accounts (uname, fname, lname, role, deleted) VALUES (@p0, 'Ann', @p1, 2, 0); SELECT SCOPE_IDENTITY()", Unique("ann"), last))
        Dim site = Unique("North")
        Dim siteNumber = CInt(ReadBack("INSERT INTO Sites (Name, Description, Status) VALUES (@p0, '', 0); SELECT SCOPE_IDENTITY()", site))
        Dim number = NewIncident("raid degraded " & Guid.NewGuid().ToString("N"))
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            SelectRow(DashboardForm.DashboardGridControl, number)
            Assert.Equal({"User name is missing"}, WithDialog(Of Assigntos)(Sub(d)
                                                                               d.UltraComboEditor1.Text = ""
                                                                               d.OKBtn.PerformClick()
                                                                               d.UltraComboEditor1.Text = "Ann " & last
                                                                               d.UltraComboEditor2.Text = "Email"
                                                                               d.OKBtn.PerformClick()
                                                                           End Sub, Sub() Menu("Assign to")))
            Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM TBL_IncidentAssign WHERE IncidentNumber = @p0 AND UserNumber = @p1", number, user)))
            WithDialog(Of AssignSite)(Sub(d)
                                          d.UltraComboEditor1.Text = site
                                          d.OKBtn.PerformClick()
                                      End Sub, Sub() Menu("Assign site"))
            Assert.Equal(siteNumber, CInt(ReadBack("SELECT Site FROM Incidents WHERE Number = @p0", number)))
        Finally
            CloseDashboard()
        End Try
    End Sub

    <Fact>
    Public Sub AnAssignmentThatFailsSaysSo()
        LoggedIn.AsUser()
        Dim last = Unique("Ray")
        ReadBack("INSERT INTO accounts (uname, fname, lname, role, deleted) VALUES (@p0, 'Ed', @p1, 2, 0)", Unique("ed"), last)
        Dim number = NewIncident("fan failed " & Guid.NewGuid().ToString("N"))
        Dim list As New List(Of AssigntoItem) From {New AssigntoItem(number, CStr(ReadBack("SELECT Eventnumber FROM Incidents WHERE Number = @p0", number)))}
        ' a pasted timeout past the Integer range throws before the first incident is sent
        Assert.Equal({"Unable to assign user"}, WithDialog(Of Assigntos)(Sub(d)
                                                                            d.UltraComboEditor1.Text = "Ed " & last
                                                                            d.UltraComboEditor2.Text = "Email"
                                                                            d.UltraTextEditor1.Text = "9e9"
                                                                            d.OKBtn.PerformClick()
                                                                        End Sub, Sub()
                                                                                     Using assign As New Assigntos(list)
                                                                                         assign.ShowDialog()
                                                                                     End Using
                                                                                 End Sub))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_IncidentAssign WHERE IncidentNumber = @p0", number)))
    End Sub

End Class
