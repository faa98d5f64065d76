Imports Xunit

' The management window's active logs (ActiveLogsControl, a category of the Active Logs tree) and the log details of
' an event (LogDetails, from the View Log button): the lines the event's workflow wrote.
Public Class ActiveLogsTests

    <Fact>
    Public Sub AnEventsLogLinesAreShownFromTheActiveLogs()
        LoggedIn.AsUser()
        Dim ev = Guid.NewGuid().ToString("N").Substring(0, 16)
        Dim id = CInt(ReadBack("INSERT INTO TBL_EventLog (EventNumber, [Date], SourceModule, Subject, Body, ShowLog, Site) VALUES (@p0, @p1, 0, 'disk full', 'on host1', 0, 0); SELECT SCOPE_IDENTITY()", ev, Now))
        For Each line In {"mail sent", "call answered"}
            ReadBack("INSERT INTO [log] (Eventnumber, Date1, Time1, Emailsubject, Remark1, WorkflowName) VALUES (@p0, @p1, @p1, @p2, '', 'wf')", ev, Now, line)
        Next
        Dim screen = Open(Of ActiveLogsControl)("ActiveLogsTreeControl", "Active Logs")
        SelectRow(screen, id)
        Dim lines As String() = Nothing
        WithDialog(Of LogDetails)(Sub(d)
                                      Dim grid = d.Controls.OfType(Of DataGridView)().Single()
                                      lines = grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("Emailsubject").Value)).ToArray()
                                      d.Close()
                                  End Sub, Sub() Click(screen, "ViewLogBtn"))
        Assert.Equal({"mail sent", "call answered"}, lines)
    End Sub

End Class
