Imports Xunit

' The incidents management screens of the management window: problems and services added, edited, found and
' deleted unless in use; classifications and devices edited and found; an incident's properties set, reset
' and closed.
Public Class IncidentScreensTests

    ''' <summary>Types the phrase into the screen's search box and lets its timer reload the grid; gives back the rows shown.</summary>
    Private Shared Function Search(ByVal screen As eyeShareGrid.Grid, ByVal phrase As String) As Integer
        screen.Controls.Find("SearchTxt", True)(0).Text = phrase
        Pump(1500)
        Return Rows(screen).Rows.Count
    End Function

    Private Shared Function Workflow(ByVal attribute As String, ByVal number As Integer) As String
        Dim name = Unique("wf")
        ReadBack("INSERT INTO Plans (Name, Xoml, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, @p1, 0, 0, 0)", name,
               "<SequentialWorkflowActivity xmlns:ns0=""clr-namespace:ActivityLibrary;Assembly=ActivityLibrary"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/workflow""><ns0:ResetIncident " & attribute & "=""" & number & """ /></SequentialWorkflowActivity>")
        Return name
    End Function

    Private Shared Sub WithDashboard(ByVal job As Action)
        LoggedIn.AsUser()
        DashboardForm = New DashboardPage
        DashboardForm.Show()
        DashboardForm.Hide()
        Try
            job()
        Finally
            CloseDashboard()
        End Try
    End Sub

    <Fact>
    Public Sub AProblemIsAddedEditedFoundAndDeletedUnlessAWorkflowUsesIt()
        WithDashboard(
            Sub()
                Dim member = NewIncident(Unique("member"))
                ReadBack("UPDATE Incidents SET Object_Name = @p0 WHERE Number = @p1", "dev " & member, member)
                Public_Subs.ReloadIncidents()
                Dim name = Unique("problem")
                Dim screen = Open(Of ProblemsControl)("IncidentManagementTree", "Problems")
                Dim messages = WithDialog(Of Problems)(Sub(d)
                                                           d.OKBtn.PerformClick()
                                                           d.TextBox1.Text = name
                                                           d.TextBox2.Text = "Storage"
                                                           d.TextBox3.Text = "storage down"
                                                           d.TextBox5.Text = "storage up"
                                                           d.TextBox8.Text = "5"
                                                           d.TextBox6.Text = "60"
                                                           d.TextBox9.Text = "60"
                                                           d.NameCB.Text = "dev " & member
                                                           d.ClassCB.Text = "Disk"
                                                           d.AddBtn.PerformClick()
                                                           d.OKBtn.PerformClick()
                                                       End Sub, Sub() Click(screen, "Newbtn"))
                Assert.Equal({"Problem name is missing"}, messages)
                Dim problem = CInt(ReadBack("SELECT pnumber FROM TBL_Problems WHERE Name = @p0", name))
                Dim incident = CInt(ReadBack("SELECT Number FROM Incidents WHERE IsProblem = @p0 AND Object_Type = 10", problem))
                Assert.Equal(member, CInt(ReadBack("SELECT Incident_Number FROM TBL_Problems_Array WHERE pnumber = @p0", problem)))

                Assert.Equal(1, Search(screen, name))
                ' another problem of the same classification: its name is not taken, its classification not changed
                Dim other = Unique("problem")
                Dim otherIncident = NewIncident(other, objectType:=10)
                ReadBack("UPDATE Incidents SET Object_Name = @p0, Class_Name = 'Storage', IsProblem = @p1 WHERE Number = @p2", other,
                         CInt(ReadBack("INSERT INTO TBL_Problems (Name, Description) VALUES (@p0, 'Storage'); SELECT SCOPE_IDENTITY()", other)), otherIncident)
                SelectRow(screen, incident)
                messages = WithDialog(Of Problems)(Sub(d)
                                                       Assert.Equal(1, d.GridControl1.RowCount)
                                                       d.TextBox1.Text = other
                                                       d.OKBtn.PerformClick()
                                                       d.TextBox1.Text = name
                                                       d.TextBox2.Text = "Disks"
                                                       d.TextBox3.Text = "storage lost"
                                                       d.OKBtn.PerformClick()
                                                   End Sub, Sub() Click(screen, "EditBtn"))
                Assert.Equal({"Problem name already exists"}, messages)
                Assert.Equal("storage lost", ReadBack("SELECT CriticalMessage FROM TBL_Problems WHERE pnumber = @p0", problem))
                Assert.Equal("Disks", ReadBack("SELECT Class_Name FROM Incidents WHERE Number = @p0", incident))
                Assert.Equal("Storage", ReadBack("SELECT Class_Name FROM Incidents WHERE Number = @p0", otherIncident))

                Dim used = Workflow("IncidentNumber", incident)
                Dim remark = ""
                SelectRow(screen, incident)
                WithDialog(Of DeleteList)(Sub(d)
                                              Assert.False(d.OKBtn.Enabled)
                                              remark = CStr(d.UltraGrid1.Rows(0).Cells("Remark").Value)
                                              d.CancelBtn.PerformClick()
                                          End Sub, Sub() Click(screen, "DeleteBtn"))
                Assert.Contains("Workflow " & used, remark)
                ReadBack("DELETE FROM Plans WHERE Name = @p0", used)
                SelectRow(screen, incident)
                WithDialog(Of DeleteList)(Sub(d) d.OKBtn.PerformClick(), Sub() Click(screen, "DeleteBtn"))
                Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_Problems WHERE pnumber = @p0", problem)))
                Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Incidents WHERE Number = @p0", incident)))
            End Sub)
    End Sub

    <Fact>
    Public Sub ProblemsDeletedTogetherTakeTheirConditionLinesAlong()
        WithDashboard(
            Sub()
                Dim problems As New List(Of Integer), incidents As New List(Of Integer)
                For Each name In {Unique("problem"), Unique("problem")}
                    problems.Add(CInt(ReadBack("INSERT INTO TBL_Problems (Name, Description) VALUES (@p0, 'Storage'); SELECT SCOPE_IDENTITY()", name)))
                    incidents.Add(NewIncident(name, objectType:=10))
                    ReadBack("UPDATE Incidents SET Object_Name = @p0, IsProblem = @p1 WHERE Number = @p2", name, problems.Last, incidents.Last)
                    ReadBack("INSERT INTO Conditions_Array (CCNumber, Type, Object, Operator, Value) VALUES (@p0, 10, @p1, 1, '')", CInt(ReadBack("INSERT INTO Conditions (Name, Type) VALUES (@p0, 0); SELECT SCOPE_IDENTITY()", Unique("cond"))), problems.Last)
                Next
                Dim screen = Open(Of ProblemsControl)("IncidentManagementTree", "Problems")
                ReloadAndSelect(screen, incidents.ToArray())
                ' both are referenced, so both come unticked: the user ticks both
                WithDialog(Of DeleteList)(Sub(d)
                                              problems.ForEach(AddressOf d.ModifyCollection)
                                              d.OKBtn.PerformClick()
                                          End Sub, Sub() Click(screen, "DeleteBtn"))
                Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_Problems WHERE pnumber IN (@p0, @p1)", problems(0), problems(1))))
                Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Conditions_Array WHERE Type = 10 AND Object IN (@p0, @p1)", problems(0), problems(1))))
            End Sub)
    End Sub

    <Fact>
    Public Sub AServiceIsAddedEditedFoundAndDeletedUnlessAnIncidentWatchesIt()
        WithDashboard(
            Sub()
                Dim name = Unique("service"), siteName = Unique("site")
                Dim site = CInt(ReadBack("INSERT INTO Sites (Name, Description, Status, TimeZone) VALUES (@p0, '', 0, 'UTC'); SELECT SCOPE_IDENTITY()", siteName))
                ' the console's site names, reloaded as the Sites screen does after it adds one
                SiteDictionary = GetInfo.Load_Sites()
                Dim screen = Open(Of ServicesControl)("IncidentManagementTree", "Services")
                Dim messages = WithDialog(Of Services)(Sub(d)
                                                           d.OKBtn.PerformClick()
                                                           d.NameTxt.Text = name
                                                           d.DescriptionTxt.Text = "spooler"
                                                           d.SiteCb.Text = siteName
                                                           d.OKBtn.PerformClick()
                                                       End Sub, Sub() Click(screen, "Newbtn"))
                Assert.Equal({"Service name is missing"}, messages)
                Dim service = CInt(ReadBack("SELECT Hnumber FROM Hosts WHERE Hname = @p0 AND DeviceType = 1 AND Site = @p1", name, site))

                Assert.Equal(1, Search(screen, name))
                SelectRow(screen, service)
                WithDialog(Of Services)(Sub(d)
                                            Assert.Equal("spooler", d.DescriptionTxt.Text)
                                            d.DescriptionTxt.Text = "print spooler"
                                            d.OKBtn.PerformClick()
                                        End Sub, Sub() Click(screen, "EditBtn"))
                Assert.Equal("print spooler", ReadBack("SELECT Hdescription FROM Hosts WHERE Hnumber = @p0", service))

                Dim watcher = NewIncident(Unique("watch"), objectType:=1)
                ReadBack("UPDATE Incidents SET Host_number = @p0, Object_Name = @p1 WHERE Number = @p2", service, name, watcher)
                Dim remark = ""
                ReloadAndSelect(screen, service)
                WithDialog(Of DeleteList)(Sub(d)
                                              Assert.False(d.OKBtn.Enabled)
                                              remark = CStr(d.UltraGrid1.Rows(0).Cells("Remark").Value)
                                              d.CancelBtn.PerformClick()
                                          End Sub, Sub() Click(screen, "DeleteBtn"))
                Assert.Contains("Incident " & name, remark)
                ReadBack("DELETE FROM Incidents WHERE Number = @p0", watcher)
                ReloadAndSelect(screen, service)
                WithDialog(Of DeleteList)(Sub(d) d.OKBtn.PerformClick(), Sub() Click(screen, "DeleteBtn"))
                Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Hosts WHERE Hnumber = @p0", service)))
            End Sub)
    End Sub

    <Fact>
    Public Sub AClassificationAndADeviceAreFoundAndEdited()
        WithDashboard(
            Sub()
                Dim className = Unique("class")
                Dim classification = CInt(ReadBack("INSERT INTO Classifications_type (cname, description, severity, deleted, iseventnumber, incidentnumber) VALUES (@p0, 'old', 0, 0, 0, 0); SELECT SCOPE_IDENTITY()", className))
                Dim classes = Open(Of ClassificationsControl)("IncidentManagementTree", "Classifications")
                Assert.Equal(1, Search(classes, className))
                SelectRow(classes, classification)
                WithDialog(Of classifications)(Sub(d)
                                                   Assert.Equal(className, d.NameTxt.Text)
                                                   d.DescriptionTxt.Text = "memory"
                                                   d.OKBtn.PerformClick()
                                               End Sub, Sub() Click(classes, "EditBtn"))
                Assert.Equal("memory", ReadBack("SELECT description FROM Classifications_type WHERE cnumber = @p0", classification))

                Dim hostName = Unique("host")
                Dim host = CInt(ReadBack("INSERT INTO Hosts (Hname, Hdescription, IPAddress, Deleted, DeviceType, Site, Platform) VALUES (@p0, 'rack', '', 0, 0, 0, 0); SELECT SCOPE_IDENTITY()", hostName))
                Dim taken = Unique("host")
                ReadBack("INSERT INTO Hosts (Hname, Hdescription, IPAddress, Deleted, DeviceType, Site, Platform) VALUES (@p0, '', '', 0, 0, 0, 0)", taken)
                Dim devices = Open(Of HostsControl)("IncidentManagementTree", "Devices")
                Assert.Equal(1, Search(devices, hostName))
                SelectRow(devices, host)
                Dim messages = WithDialog(Of Hosts)(Sub(d)
                                                        Assert.Equal("rack", d.TextBox2.Text)
                                                        d.TextBox1.Text = taken
                                                        d.OKBtn.PerformClick()
                                                        d.TextBox1.Text = hostName
                                                        d.TextBox3.Text = "127.0.0.1"
                                                        d.OKBtn.PerformClick()
                                                    End Sub, Sub() Click(devices, "EditBtn"))
                Assert.Equal({"Device name already exists"}, messages)
                Assert.Equal("127.0.0.1", ReadBack("SELECT IPAddress FROM Hosts WHERE Hnumber = @p0", host))
            End Sub)
    End Sub

    <Fact>
    Public Sub AnIncidentIsFoundItsPropertiesSetAndItIsResetAndClosed()
        WithDashboard(
            Sub()
                Dim oldName = Unique("class"), taken = Unique("class"), className = Unique("class")
                Dim numbers = {oldName, taken, className}.Select(Function(name) CInt(ReadBack("INSERT INTO Classifications_type (cname, description, severity, deleted, iseventnumber, incidentnumber) VALUES (@p0, '', 0, 0, 0, 0); SELECT SCOPE_IDENTITY()", name))).ToList()
                Dim text = Unique("overheat")
                Dim incident = NewIncident(text), other = NewIncident(Unique("other"))
                Dim device = NewDevice(Unique("host"))
                ReadBack("UPDATE Incidents SET Host_number = @p3, Class_number = @p1, Class_Name = @p2, AlertMax = 0 WHERE Number = @p0", incident, numbers(0), oldName, device)
                ReadBack("UPDATE Incidents SET Host_number = @p0, Class_number = @p1 WHERE Number = @p2", device, numbers(1), other)
                Dim screen = Open(Of IncidentsControl)("IncidentManagementTree", "Incidents")
                Assert.Equal(1, Search(screen, text))
                SelectRow(screen, incident)
                Dim messages = WithDialog(Of IncidentProperties)(Sub(d)
                                                                     Assert.Equal(oldName, d.ComboBox1.Text)
                                                                     d.ComboBox1.Text = taken
                                                                     d.OKBtn.PerformClick()
                                                                     d.ComboBox1.Text = className
                                                                     d.CheckBox1.Checked = True
                                                                     d.OKBtn.PerformClick()
                                                                 End Sub, Sub() Click(screen, "EditBtn"))
                Assert.Single(messages)
                Assert.EndsWith(" - " & taken & " already exists", messages(0))
                Assert.Equal(className, ReadBack("SELECT Class_Name FROM Incidents WHERE Number = @p0", incident))
                Assert.Equal(1, CInt(ReadBack("SELECT AlertMax FROM Incidents WHERE Number = @p0", incident)))
                ' one whose AlertMax was never set can be saved too
                ReloadAndSelect(screen, NewIncident(text & " again"))
                WithDialog(Of IncidentProperties)(Sub(d)
                                                      Assert.True(d.OKBtn.Enabled)
                                                      d.CancelBtn.PerformClick()
                                                  End Sub, Sub() Click(screen, "EditBtn"))

                SelectRow(screen, incident)
                WithDialog(Of DeleteList)(Sub(d) d.OKBtn.PerformClick(), Sub() Click(screen, "ResetBtn"))
                Assert.Equal(3, CInt(ReadBack("SELECT State1 FROM Incidents WHERE Number = @p0", incident)))
                ReadBack("UPDATE Incidents SET State1 = 1 WHERE Number = @p0", incident)
                ReloadAndSelect(screen, incident)
                WithDialog(Of CloseIncidents)(Sub(d)
                                                  d.UltraTextEditor1.Text = "fan replaced"
                                                  d.OKBtn.PerformClick()
                                              End Sub, Sub() Click(screen, "CloseBtn"))
                Assert.Equal("fan replaced", ReadBack("SELECT StatusMessage FROM Incidents WHERE Number = @p0", incident))
            End Sub)
    End Sub

End Class
