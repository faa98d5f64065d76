Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' The dashboard (DashboardPage with its DashboardGrid and active logs tab) as Loader.LoadControls builds it after a login.
Public Class DashboardPageTests

    Private Shared Function Find(Of T As Control)(ByVal page As Form, ByVal name As String) As T
        Return CType(page.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Events(ByVal grid As UltraGrid) As String()
        Return Enumerable.Range(0, grid.Rows.Count).Select(Function(i) CStr(grid.Rows(i).Cells("Theevent").Value)).ToArray()
    End Function

    <Fact>
    Public Sub ShowsOpenIncidentsInTheUsersColumnsAndTheCounters()
        LoggedIn.AsUser()
        Dim text = "disk full " & Guid.NewGuid().ToString("N")
        NewIncident(text)
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            Dim grid = Rows(DashboardForm.DashboardGridControl)
            Assert.Contains(text, Events(grid))
            Assert.Equal("Event", grid.DisplayLayout.Bands(0).Columns("Theevent").Header.Caption)
            ' the open gauge's needle shows the engine's count of open incidents
            Dim open = CInt(ReadBack("SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0"))
            Dim needle = CType(CType(CType(Find(Of Infragistics.Win.UltraWinGauge.UltraGauge)(DashboardForm, "Guage_TotalOpen").Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0), Infragistics.UltraGauge.Resources.RadialGaugeScale).Markers(0), Infragistics.UltraGauge.Resources.RadialGaugeNeedle)
            Assert.Equal(CDbl(open), CDbl(needle.Value))
            ' the classification chart has a series for the incident's classification
            Assert.Contains("Disk", Find(Of Infragistics.Win.UltraWinChart.UltraChart)(DashboardForm, "UltraChart4").CompositeChart.Series.Select(Function(s) s.Label))
            ' an incident the engine changes shows at the grid's next refresh
            Dim later = "cpu high " & Guid.NewGuid().ToString("N")
            Dim number = NewIncident(later)
            engineInstance.AddUpdateIncident(number)
            Pump(3000)
            Assert.Contains(later, Events(grid))
        Finally
            CloseDashboard()
        End Try
    End Sub

    <Fact>
    Public Sub PaintsWhileADialogIsOpenOverItAndItsRefreshReloads()
        LoggedIn.AsUser()
        Dim number = NewIncident("fan failed " & Guid.NewGuid().ToString("N"))
        Dim thrown As New List(Of String)
        Dim handler As Threading.ThreadExceptionEventHandler = Sub(o, e) thrown.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, handler
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            SelectRow(DashboardForm.DashboardGridControl, number)
            ' while the dialog is open new incidents come, so each refresh (on the timer's thread) reloads the grid with more
            ' rows; the grid behind the dialog is painted again and again meanwhile
            WithDialog(Of TakeOwnership)(Sub(d)
                                             For i = 1 To 200
                                                 If i Mod 20 = 0 Then NewIncident("fan slow " & Guid.NewGuid().ToString("N"))
                                                 Rows(DashboardForm.DashboardGridControl).Invalidate(True)
                                                 Pump(50)
                                             Next
                                             d.UltraButton1.PerformClick()
                                         End Sub, Sub() DashboardForm.DashboardGridControl.SingleRowMenuItems.OfType(Of ToolStripMenuItem)().Single(Function(m) m.Text = "Take ownership").PerformClick())
            Pump(3000)
            Assert.Empty(thrown)
        Finally
            RemoveHandler Application.ThreadException, handler
            CloseDashboard()
        End Try
    End Sub

End Class
