Imports Xunit

' The incidents management screens of the management window: classifications (the classifications dialog) and
' devices and incidents, whose delete keeps what a saved workflow uses (055's checks).
Public Class IncidentsManagementTests

    <Fact>
    Public Sub AClassificationIsAddedAndANameIsAskedFor()
        LoggedIn.AsUser()
        Dim name = Unique("class")
        Dim screen = Open(Of ClassificationsControl)("IncidentManagementTree", "Classifications")
        Dim messages = WithDialog(Of classifications)(Sub(d)
                                                          d.OKBtn.PerformClick()
                                                          d.NameTxt.Text = name
                                                          d.DescriptionTxt.Text = "disks"
                                                          d.OKBtn.PerformClick()
                                                      End Sub, Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Classification name is missing"}, messages)
        Assert.Equal("disks", ReadBack("SELECT Description FROM Classifications_type WHERE cname = @p0", name))
    End Sub

    <Fact>
    Public Sub ADeviceAWorkflowUsesIsNotDeleted()
        LoggedIn.AsUser()
        Dim free = NewDevice(Unique("host"))
        Dim used = NewDevice(Unique("host"))
        Dim workflow = Unique("wf")
        ReadBack("INSERT INTO Plans (Name, Xoml, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, @p1, 0, 0, 0)", workflow,
               "<SequentialWorkflowActivity xmlns:ns0=""clr-namespace:ActivityLibrary;Assembly=ActivityLibrary"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/workflow""><ns0:RunCommand HostId=""" & used & """ /></SequentialWorkflowActivity>")
        ' the dashboard the console keeps behind the management window (Loader.LoadControls), which a delete reloads
        DashboardForm = New DashboardPage
        DashboardForm.Show()
        DashboardForm.Hide()
        Try
            Dim screen = Open(Of HostsControl)("IncidentManagementTree", "Devices")
            SelectRow(screen, used)
            Dim remark = ""
            WithDialog(Of DeleteList)(Sub(d)
                                          Assert.False(d.OKBtn.Enabled)
                                          remark = CStr(d.UltraGrid1.Rows(0).Cells("Remark").Value)
                                          d.CancelBtn.PerformClick()
                                      End Sub, Sub() Click(screen, "DeleteBtn"))
            Assert.Contains("Workflow " & workflow, remark)
            SelectRow(screen, free)
            WithDialog(Of DeleteList)(Sub(d)
                                          Assert.True(d.OKBtn.Enabled, String.Concat(d.UltraGrid1.Rows(0).Cells("Name").Value, ": ", d.UltraGrid1.Rows(0).Cells("Remark").Value))
                                          d.OKBtn.PerformClick()
                                      End Sub, Sub() Click(screen, "DeleteBtn"))
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Hosts WHERE Hnumber = @p0", free)))
            Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Hosts WHERE Hnumber = @p0", used)))
        Finally
            CloseDashboard()
        End Try
    End Sub

    <Fact>
    Public Sub AnIncidentIsDisabledEnabledAndDeletedUnlessAWorkflowUsesIt()
        LoggedIn.AsUser()
        Dim free = NewIncident("fan " & Guid.NewGuid().ToString("N"))
        Dim used = NewIncident("psu " & Guid.NewGuid().ToString("N"))
        ReadBack("INSERT INTO Plans (Name, Xoml, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, @p1, 0, 0, 0)", Unique("wf"),
               "<SequentialWorkflowActivity xmlns:ns0=""clr-namespace:ActivityLibrary;Assembly=ActivityLibrary"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/workflow""><ns0:ResetIncident IncidentNumber=""" & used & """ /></SequentialWorkflowActivity>")
        DashboardForm = New DashboardPage
        DashboardForm.Show()
        DashboardForm.Hide()
        Try
            Dim screen = Open(Of IncidentsControl)("IncidentManagementTree", "Incidents")
            Dim menu = Sub(text As String) screen.SingleRowMenuItems.OfType(Of ToolStripMenuItem)().First(Function(m) m.Text = text).PerformClick()
            SelectRow(screen, free)
            menu("Disable")
            Assert.Equal(4, CInt(ReadBack("SELECT State1 FROM Incidents WHERE Number = @p0", free)))
            SelectRow(screen, free)
            menu("Enable")
            Assert.Equal(1, CInt(ReadBack("SELECT State1 FROM Incidents WHERE Number = @p0", free)))
            For Each incident In {used, free}
                SelectRow(screen, incident)
                WithDialog(Of DeleteList)(Sub(d) If d.OKBtn.Enabled Then d.OKBtn.PerformClick() Else d.CancelBtn.PerformClick(), Sub() Click(screen, "DeleteBtn"))
            Next
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Incidents WHERE Number = @p0", free)))
            Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Incidents WHERE Number = @p0", used)))

            ' an incident of a service that has other incidents too is offered, with the service named
            Dim linked = NewIncident("cpu " & Guid.NewGuid().ToString("N")), service = Unique("svc")
            Dim problem = CInt(ReadBack("INSERT INTO TBL_Problems (Name) VALUES (@p0); SELECT SCOPE_IDENTITY()", service))
            ReadBack("INSERT INTO TBL_Problems_Array (Pnumber, Incident_Number) VALUES (@p0, @p1), (@p0, @p2)", problem, linked, used)
            ReloadAndSelect(screen, linked)
            Dim remark = ""
            WithDialog(Of DeleteList)(Sub(d)
                                          remark = CStr(d.UltraGrid1.Rows(0).Cells("Remark").Value)
                                          d.CancelBtn.PerformClick()
                                      End Sub, Sub() Click(screen, "DeleteBtn"))
            Assert.Contains("Service " & service, remark)
        Finally
            CloseDashboard()
        End Try
    End Sub

End Class
