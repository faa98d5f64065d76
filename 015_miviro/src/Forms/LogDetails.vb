Imports System.Data.SqlClient

' The lines of one event's log (LogResultsView), from ActiveLogsControl, IncidentManagemenet and WorkflowsControl.
Public Class LogDetails
    Inherits Form

    Public Sub New(ByVal EventNumber As String, ByVal WorkflowName As String)
        Text = "Log details " & EventNumber
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(800, 400)
        Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Controls.Add(grid)
        Dim table As New DataTable
        Using adapter As New SqlDataAdapter("SELECT Date1, Time1, Sourcemodule, Emailfrom, Emailto, Emailsubject, Emailbody, Status, Remark1, WorkflowName, ActivityName FROM LogResultsView WHERE Eventnumber = @ev" &
                                            If(WorkflowName = "", "", " AND WorkflowName = @wf") & " ORDER BY Number", connectionstring)
            adapter.SelectCommand.Parameters.AddWithValue("@ev", EventNumber)
            adapter.SelectCommand.Parameters.AddWithValue("@wf", WorkflowName)
            adapter.Fill(table)
        End Using
        grid.DataSource = table
    End Sub
End Class
