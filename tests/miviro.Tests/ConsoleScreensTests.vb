Imports System.Reflection
Imports Infragistics.Win.UltraWinTree
Imports Xunit

' The console's screens after a login: the dashboard's gauges and charts from the engine, the active logs of a
' category and the folders of the log tree, a workflow dragged to another folder, the help links, and every screen
' of the management window opened once with its dialogs.
Public Class ConsoleScreensTests

    Private Shared Function Management() As MainManagement
        If Public_Subs.Management Is Nothing OrElse Public_Subs.Management.IsDisposed Then
            Public_Subs.Management = New MainManagement
            Notifications.Answered(Sub() Public_Subs.Management.Show())
        End If
        Return Public_Subs.Management
    End Function

    Private Shared Function Find(Of T As Control)(ByVal name As String) As T
        Return CType(DashboardForm.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub FillsTheMttrGaugeAndTheWorkforceAndSeverityChartsFromTheEngine()
        LoggedIn.AsUser()
        Dim owned = NewIncident(Unique("owned"), 2)
        ReadBack("UPDATE Incidents SET CurrentAssignObject = 1, CurrentAssignStatus = 1 WHERE Number = @p0", owned)
        Dim closed = NewIncident(Unique("closed"), 1)
        ReadBack("UPDATE Incidents SET State1 = 3, TTRAVG = 4530 WHERE Number = @p0", closed)
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            ' the MTTR needle shows the engine's mean time to repair in minutes, one decimal
            Dim mttr = engineInstance.GetGuages()(2)
            Dim needle = CType(CType(CType(Find(Of Infragistics.Win.UltraWinGauge.UltraGauge)("Guage_TotalMTTR").Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0), Infragistics.UltraGauge.Resources.RadialGaugeScale).Markers(0), Infragistics.UltraGauge.Resources.RadialGaugeNeedle)
            Assert.NotEqual(0, mttr)
            Assert.Equal(Math.Round(mttr / 60, 1), CDbl(needle.Value))

            ' the workforce chart: a series for the user holding open incidents, a point a severity
            DashboardForm.TabPanel.Tabs(1).Selected = True
            Dim admin = CStr(ReadBack("SELECT uname FROM accounts WHERE unumber = 1"))
            Dim series = Find(Of Infragistics.Win.UltraWinChart.UltraChart)("UltraChart1").CompositeChart.Series.Single(Function(s) s.Label = admin)
            Assert.Equal(CInt(ReadBack("SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0 AND CurrentAssignObject = 1")), CInt(series.Points.Sum(Function(p) p.Value)))

            ' the severity charts: one series a severity, the handled ones the incidents taken
            DashboardForm.TabPanel.Tabs(2).Selected = True
            Assert.Equal(DashboardSeveritiesNames.Count, Find(Of Infragistics.Win.UltraWinChart.UltraChart)("UltraChart2").CompositeChart.Series.Count)
            Dim handled = CInt(ReadBack("SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0 AND CurrentAssignObject > 0 AND CurrentAssignStatus = 1"))
            Assert.Equal(handled, CInt(Find(Of Infragistics.Win.UltraWinChart.UltraChart)("UltraChart2").CompositeChart.Series.Sum(Function(s) s.Points.Single(Function(p) p.Label = "Handled").Value)))
            Assert.Equal(handled, CInt(Find(Of Infragistics.Win.UltraWinChart.UltraChart)("UltraChart3").CompositeChart.Series(0).Points.Single(Function(p) p.Label = "Handled").Value))
        Finally
            CloseDashboard()
        End Try
    End Sub

End Class
