Imports Xunit
Imports Syncfusion.Windows.Forms.Grid

' The incident window (IncidentManagemenet, opened by the dashboard's "Manage") and the dashboard's own actions on an
' incident: reset, run a workflow, its knowledge-base articles, its event, and an ad-hoc message to a user.
Public Class IncidentWindowTests

    Private Shared Sub Menu(ByVal text As String)
        DashboardForm.DashboardGridControl.SingleRowMenuItems.OfType(Of ToolStripMenuItem)().Single(Function(m) m.Text = text).PerformClick()
    End Sub

    ''' <summary>An open incident of host1 (its device and class numbers are its own number negated: no device or class that a
    ''' later test adds has them) with a current history entry and one instance whose rule runs a workflow.</summary>
    Private Shared Function IncidentWithInstance(ByVal text As String) As (Number As Integer, EventNumber As String)
        Dim number = NewIncident(text)
        ReadBack("UPDATE Incidents SET Host_number = -Number, Class_number = -Number WHERE Number = @p0", number)
        Dim ev = CStr(ReadBack("SELECT Eventnumber FROM Incidents WHERE Number = @p0", number))
        Dim history = CInt(ReadBack("INSERT INTO TBL_Incidents_History (IncidentNumber, DateOpen) VALUES (@p0, @p1); SELECT SCOPE_IDENTITY()", number, Now))
        ReadBack("INSERT INTO Incidents_Logs (HistoryID, IncidentNumber, Eventnumber, DateOpen, State, EventText, runworkflow, ParentEventNumber) VALUES (@p0, @p1, @p2, @p3, 1, @p4, 1, '')", history, number, ev, Now, text)
        Return (number, ev)
    End Function

    ''' <summary>Opens the dashboard, selects the incident and opens its window as "Manage" does.</summary>
    Private Shared Function Manage(ByVal number As Integer) As IncidentManagemenet
        DashboardForm = New DashboardPage
        DashboardForm.Show()
        SelectRow(DashboardForm.DashboardGridControl, number)
        Menu("Manage")
        Return Application.OpenForms.OfType(Of IncidentManagemenet)().Single()
    End Function

    Private Shared Sub CloseAll()
        For Each window In Application.OpenForms.OfType(Of IncidentManagemenet)().ToList()
            For Each logs In window.UltraGroupBox4.Controls.OfType(Of DetailedActiveLogsControl)()
                logs.DoAutomaticRefresh = False
            Next
            window.Close()
            window.Dispose()
        Next
        CloseDashboard()
    End Sub

    <Fact>
    Public Sub TheIncidentWindowResetsTheIncidentAndRunsAWorkflow()
        LoggedIn.AsUser()
        Dim incident = IncidentWithInstance("fan failed " & Guid.NewGuid().ToString("N"))
        Dim plan = Unique("restart fan")
        Dim planNumber = CInt(ReadBack("INSERT INTO Plans (Name, XomlStatus) VALUES (@p0, 0); SELECT SCOPE_IDENTITY()", plan))
        Try
            Dim window = Manage(incident.Number)
            Assert.True(window.RunworkflowBtn.Enabled)
            Dim name = Unique("none")
            Dim pick = Sub(d As RunWorkflows)
                           ' The real combo is editable by default (the stand-in's is a fixed list): a typed name.
                           d.UltraComboEditor1.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
                           d.UltraComboEditor1.Text = name
                           d.OKBtn.PerformClick()
                           If d.Visible Then d.Close()
                       End Sub
            Assert.Equal({"Workflow does not exist"}, WithDialog(pick, Sub() window.RunworkflowBtn.PerformClick()))
            name = plan
            Assert.Empty(WithDialog(pick, Sub() window.RunworkflowBtn.PerformClick()))
            Assert.Equal(planNumber, CInt(ReadBack("SELECT r.WorkflowNumber FROM workflowmanager w, engine_workflow_runs r WHERE r.WorkflowID = w.WorkflowID AND w.IncidentNumber = @p0 AND w.EventNumber = @p1", incident.Number, incident.EventNumber)))

            Assert.Equal({"Reset incident?"}, Notifications.Answered(Sub() window.ResetBtn.PerformClick()))
            Assert.Equal(3, CInt(ReadBack("SELECT State1 FROM Incidents WHERE Number = @p0", incident.Number)))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub TheIncidentWindowShowsTheIncidentsArticlesAndItsEvent()
        LoggedIn.AsUser()
        Dim text = "psu lost " & Guid.NewGuid().ToString("N")
        Dim incident = IncidentWithInstance(text)
        Dim article = Unique("Replace the PSU")
        Dim solution = CInt(ReadBack("INSERT INTO Solutions (Sname, Date_Modify, Shortdesc, Longdesc) VALUES (@p0, @p1, 'Host %HostName% lost power', 'Swap it'); SELECT SCOPE_IDENTITY()", article, Now))
        ReadBack("INSERT INTO TBL_Incidents_Solutions (SolutionNumber, Type, ObjectNumber, Rank) VALUES (@p0, 0, @p1, 1)", solution, incident.Number)
        LoggedIn.AsUser() ' a login after the incident came in: it is among the session's incidents
        Try
            Dim window = Manage(incident.Number)
            Assert.Equal(article, window.SolutionsGrid(1, 2).CellValue)
            Dim shown As (Name As String, Text As String) = Nothing
            WithDialog(Of KnowledgeBaseViews)(Sub(d)
                                                  shown = (d.UltraTextEditor1.Text, d.ShortDescTx.Text)
                                                  d.OKBtn.PerformClick()
                                              End Sub, Sub() Invoke(window, "SolutionsGrid_celldoubleclick", window.SolutionsGrid, New GridCellClickEventArgs(1, 1, Nothing)))
            Assert.Equal((article, "Host host1 lost power"), shown)

            Dim ev = ""
            WithDialog(Of DetailedMessage)(Sub(d)
                                               ev = d.TxtMessage.Text
                                               d.ExitBtn.PerformClick()
                                           End Sub, Sub() Invoke(window, "InstancesGrid_CellDoubleClick", window.InstancesGrid, New GridCellClickEventArgs(1, 3, Nothing)))
            Assert.Equal(text, ev)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub TheIncidentWindowLogsAnInstanceItCannotReadAndGoesOn()
        LoggedIn.AsUser()
        Dim incident = IncidentWithInstance("fan slow " & Guid.NewGuid().ToString("N"))
        Dim history = CInt(ReadBack("SELECT MAX(HistoryID) FROM Incidents_Logs WHERE IncidentNumber = @p0", incident.Number))
        Dim unreadable = "INSERT INTO Incidents_Logs (HistoryID, IncidentNumber, Eventnumber, DateOpen, State, EventText, runworkflow) VALUES (@p0, @p1, @p2, @p3, 1, 'no parent', 0)"
        ReadBack(unreadable, history, incident.Number, incident.EventNumber, Now)
        Try
            Dim window = Manage(incident.Number)
            window.Timer1.Enabled = False
            ReadBack(unreadable, history, incident.Number, incident.EventNumber, Now)
            Invoke(window, "Timer1_Tick", window.Timer1, EventArgs.Empty)
            ' neither the load nor the tick leaves the instances grid frozen in an update
            Assert.Equal(0, GetType(GridControl).GetField("updating", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(window.InstancesGrid))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub AHistoryEntryThatOpensWhileTheWindowIsOpenShowsItsOwnInstancesAndRemarks()
        LoggedIn.AsUser()
        Dim incident = IncidentWithInstance("fan failed " & Guid.NewGuid().ToString("N"))
        Try
            Dim window = Manage(incident.Number)
            window.Timer1.Enabled = False
            Dim text = "fan failed again " & Guid.NewGuid().ToString("N")
            Dim history = CInt(ReadBack("INSERT INTO TBL_Incidents_History (IncidentNumber, DateOpen) VALUES (@p0, @p1); SELECT SCOPE_IDENTITY()", incident.Number, Now))
            ReadBack("INSERT INTO Incidents_Logs (HistoryID, IncidentNumber, Eventnumber, DateOpen, State, EventText, runworkflow, ParentEventNumber) VALUES (@p0, @p1, @p2, @p3, 1, @p4, 1, '')", history, incident.Number, incident.EventNumber, Now, text)
            ReadBack("INSERT INTO TBL_Remarks (HistoryID, DateOpen, UserName, Message) VALUES (@p0, @p1, 'bo', 'seen again')", history, Now)
            Invoke(window, "Timer1_Tick", window.Timer1, EventArgs.Empty)
            ' the new entry, at row 1 where the selection stays, shows its own instance and remark alone
            Assert.Equal(history, CInt(window.HistoryGrid(1, 1).Tag))
            Assert.Equal({text}, Enumerable.Range(1, window.InstancesGrid.RowCount).Select(Function(r) CStr(window.InstancesGrid(r, 3).CellValue)))
            Assert.Equal("seen again", window.RemarksGrid(1, 3).CellValue)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub AProblemIncidentKeepsItsServiceRowsWhenItsWindowIsResized()
        LoggedIn.AsUser()
        Dim text = "db down " & Guid.NewGuid().ToString("N")
        Dim number = NewIncident(text, 2, 10)
        Dim history = CInt(ReadBack("INSERT INTO TBL_Incidents_History (IncidentNumber, DateOpen) VALUES (@p0, @p1); SELECT SCOPE_IDENTITY()", number, Now))
        ReadBack("INSERT INTO TBL_Services_Logs (HistoryID, DateOpen, IncidentState, IncidentNumber, IncidentEvent, EventNumber) VALUES (@p0, @p1, 1, @p2, @p3, 'e1')", history, Now, number, text)
        Try
            Dim window = Manage(number)
            window.Timer1.Enabled = False
            Dim rows = window.InstancesGrid.RowCount
            Assert.True(rows > 0)
            window.Width += 40
            Assert.Equal(rows, window.InstancesGrid.RowCount)
            ' its column 4 is the event's text: a selected row keeps the service log's event number
            window.InstancesGrid.Selections.Add(GridRangeInfo.Row(1))
            Assert.Equal("e1", GetType(IncidentManagemenet).GetField("CurrentEventNumber", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(window))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub TheDashboardShowsTheEventAndTheKnowledgeBase()
        LoggedIn.AsUser()
        Dim text = "ups on battery " & Guid.NewGuid().ToString("N")
        Dim incident = IncidentWithInstance(text)
        Dim article = Unique("Check the mains")
        Dim solution = CInt(ReadBack("INSERT INTO Solutions (Sname, Shortdesc, Longdesc) VALUES (@p0, 'Incident %IncidentNumber%', ''); SELECT SCOPE_IDENTITY()", article))
        ReadBack("INSERT INTO TBL_Incidents_Solutions (SolutionNumber, Type, ObjectNumber, Rank) VALUES (@p0, 3, @p1, 1)", solution, -incident.Number) ' its device's article
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            SelectRow(DashboardForm.DashboardGridControl, incident.Number)
            Dim ev = ""
            WithDialog(Of DetailedMessage)(Sub(d)
                                               ev = d.TxtMessage.Text
                                               d.ExitBtn.PerformClick()
                                           End Sub, Sub() Menu("View event"))
            Assert.Equal(text, ev)
            Dim shown = ""
            WithDialog(Of KnowledgeBaseViews)(Sub(d)
                                                  shown = d.ShortDescTx.Text
                                                  d.OKBtn.PerformClick()
                                              End Sub, Sub() Menu("Knowledge base"))
            Assert.Equal("Incident " & incident.Number, shown)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub TheDashboardSendsAnAdHocMessageToAUser()
        LoggedIn.AsUser()
        Dim login = Unique("bo").Replace(" ", "")
        ReadBack("INSERT INTO accounts (uname, fname, lname, role, deleted, email) VALUES (@p0, 'Bo', 'Lind', 2, 0, 'bo@example.org')", login)
        Dim body = "the backup ran late " & Guid.NewGuid().ToString("N")
        ReadBack("INSERT INTO templates (Tname) VALUES (@p0)", Unique("tmpl"))
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            Dim messages = WithDialog(Of NewMessages)(Sub(d)
                                                          ' Template picked again after Custom has its list back
                                                          d.TemplateRb.Checked = True
                                                          d.CustomRb.Checked = True
                                                          d.TemplateRb.Checked = True
                                                          Assert.NotEqual("", d.TemplateCb.Text)
                                                          d.CustomRb.Checked = True
                                                          d.ObjectCb.Text = "Bo Lind (" & login & ")"
                                                          d.CommunicationCb.Text = "brilaVik IM"
                                                          d.OKBtn.PerformClick()
                                                          d.BodyTb.Text = body
                                                          d.OKBtn.PerformClick()
                                                      End Sub, Sub() DashboardForm.BtnMessage.PerformClick())
            ' no IM client is up: the engine records the message and answers false
            Assert.Equal({"Message body is missing", "Unable to send new message"}, messages)
            Assert.Equal(LoggedInUserName & "@Dashboard", ReadBack("SELECT MsgFrom FROM engine_messages WHERE Direction = 'out' AND Body = @p0", body))
        Finally
            CloseDashboard()
        End Try
    End Sub

    Private Shared Sub Invoke(ByVal target As Object, ByVal handler As String, ParamArray args As Object())
        target.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, args)
    End Sub

End Class
