Imports Xunit

' The dashboard's Active Logs tab (DetailedActiveLogsControl): the log lines of the incident selected in the grid, and
' a line's text result opened in the message window.
Public Class DetailedActiveLogsTests

    <Fact>
    Public Sub TheSelectedIncidentsLogLinesAndATextResultAreShown()
        Try
            Dim logs = ActiveLogsOfANewIncidentWithALine(0)
            Dim grid = Rows(logs)
            Assert.Equal("ping", grid.Rows.Single().Cells("Emailsubject").Value)
            grid.Rows(0).Selected = True
            Dim shown = ""
            WithDialog(Of DetailedMessage)(Sub(d)
                                               shown = d.TxtMessage.Text
                                               d.Close()
                                           End Sub, Sub() logs.GetType().GetMethod("HandleCellClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(logs, {logs, New eyeShareGrid.CellClickedEventArgs(9)}))
            Assert.Equal("3 of 3 lost", shown)
        Finally
            CloseDashboard()
        End Try
    End Sub

    <Fact>
    Public Sub ATableResultThatIsNoXmlSaysSo()
        Try
            Dim logs = ActiveLogsOfANewIncidentWithALine(1)
            Rows(logs).Rows(0).Selected = True
            Assert.Equal({"Unable to open table"}, Notifications.Answered(Sub() logs.GetType().GetMethod("HandleCellClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(logs, {logs, New eyeShareGrid.CellClickedEventArgs(9)})))
            Assert.Empty(Application.OpenForms.OfType(Of Table)())
        Finally
            CloseDashboard()
        End Try
    End Sub

    ' A new incident with one log line whose result "3 of 3 lost" is of the given type (0 text, 1 table), selected in
    ' the dashboard with its Active Logs tab open.
    Private Shared Function ActiveLogsOfANewIncidentWithALine(resultType As Integer) As DetailedActiveLogsControl
        LoggedIn.AsUser()
        Dim number = NewIncident("ping lost " & Guid.NewGuid().ToString("N"))
        Dim ev = CStr(ReadBack("SELECT Eventnumber FROM Incidents WHERE Number = @p0", number))
        ReadBack("INSERT INTO [log] (Eventnumber, Date1, Time1, Emailsubject, WorkflowName, ResultType, Result, Status, Remark1) VALUES (@p0, @p1, @p1, 'ping', 'wf', @p2, @p3, 0, 'hosts')",
               ev, Now, resultType, Text.Encoding.Unicode.GetBytes("3 of 3 lost"))
        DashboardForm = New DashboardPage
        DashboardForm.Show()
        SelectRow(DashboardForm.DashboardGridControl, number)
        DashboardForm.TabPanel.Tabs.Cast(Of Infragistics.Win.UltraWinTabControl.UltraTab)().Single(Function(t) t.Text = "Active Logs").Selected = True
        Return CType(DashboardForm.ActiveLogsTab.Tag, DetailedActiveLogsControl)
    End Function

End Class
