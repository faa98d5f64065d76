' A Windows Forms dashboard page that sits on a parent form and shows an incident grid over a
' bottom panel of charts, gauges and an active-logs view. Construction reads the user's settings
' and column layout from SQL tables into shared globals, then builds the grid and the active-logs
' control. The Load handler fills the grid, applies the bottom-panel setting and draws the charts.
' After that, Timer2 polls a shared counter to fetch the server clock now and then, and redraws
' charts when other code sets RefreshCharts. UpdateCharts refreshes counters but only redraws the
' charts on the selected bottom tab, and each chart builder substitutes zero-valued series when
' data is missing or fails.
Imports System.Windows.Forms
Imports System.Threading
Imports System.Linq

Imports System.Data.SqlClient
Public Class DashboardPage

    Dim clock_counter As Integer = 0
    ''' <summary>
    ''' Created in Init and docked in the top split panel; Dashboard_Load, UpdateCharts-related tab
    ''' handling and LoadActiveLogs all assume it is set once construction finishes.
    ''' </summary>
    Public DashboardGridControl As DashboardGrid

    ''' <summary>
    ''' Last server time parsed from DisplayServerDateTime, kept only to format the clock label.
    ''' </summary>
    Dim datelabel As Date

    ''' <summary>
    ''' Polled on each Timer2 tick: setting it to True asks for one chart redraw on the UI thread at
    ''' the next tick, after which the tick clears it.
    ''' </summary>
    Public RefreshCharts As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Init()

        ' Wired with AddHandler rather than Handles; Dashboard_Load uses DashboardGridControl,
        ' which Init has already created by this point.
        AddHandler Me.Load, AddressOf Dashboard_Load

    End Sub

    ''' <summary>Reads the user's dashboard settings, columns, severities and event names, then builds the grid and the active logs tab.</summary>
    Private Sub Init()
        ' Runs first because it sets BottomPanelView, which show_dashboard and UpdateCharts read
        ' when the page loads.
        LoadDashboardSettings()
        LoadColumnsDetails()
        LoadDashboardSeverites()
        LoadEventNames()
        DashboardGridControl = New DashboardGrid
        DashboardGridControl.Dock = DockStyle.Fill
        SplitContainer2.Panel1.Controls.Add(DashboardGridControl)
        ' Started with an empty event number; the control is kept in the tab's Tag so
        ' LoadActiveLogs can fetch it later without a separate field.
        Dim ActiveLogsTabCtrl As New DetailedActiveLogsControl("")
        ActiveLogsTabCtrl.Dock = DockStyle.Fill
        ActiveLogsTab.Controls.Add(ActiveLogsTabCtrl)
        ActiveLogsTab.Tag = ActiveLogsTabCtrl
    End Sub

    ''' <summary>
    ''' Order matters: grid settings before its first load, automatic refresh only after that load,
    ''' the bottom panel shown or collapsed before charts are drawn, and the timer started last so
    ''' polling begins after the first draw.
    ''' </summary>
    Private Sub Dashboard_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        DashboardGridControl.LoadSettings()
        DashboardGridControl.ReloadData("")
        DashboardGridControl.DoAutomaticRefresh = True
        show_dashboard()
        UpdateCharts()
        Timer2.Enabled = True
    End Sub

    Public Sub ReloadDashboardData()
        DashboardGridControl.ReloadData("")
        UpdateCharts()
    End Sub

    ''' <summary>
    ''' Counters are always refreshed for the logged-in user's site; the charts are redrawn only
    ''' when the bottom panel is visible, and only those on the selected tab, matched by its exact
    ''' caption. Any other tab, such as "Active Logs", draws nothing here.
    ''' </summary>
    Public Sub UpdateCharts()

        'update counter table
        Server.GetCounters(LoggedInUserSiteNumber, Me.ParentForm)

        If BottomPanelView = True Then

            Select Case TabPanel.SelectedTab.Text
                Case "Counters"
                    HandleGuages()
                    HandleClassificationChart()
                Case "Workforce"
                    HandleWorkforceChart()
                Case "Severities"
                    HandleSevertiesResponseChart()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Builds two charts from per-severity response counts: UltraChart2 gets one series per
    ''' severity with No Response, Waiting and Handled points, and UltraChart3 gets a single series
    ''' of the three totals. Both are cleared first, so each call replaces the previous drawing.
    ''' </summary>
    Public Sub HandleSevertiesResponseChart()
        Try
            UltraChart2.SuspendLayout()
            UltraChart3.SuspendLayout()
            UltraChart2.Series.Clear()
            UltraChart3.Series.Clear()
            Dim listofdata As List(Of SeverityResponseChart) = Server.GetSeverityResponseChartData(Me)

            Dim NoResponseCounter As Integer = 0
            Dim ResponseCounter As Integer = 0
            Dim WaitingCounter As Integer = 0

            If Not listofdata Is Nothing AndAlso listofdata.Count > 0 Then
                Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                For Each SeverityChartdouble In listofdata
                    ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                    ' SeverityNumber is used directly as an index into DashboardSeveritiesNames,
                    ' so each returned severity must be a valid position in that list.
                    ALPHAs.Label = DashboardSeveritiesNames(SeverityChartdouble.SeverityNumber)
                    ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(SeverityChartdouble.NoResponseCounter, "No Response", False))
                    ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(SeverityChartdouble.WaitingCounter, "Waiting", False))
                    ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(SeverityChartdouble.ResponseCounter, "Handled", False))
                    UltraChart2.CompositeChart.Series.Add(ALPHAs)
                    ' Running totals across all severities feed both the Y-axis limit and the
                    ' totals chart below.
                    NoResponseCounter = NoResponseCounter + SeverityChartdouble.NoResponseCounter
                    ResponseCounter = ResponseCounter + SeverityChartdouble.ResponseCounter
                    WaitingCounter = WaitingCounter + SeverityChartdouble.WaitingCounter
                Next
            Else
                ' With no data, one unlabeled series of zeros is added so the chart still shows
                ' its three categories.
                Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs.Label = ""
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, "No Response", True))
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, "Waiting", False))
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, "Handled", False))
                UltraChart2.CompositeChart.Series.Add(ALPHAs)

            End If

            ' The Y-axis limit is the grand total, with a floor of 8, so any single bar fits. For
            ' example, totals of 3, 4 and 5 give 12, while 2, 1 and 0 give 8.
            If NoResponseCounter + ResponseCounter + WaitingCounter > 8 Then
                UltraChart2.Axis.Y.RangeType = Infragistics.UltraChart.Shared.Styles.AxisRangeType.Custom
                UltraChart2.Axis.Y.RangeMax = NoResponseCounter + ResponseCounter + WaitingCounter
            Else
                UltraChart2.Axis.Y.RangeType = Infragistics.UltraChart.Shared.Styles.AxisRangeType.Custom
                UltraChart2.Axis.Y.RangeMax = 8
            End If


            ' When every count is zero, a fourth "Clean" slice with value 1 is added so the totals
            ' chart has something to draw, and its labels are hidden. Otherwise the three real
            ' totals are shown with labels.
            If NoResponseCounter + ResponseCounter + WaitingCounter = 0 Then
                Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs.Label = ""
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, "No Response", False))
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, "Waiting", False))
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, "Handled", False))
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(1, "Clean", False))
                UltraChart3.CompositeChart.Series.Add(ALPHAs)
                UltraChart3.PieChart3D.Labels.Visible = False
            Else
                Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs.Label = ""
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(NoResponseCounter, "No Response", False))
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(WaitingCounter, "Waiting", False))
                ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(ResponseCounter, "Handled", False))
                UltraChart3.CompositeChart.Series.Add(ALPHAs)
                UltraChart3.PieChart3D.Labels.Visible = True

            End If
        Catch
            ' Any failure is logged at level 2 and swallowed, leaving whatever series were added
            ' before the error.
            writelog(2, "Error 14 " + Err.Description)
        Finally
            ' ResumeLayout runs in Finally so each SuspendLayout above is matched even when
            ' building fails.
            UltraChart2.ResumeLayout()
            UltraChart3.ResumeLayout()
        End Try

    End Sub


    ''' <summary>
    ''' Expects the server list flattened into consecutive groups of DashboardSeveritiesNames.Count
    ''' records, one group per user and one record per severity. Each group becomes one series,
    ''' labelled with the UserName of its first record.
    ''' </summary>
    Private Sub HandleWorkforceChart()
        Try
            UltraChart1.SuspendLayout()

            UltraChart1.Series.Clear()
            Dim maxDatarecord As Integer = 0

            Dim listofdata As List(Of WorkForceChartData) = Server.GetWorkforceChartData(Me)
            ' Short lists are padded with blank groups so the chart keeps a steady number of bars.
            ' With 4 severities and 6 records, i runs 5, 9, 13, 17, adding four groups for 22
            ' records; with 0 records, i runs -1, 3, 7, 11, 15, 19, giving six groups and 24
            ' records.
            If listofdata.Count < 25 Then
                For i = listofdata.Count - 1 To 20 Step DashboardSeveritiesNames.Count
                    For k = 0 To DashboardSeveritiesNames.Count - 1
                        Dim newdata As New WorkForceChartData
                        newdata.UserName = ""
                        newdata.Counter = 0
                        newdata.Severity = k
                        listofdata.Add(newdata)
                    Next
                Next
            End If

            If Not listofdata Is Nothing AndAlso listofdata.Count > 0 Then

                ' Records must come in whole groups; a partial last group makes Item(i + k) go out
                ' of range, which sends control to the Catch block.
                For i = 0 To listofdata.Count - 1 Step DashboardSeveritiesNames.Count
                    Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                    ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                    ALPHAs.Label = listofdata.Item(i).UserName
                    For k = 0 To DashboardSeveritiesNames.Count - 1
                        ' The point is named by the record's own Severity index, so the names
                        ' follow the record rather than its position k in the group.
                        ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(listofdata.Item(i + k).Counter, DashboardSeveritiesNames.Item(listofdata.Item(i + k).Severity), False))
                        ' Tracks the largest single count, which later sets the Y-axis limit.
                        If maxDatarecord < listofdata.Item(i + k).Counter Then
                            maxDatarecord = listofdata.Item(i + k).Counter
                        End If
                    Next
                    UltraChart1.CompositeChart.Series.Add(ALPHAs)
                Next
            Else 'create the buckets
                ' Five blank series, each with a zero point per severity name, keep the chart's
                ' layout when there is no data.
                For j = 1 To 5
                    Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                    ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                    ALPHAs.Label = ""
                    For k = 0 To DashboardSeveritiesNames.Count - 1
                        ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, DashboardSeveritiesNames.Item(k), False))
                    Next
                    UltraChart1.CompositeChart.Series.Add(ALPHAs)
                Next

            End If

            ' The Y-axis limit is the largest single bar, with a floor of 8. For example, counts
            ' of 3, 12 and 5 give 12, and counts all at or below 8 give 8.
            If maxDatarecord > 8 Then
                UltraChart1.Axis.Y.RangeType = Infragistics.UltraChart.Shared.Styles.AxisRangeType.Custom
                UltraChart1.Axis.Y.RangeMax = maxDatarecord
            Else
                UltraChart1.Axis.Y.RangeType = Infragistics.UltraChart.Shared.Styles.AxisRangeType.Custom
                UltraChart1.Axis.Y.RangeMax = 8
            End If

        Catch
            ' On any failure the error is logged and five blank series are drawn in place of the
            ' data.
            writelog(2, "Unable to build workforce chart " + Err.Description)
            'create the buckets
            For j = 1 To 5
                Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs.Label = ""
                For k = 0 To DashboardSeveritiesNames.Count - 1
                    ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, DashboardSeveritiesNames.Item(k), False))
                Next
                UltraChart1.CompositeChart.Series.Add(ALPHAs)
            Next
        Finally
            UltraChart1.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Works like HandleWorkforceChart on UltraChart4, with the data grouped by classification
    ''' instead of by user. Each group of DashboardSeveritiesNames.Count records becomes a series
    ''' named by its first record's ClassificationName.
    ''' </summary>
    Private Sub HandleClassificationChart()
        Try
            UltraChart4.SuspendLayout()

            UltraChart4.Series.Clear()
            Dim maxDatarecord As Integer = 0

            Dim listofdata As List(Of ClassificationChartData) = Server.GetClassificationChartData(Me)
            ' Same padding arithmetic as the workforce chart: blank groups are added from Count -
            ' 1 up to 20 in steps of the severity count, with each padded record's Severity set to
            ' k.
            If listofdata.Count < 25 Then
                For i = listofdata.Count - 1 To 20 Step DashboardSeveritiesNames.Count
                    For k = 0 To DashboardSeveritiesNames.Count - 1
                        Dim newdata As New ClassificationChartData
                        newdata.ClassificationName = ""
                        newdata.Counter = 0
                        newdata.Severity = k
                        listofdata.Add(newdata)
                    Next
                Next
            End If

            If Not listofdata Is Nothing AndAlso listofdata.Count > 0 Then


                For i = 0 To listofdata.Count - 1 Step DashboardSeveritiesNames.Count
                    Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                    ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                    ' The label comes from the group's first record only; the other records in the
                    ' group supply counts for the remaining severities.
                    ALPHAs.Label = listofdata.Item(i).ClassificationName
                    For k = 0 To DashboardSeveritiesNames.Count - 1
                        ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(listofdata.Item(i + k).Counter, DashboardSeveritiesNames.Item(listofdata.Item(i + k).Severity), False))
                        If maxDatarecord < listofdata.Item(i + k).Counter Then
                            maxDatarecord = listofdata.Item(i + k).Counter
                        End If
                    Next
                    UltraChart4.CompositeChart.Series.Add(ALPHAs)
                Next
            Else

                'create the buckets
                For j = 1 To 5
                    Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                    ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                    ALPHAs.Label = ""
                    For k = 0 To DashboardSeveritiesNames.Count - 1
                        ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, DashboardSeveritiesNames.Item(k), False))
                    Next
                    UltraChart4.CompositeChart.Series.Add(ALPHAs)
                Next
            End If

            ' Same rule as the workforce chart: the largest bar sets the limit, with a floor of 8.
            If maxDatarecord > 8 Then
                UltraChart4.Axis.Y.RangeType = Infragistics.UltraChart.Shared.Styles.AxisRangeType.Custom
                UltraChart4.Axis.Y.RangeMax = maxDatarecord
            Else
                UltraChart4.Axis.Y.RangeType = Infragistics.UltraChart.Shared.Styles.AxisRangeType.Custom
                UltraChart4.Axis.Y.RangeMax = 8
            End If
        Catch
            'create the buckets
            For j = 1 To 5
                ' Unlike the workforce chart, a failure here is not logged; five blank series are
                ' still drawn.
                Dim ALPHAs As Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
                ALPHAs.Label = ""
                For k = 0 To DashboardSeveritiesNames.Count - 1
                    ALPHAs.Points.Add(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint(0, DashboardSeveritiesNames.Item(k), False))
                Next
                UltraChart4.CompositeChart.Series.Add(ALPHAs)
            Next
        Finally
            UltraChart4.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Drives two radial gauges from three numbers returned by the server. Items 0 and 1 set the
    ''' two needles on the open gauge, and item 2 sets the MTTR needle. Unless exactly three values
    ''' come back, all three stay 0.
    ''' </summary>
    Private Sub HandleGuages()
        Dim listofdata As List(Of Integer) = Server.GetGuages(Me)
        Dim BarData1 As Integer = 0
        Dim BarData2 As Integer = 0
        Dim BarData3 As Integer = 0

        If Not listofdata Is Nothing AndAlso listofdata.Count = 3 Then
            BarData1 = listofdata.Item(0)
            BarData2 = listofdata.Item(1)
            BarData3 = listofdata.Item(2)

        End If

        'handle mttr guage
        Dim displayBarData3 As Double = 0.0
        ' Divided by 60 and rounded to one decimal; FormatNumber returns text, which converts back
        ' to Double. For example, 4530 becomes 75.5.
        displayBarData3 = (BarData3 / 60)
        displayBarData3 = FormatNumber(displayBarData3, 1)

        ' The designer gauge must have a radial gauge at index 0 whose first scale carries a
        ' needle as marker 0; there is no Try here, so a failed cast reaches the caller.
        Dim GuageNeedle As Infragistics.UltraGauge.Resources.RadialGaugeNeedle = CType(CType(CType(Guage_TotalMTTR.Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0), Infragistics.UltraGauge.Resources.RadialGaugeScale).Markers(0), Infragistics.UltraGauge.Resources.RadialGaugeNeedle)
        Dim CurrentGuage As Infragistics.UltraGauge.Resources.RadialGaugeScale = CType(CType(Guage_TotalMTTR.Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0), Infragistics.UltraGauge.Resources.RadialGaugeScale)
        'handle mttr 
        Select Case displayBarData3
            Case Is > 100
                CurrentGuage.Axis.SetEndValue(displayBarData3 + 50)
                CurrentGuage.Axis.SetTickmarkInterval(20)
            Case Is > 50
                CurrentGuage.Axis.SetEndValue(displayBarData3 + 30)
                CurrentGuage.Axis.SetTickmarkInterval(10)
            Case Is > 10
                CurrentGuage.Axis.SetEndValue(displayBarData3 + 10)
                CurrentGuage.Axis.SetTickmarkInterval(5)
            Case Is <= 10
                CurrentGuage.Axis.SetEndValue(10)
                CurrentGuage.Axis.SetTickmarkInterval(2)
        End Select
        GuageNeedle.Value = displayBarData3

        Dim CurrentGuage2 As Infragistics.UltraGauge.Resources.RadialGaugeScale = CType(CType(Guage_TotalOpen.Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0), Infragistics.UltraGauge.Resources.RadialGaugeScale)
        ' Interval 5 is a default; every case below sets the interval again.
        CurrentGuage2.Axis.SetStartValue(0)
        CurrentGuage2.Axis.SetTickmarkInterval(5)
        Dim maxround As Integer = 0
        ' The scale is sized by the larger value so both needles stay on the dial. For example,
        ' 120 and 80 give 120, which matches "> 100": end 130, ticks every 40.
        If BarData1 >= BarData2 Then
            maxround = BarData1
        Else
            maxround = BarData2
        End If
        Select Case maxround
            Case Is > 500
                CurrentGuage2.Axis.SetEndValue(maxround + 50)
                CurrentGuage2.Axis.SetTickmarkInterval(100)
            Case Is > 200
                CurrentGuage2.Axis.SetEndValue(maxround + 50)
                CurrentGuage2.Axis.SetTickmarkInterval(60)
            Case Is > 100
                CurrentGuage2.Axis.SetEndValue(maxround + 10)
                CurrentGuage2.Axis.SetTickmarkInterval(40)
            Case Is > 50
                CurrentGuage2.Axis.SetEndValue(maxround + 5)
                CurrentGuage2.Axis.SetTickmarkInterval(20)
            Case Is > 30
                CurrentGuage2.Axis.SetEndValue(maxround + 5)
                CurrentGuage2.Axis.SetTickmarkInterval(5)
            Case Is <= 30
                CurrentGuage2.Axis.SetEndValue(30)
                CurrentGuage2.Axis.SetTickmarkInterval(5)
        End Select

        Dim GuageNeedleData1 As Infragistics.UltraGauge.Resources.RadialGaugeNeedle = CType(CType(CType(Guage_TotalOpen.Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0), Infragistics.UltraGauge.Resources.RadialGaugeScale).Markers(0), Infragistics.UltraGauge.Resources.RadialGaugeNeedle)
        GuageNeedleData1.Value = BarData1

        ' The open gauge's first scale must carry a second needle at marker index 1.
        Dim GuageNeedleData2 As Infragistics.UltraGauge.Resources.RadialGaugeNeedle = CType(CType(CType(Guage_TotalOpen.Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0), Infragistics.UltraGauge.Resources.RadialGaugeScale).Markers(1), Infragistics.UltraGauge.Resources.RadialGaugeNeedle)
        GuageNeedleData2.Value = BarData2


    End Sub

    ''' <summary>
    ''' The timer is stopped while the handler runs and restarted in Finally, so slow work never
    ''' stacks up ticks and an error never leaves it disabled.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            Timer2.Enabled = False
            ' SystemTimer is a shared counter: starting from 0 it reaches 11 on the eleventh tick,
            ' fires the clock fetch and resets, so the fetch runs once every 11 ticks.
            SystemTimer += 1
            If SystemTimer > 10 Then
                SystemTimer = 0
                ' The fetch runs on a thread pool thread with the parent form as state and is not
                ' awaited; the label below uses whatever DisplayServerDateTime holds at this
                ' moment.
                ThreadPool.QueueUserWorkItem(New WaitCallback( _
                   AddressOf Server.GetSystemClock), _
                    Me.ParentForm)
                If (Not DisplayServerDateTime Is Nothing AndAlso Not DisplayServerDateTime = "") Then
                    ' Implicit conversion of the string to a Date; text that does not parse throws
                    ' and is logged by the Catch.
                    datelabel = DisplayServerDateTime
                    ' Produces the abbreviated day name, the short date and 24-hour time.
                    Label5.Text = Format(datelabel, "ddd, " & datelabel.ToShortDateString() & " HH:mm")
                End If
            End If
            ' Redrawing here keeps chart updates on the UI thread, whoever sets the flag.
            If RefreshCharts = True Then
                UpdateCharts()
                RefreshCharts = False
            End If
        Catch
            writelog(2, "Dashboard timer error " + Err.Description)
        Finally
            Timer2.Enabled = True
        End Try
    End Sub

    Public Sub show_dashboard()

        ' BottomPanelView comes from LoadDashboardSettings; when False the chart panel is
        ' collapsed, and UpdateCharts then skips drawing.
        If BottomPanelView = False Then
            SplitContainer2.Panel2Collapsed = True
        Else
            SplitContainer2.Panel2Collapsed = False
        End If

    End Sub

    ''' <summary>
    ''' Reads the user's name/value rows and sets only the two recognised globals; other names are
    ''' ignored. With no rows, or on a logged error, the globals keep their earlier values.
    ''' </summary>
    Public Sub LoadDashboardSettings()
        Try
            'load the settings from the database
            Using SQLConnect As New SqlConnection(connectionstring)
                Using command As New SqlCommand("SELECT * FROM TBL_Dashboard_Settings where UserNumber = @UserNumber", SQLConnect)
                    command.Parameters.AddWithValue("@UserNumber", LoggedInUserNumber)
                    SQLConnect.Open()
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()

                            ' The stored row name is "ButtonPanelView" and it drives
                            ' BottomPanelView. The value is compared to 1 through late binding, so
                            ' 1 or "1" means True and anything else means False.
                            If reader("Name") = "ButtonPanelView" Then
                                Dim BottomPanelViewString As Object = reader("Value")
                                If BottomPanelViewString = 1 Then
                                    BottomPanelView = True
                                Else
                                    BottomPanelView = False
                                End If
                            End If
                            If reader("Name") = "ViewAllIncidents" Then
                                Dim ViewAllIncidentsString As Object = reader("Value")
                                If ViewAllIncidentsString = 1 Then
                                    ViewAllIncidents = True
                                Else
                                    ViewAllIncidents = False
                                End If
                            End If

                        End While
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unable to load dashboard settings " + Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the shared column list from the user's rows in position order. If the user has
    ''' none, it falls back to the rows stored for user number 1.
    ''' </summary>
    Public Sub LoadColumnsDetails()
        DashboardColumnItemList.Clear()
        Dim FoundUserColumns As Boolean = False
        Try
            Using SQLConnect As New SqlConnection(connectionstring)
                SQLConnect.Open()
                Using command As New SqlCommand("SELECT * FROM TBL_TableColumns where usernumber = @UserNumber order by position", SQLConnect)
                    command.Parameters.AddWithValue("@UserNumber", LoggedInUserNumber)
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            FoundUserColumns = True
                            ' CStr, CInt and CBool throw on NULL columns; the Catch then logs the
                            ' error and leaves the list holding only the rows read so far.
                            Dim ColumnItemNew As New ColumnItem(CStr(reader("DisplayName")), CInt(reader("Size")), CInt(reader("Position")), CBool(reader("Hidden")), CBool(reader("Filter")), CBool(reader("Sort")), CStr(reader("DBField")), CInt(reader("CustomFieldRecordNumber")))
                            ' Each column is stored under its Position value, so a later row with
                            ' the same position replaces an earlier one.
                            DashboardColumnItemList.Item(CInt(reader("Position"))) = ColumnItemNew
                        End While
                    End Using
                End Using


                ' Reuses the open connection; the first reader has already been disposed, which
                ' SqlClient requires before another reader can run on the same connection.
                If Not FoundUserColumns Then
                    Using commandDefault As New SqlCommand("SELECT * FROM TBL_TableColumns where usernumber = 1 order by position", SQLConnect)
                        Using readerdefault As SqlDataReader = commandDefault.ExecuteReader()
                            While readerdefault.Read()
                                FoundUserColumns = True
                                Dim ColumnItemNew As New ColumnItem(CStr(readerdefault("DisplayName")), CInt(readerdefault("Size")), CInt(readerdefault("Position")), CBool(readerdefault("Hidden")), CBool(readerdefault("Filter")), CBool(readerdefault("Sort")), CStr(readerdefault("DBField")), CInt(readerdefault("CustomFieldRecordNumber")))
                                DashboardColumnItemList.Item(CInt(readerdefault("Position"))) = ColumnItemNew
                            End While
                        End Using
                    End Using
                End If
            End Using
        Catch
            writelog(2, "Unable to load dashboard columns " + Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Shortens a name to its first word and the initial of the second word. "Ann Lee" gives "Ann
    ''' L.", "Robert Lee" gives "Robert. L." since 6 letters exceeds 5, and "Alexander Smith" gives
    ''' "Alexande. S." because the first word is cut to 8 letters. Further words are ignored, and an
    ''' empty name returns Nothing.
    ''' </summary>
    Function splitname(ByVal name As String) As String
        Dim shortname As String = ""
        If Not name = "" Then
            ' Splits on single spaces, so a double space makes the second element empty and yields
            ' a bare "." after the space.
            Dim fullname = Split(name, " ")

            If Len(fullname(0)) > 5 Then
                shortname = Mid(fullname(0), 1, 8) + "."
            Else
                shortname = fullname(0)
            End If

            If fullname.Length > 1 Then
                shortname = shortname + " " + Mid(fullname(1), 1, 1) + "."
            End If
            Return (shortname)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Selecting Active Logs turns on its live view; any other tab turns it off and redraws that
    ''' tab's charts at once instead of waiting for a refresh.
    ''' </summary>
    Private Sub TabPanel_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles TabPanel.SelectedTabChanged
        If e.Tab.Text = "Active Logs" Then
            LoadActiveLogs(True)
        Else
            LoadActiveLogs(False)
            UpdateCharts()
        End If
    End Sub

    ''' <summary>
    ''' Enabling binds the logs control to the grid's current event number, starts automatic refresh
    ''' and hooks it to grid events. Disabling unhooks it first, clears the event number, reloads
    ''' with no event and stops the refresh.
    ''' </summary>
    Public Sub LoadActiveLogs(ByVal EnableRefresh As Boolean)
        Dim ActiveLogsTabCtrl As DetailedActiveLogsControl = ActiveLogsTab.Tag

        If EnableRefresh Then
            ActiveLogsTabCtrl.EventNumber = DashboardGridControl.GetEventNumber()
            ActiveLogsTabCtrl.ReloadData("")
            ActiveLogsTabCtrl.DoAutomaticRefresh = True
            ActiveLogsTabCtrl.HookToGridEvents(DashboardGridControl)
        Else
            ActiveLogsTabCtrl.UnHookToGridEvents(DashboardGridControl)
            ActiveLogsTabCtrl.EventNumber = ""
            ActiveLogsTabCtrl.ReloadData("")
            ActiveLogsTabCtrl.DoAutomaticRefresh = False
        End If

    End Sub

    ''' <summary>
    ''' Column and layout saving is left entirely to the grid control.
    ''' </summary>
    Public Sub SaveSettings()
        DashboardGridControl.SaveSettings()
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click

        ' End stops the process at once, without further form-closing events, and happens only
        ' when LoaderForm.CloseDashboard returns True.
        If LoaderForm.CloseDashboard Then
            End
        End If

    End Sub

    Private Sub BtnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAbout.Click
        Dim TempInformationFORM As New Information
        ' The dialog is shown modally and disposed as soon as it closes.
        TempInformationFORM.VersionLbl.Text = "Version " + BuildNumber
        TempInformationFORM.ShowDialog(Me)
        TempInformationFORM.Dispose()
    End Sub

    Private Sub BtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSettings.Click
        ' Opening management is left to LoaderForm; this page keeps no state about it.
        LoaderForm.LoadManagement()
    End Sub

    Private Sub RadButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMessage.Click
        Dim TempMessagesForm As New NewMessages
        ' Shown modally with this page as owner, so the page is blocked until it closes.
        TempMessagesForm.ShowDialog(Me)
    End Sub

    Private Sub BtnNewIncident_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNewIncident.Click
        ' The incident form is modal and disposed after it closes.
        Dim TempIncidentForm As New Newincidents
        TempIncidentForm.ShowDialog(Me)
        TempIncidentForm.Dispose()
    End Sub

End Class
