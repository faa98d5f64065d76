' Shows one incident in a form: its open/close history, the log instances of the selected history
' entry, a fixed details table, remarks, linked solutions and a docked active-log view, with
' buttons to reset, close, assign or drive its workflow. The constructor stores the incident's
' numbers and styles the grids, and Load fills them, selects the newest history row and starts
' Timer1. Selecting a history row reloads instances, details and remarks through
' CurrentHistoryNumber. Each tick adds only rows numbered past LastHistoryID, LastInstanceNumber
' and LastRemarkNumber, inserting them at the top, and checkcontrols recomputes which buttons are
' usable after these changes.
#Region "Imports"

Imports System.Data.SqlClient
Imports WorkflowDesigner.DesignerDataSet

#End Region


#Region "Namespace"

#End Region

''' <summary>
''' Every grid keeps row 0 as its header and hides column 0, so data cells are addressed from (1,1).
''' History, instance and remark rows are inserted at row 1, so within one load the last row read
''' ends up on top; solution rows are appended instead.
''' </summary>
Public Class IncidentManagemenet

    Inherits System.Windows.Forms.Form


#Region "Variables"

    ''' <summary>
    ''' One flag per grid. Each inserted row takes White or GhostWhite from its flag and then flips
    ''' it, so consecutive inserts alternate; the flags are not reset when a grid is cleared, so a
    ''' reload may start on either color.
    ''' </summary>
    Dim IncidentHistoryRowColor As Boolean = False
    Dim IncidentInstanceRowColor As Boolean = False
    Dim ActiveLogRowColor As Boolean = False
    Dim RemarkRowColor As Boolean = False
    Dim SolutionRowColor As Boolean = False
    ''' <summary>
    ''' History Number whose instances and remarks are on screen; set by LoadInstancesTable and read
    ''' by the remark queries, the timer and the Remark dialogs.
    ''' </summary>
    Dim CurrentHistoryNumber As Integer
    ''' <summary>
    ''' Number of the last history row read; both history queries order by Number, so it is the
    ''' highest one seen. The timer asks for Number &gt;= this value so the same row returns and its
    ''' close date and TTR can be refreshed in place.
    ''' </summary>
    Dim LastHistoryID As Integer
    ''' <summary>
    ''' Number of the last instance log row read; the timer asks only for log rows above it within
    ''' CurrentHistoryNumber.
    ''' </summary>
    Dim LastInstanceNumber As Integer
    ''' <summary>
    ''' Number of the last remark row read by LoadRemarksGrid or the timer; later ticks fetch only
    ''' remarks with a greater Number.
    ''' </summary>
    Dim LastRemarkNumber As Integer
    Dim TimerCounter As Integer
    ''' <summary>
    ''' False until Load has laid out the grids. It keeps Resize, which can fire when the
    ''' constructor sets Size, from laying out the instances grid early, and lets the service layout
    ''' clear rows only on its first pass.
    ''' </summary>
    Dim FormLoaded As Boolean = False
    Dim IncidentNumber As Integer
    ''' <summary>
    ''' 0 and 1 take the instance branches everywhere (Incidents_Logs, device name and
    ''' classification); any other value takes the other branches (TBL_Services_Logs, problem name
    ''' and description), and 10 also selects ResetProblem.
    ''' </summary>
    Dim IncidentType As Integer
    ''' <summary>
    ''' Index into DashboardSeveritiesNames and DashboardSeveritiesColor1; LoadDetailsGrid raises
    ''' negative values to 0 before indexing, and the timer reloads it from the database for each
    ''' new instance.
    ''' </summary>
    Dim Incident_Severity As Integer = 0
    ''' <summary>
    ''' Site number shown in the details table and handed to the AssignSite dialog.
    ''' </summary>
    Dim Incident_Site As Integer
    ''' <summary>
    ''' Treated as minutes by CalculateOpenTime, which multiplies it by 60 before comparing it with
    ''' the open time in seconds.
    ''' </summary>
    Dim Incident_MTTR As Integer
    ''' <summary>
    ''' Event that the workflow, status, ownership and log dialogs act on. It starts as the
    ''' constructor value, follows the selected instance row for types 0 and 1, and for other types
    ''' becomes the EventNumber of the last service log row read.
    ''' </summary>
    Dim CurrentEventNumber As String
    ''' <summary>
    ''' Active-log view docked into UltraGroupBox4; its EventNumber is kept in step with
    ''' CurrentEventNumber and it refreshes itself once Load has switched that on.
    ''' </summary>
    Dim DetailedActiveLogs As DetailedActiveLogsControl
    ''' <summary>
    ''' Set once the instance grid has auto-selected a row whose RunWorkflow is 1, so later such
    ''' rows in the same load add no further selections; cleared before each history switch or new
    ''' history entry.
    ''' </summary>
    Private FirstRunningRuleSelected As Boolean = False

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Only stores the arguments and prepares the grids; no database reads happen until Load.
    ''' Severity, site and MTTR default to 0 when the caller omits them.
    ''' </summary>
    Sub New(ByVal IncidentNumber As Integer, ByVal IncidentType As Integer, Optional ByVal Incident_Severity As Integer = 0, Optional ByVal Incident_Site As Integer = 0, Optional ByVal Incident_MTTR As Integer = 0, Optional ByVal CurrentEventNumber As String = "")
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.IncidentNumber = IncidentNumber
        Me.IncidentType = IncidentType
        Me.Incident_Severity = Incident_Severity
        Me.Incident_Site = Incident_Site
        Me.Incident_MTTR = Incident_MTTR
        Me.CurrentEventNumber = CurrentEventNumber



        ' Wider screens get a larger fixed window; the columns sized from grid widths are computed
        ' later in Load, after this resize.
        If Public_Subs.ScreenResolutionX > 1024 Then

            Me.Size = New Size(1200, 660)

        End If

        Me.CenterToScreen()

        ' Each of the five grids gets the same setup: white background, any kind of selection, and
        ' a sortable header cell model registered under the name ColumnHeaderCell.
        Me.HistoryGrid.Properties.BackgroundColor = Color.White
        Me.HistoryGrid.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.Any
        Me.HistoryGrid.CellModels.Add("ColumnHeaderCell", New Syncfusion.Windows.Forms.Grid.GridSortColumnHeaderCellModel(Me.HistoryGrid.Model))

        Me.InstancesGrid.Properties.BackgroundColor = Color.White
        Me.InstancesGrid.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.Any
        Me.InstancesGrid.CellModels.Add("ColumnHeaderCell", New Syncfusion.Windows.Forms.Grid.GridSortColumnHeaderCellModel(Me.InstancesGrid.Model))

        Me.DetailsGrid.Properties.BackgroundColor = Color.White
        Me.DetailsGrid.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.Any
        Me.DetailsGrid.CellModels.Add("ColumnHeaderCell", New Syncfusion.Windows.Forms.Grid.GridSortColumnHeaderCellModel(Me.DetailsGrid.Model))

        Me.RemarksGrid.Properties.BackgroundColor = Color.White
        Me.RemarksGrid.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.Any
        Me.RemarksGrid.CellModels.Add("ColumnHeaderCell", New Syncfusion.Windows.Forms.Grid.GridSortColumnHeaderCellModel(Me.RemarksGrid.Model))


        Me.SolutionsGrid.Properties.BackgroundColor = Color.White
        Me.SolutionsGrid.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.Any
        Me.SolutionsGrid.CellModels.Add("ColumnHeaderCell", New Syncfusion.Windows.Forms.Grid.GridSortColumnHeaderCellModel(Me.SolutionsGrid.Model))

        Me.UltraGroupBox2.Appearance.BackColor = Color.CadetBlue

        ' The active-log control is created with an empty argument and only given an event number
        ' in Load; docking it to Fill makes it follow the group box's size.
        DetailedActiveLogs = New DetailedActiveLogsControl("")
        UltraGroupBox4.Controls.Add(DetailedActiveLogs)
        DetailedActiveLogs.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' UltraButton2 only closes the form; FormClosing then stops the timer.
    ''' </summary>
    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Order matters here: the history grid must be filled and row 1 selected before
    ''' LoadInstancesTable sets CurrentHistoryNumber, that number must be set before LoadRemarksGrid
    ''' runs, and LoadDetailsGrid reads the instance count and the selected history row, so it comes
    ''' after both.
    ''' </summary>
    Private Sub IncidentControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Clearing the data rows first leaves only headers, so the loaders below start from empty
        ' grids.
        Me.InstancesGrid.RowCount = 0
        Me.HistoryGrid.RowCount = 0
        Me.RemarksGrid.RowCount = 0
        Me.SolutionsGrid.RowCount = 0

        ' The active-log view starts on the event the caller passed in, loads it once and then
        ' keeps refreshing on its own.
        DetailedActiveLogs.EventNumber = CurrentEventNumber
        DetailedActiveLogs.ReloadData("")
        DetailedActiveLogs.DoAutomaticRefresh = True


        Me.MTTRLb.Text = SecondsToText(Incident_MTTR, 1)
        LoadInstancesGrid()
        LoadHistoryGrid()
        Me.FormLoaded = True
        ' Row 1 is the newest history entry and its column-1 Tag holds the history Number that
        ' LoadInstancesTable queries by. Timer1 is only started when such a row exists.
        If Me.HistoryGrid.RowCount > 0 Then
            Dim range As Syncfusion.Windows.Forms.Grid.GridRangeInfo = Syncfusion.Windows.Forms.Grid.GridRangeInfo.Row(1)
            Me.HistoryGrid.Selections.Add(range)
            LoadInstancesTable(Me.HistoryGrid.Item(1, 1).Tag)
            Me.Timer1.Enabled = True
        Else
            ' Without any history there is no history Number for a new remark to belong to, so the
            ' Remark button is turned off.
            Me.RemarkBtn.Enabled = False
        End If
        ' Roles above 2 lose the three control boxes; a disabled container keeps its child buttons
        ' unusable even after checkcontrols sets them Enabled.
        If Public_Subs.LoggedInUserRule > 2 Then
            Me.IncidentControlBox.Enabled = False
            Me.AssigmnetControlBox.Enabled = False
            Me.WorkflowControlBox.Enabled = False
        End If
        ' Users tied to a site (number above 0) get no button to reassign the incident's site.
        If LoggedInUserSiteNumber > 0 Then
            Me.AssignSiteBtn.Visible = False
        End If

        LoadDetailsGrid()
        LoadRemarksGrid()
        LoadSolutionsGrid()
        ' CalculateOpenTime and checkcontrols both read the history grid's row 1 and selection, so
        ' they run after every grid is filled.
        CalculateOpenTime()
        checkcontrols()

    End Sub

    ''' <summary>
    ''' Stopping Timer1 on FormClosing keeps a tick from querying and writing into grids while the
    ''' form is being closed.
    ''' </summary>
    Private Sub IncidentControl_UnLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        Me.Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' Only the column layout is redone here, so width-dependent columns follow the new size while
    ''' the rows stay untouched.
    ''' </summary>
    Private Sub IncidentControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If FormLoaded Then
            LoadInstancesGrid()
        End If
    End Sub

#End Region

#Region "Load Grids And Tables"

    ''' <summary>
    ''' Rebuilds a fixed Name/Value table from scratch on each call; it runs after every history
    ''' switch, for every new instance the timer finds, and after the AssignSite dialog.
    ''' </summary>
    Sub LoadDetailsGrid()

        Me.DetailsGrid.BeginUpdate()

        Dim ItemName As String = ""
        Dim ItemDescription As String = ""
        ' Types 0 and 1 describe a device and its classification, every other type a problem and
        ' its description.
        If Me.IncidentType = 0 Or Me.IncidentType = 1 Then
            ItemName = GetInfo.get_incident_device_name(Me.IncidentNumber)
            ItemDescription = GetInfo.get_incident_classification_name(Me.IncidentNumber)
        Else
            ItemName = GetInfo.get_problem_name_by_incident(Me.IncidentNumber)
            ItemDescription = GetInfo.get_problem_description_by_incident(Me.IncidentNumber)
        End If

        ' Rows are removed from 0 and RowCount is set back to 7, so every call rebuilds the table
        ' with the same shape.
        If Me.DetailsGrid.RowCount > 0 Then
            Me.DetailsGrid.Rows.RemoveRange(0, Me.DetailsGrid.RowCount)
        End If

        Me.DetailsGrid.ColCount = 2
        ' Seven data rows: type, name, classification or description, state, severity, site and
        ' instance count.
        Me.DetailsGrid.RowCount = 7
        Me.DetailsGrid.Cols.HeaderCount = -1
        Me.DetailsGrid.Model.Cols.Hidden(0) = True
        Me.DetailsGrid.ListBoxSelectionMode = SelectionMode.One
        Me.DetailsGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled

        Me.DetailsGrid(0, 1).Text = "Name"
        Me.DetailsGrid.ColWidths(1) = 120
        Me.DetailsGrid(0, 2).Text = "Value"
        ' The value column takes the grid width minus 130, the 120-pixel name column plus 10
        ' spare; a 500-pixel grid gives a 370-pixel value column.
        Me.DetailsGrid.ColWidths(2) = Me.DetailsGrid.Size.Width - 130
        Me.DetailsGrid(1, 1).CellValue = "Type"
        ' Only types 0, 1 and 10 fill the type value and the row-3 label; any other type leaves
        ' both blank.
        Select Case Me.IncidentType
            Case 0
                Me.DetailsGrid(1, 2).CellValue = "Device"
                Me.DetailsGrid(3, 1).CellValue = "Classification"
            Case 1
                Me.DetailsGrid(1, 2).CellValue = "Service"
                Me.DetailsGrid(3, 1).CellValue = "Classification"
            Case 10
                Me.DetailsGrid(1, 2).CellValue = "Problem"
                Me.DetailsGrid(3, 1).CellValue = "Description"

        End Select
        Me.DetailsGrid(2, 1).CellValue = "Name"
        Me.DetailsGrid(2, 2).CellValue = ItemName
        Me.DetailsGrid(3, 2).CellValue = ItemDescription
        Me.DetailsGrid(4, 1).CellValue = "State"
        ' A live state is fetched only while the newest history row (row 1) is selected; an older
        ' entry, or no selection (row 0), is shown as UP. States 1 to 3 map to Down, Warning and
        ' UP, and any other value leaves the cell empty.
        If Me.get_History_selected_row = 1 Then
            Select Case GetInfo.get_incident_state(Me.IncidentNumber)
                Case 1
                    Me.DetailsGrid(4, 2).CellValue = "Down"
                    Me.DetailsGrid(4, 2).TextColor = Color.Red
                Case 2
                    Me.DetailsGrid(4, 2).CellValue = "Warning"
                    Me.DetailsGrid(4, 2).TextColor = Color.Yellow
                Case 3
                    Me.DetailsGrid(4, 2).CellValue = "UP"
                    Me.DetailsGrid(4, 2).TextColor = Color.Green
            End Select
        Else
            Me.DetailsGrid(4, 2).CellValue = "UP"
            Me.DetailsGrid(4, 2).TextColor = Color.Green
        End If

        Me.DetailsGrid(5, 1).CellValue = "Severity"
        Me.DetailsGrid(6, 1).CellValue = "Site"
        ' The severity is clamped at 0 from below before it indexes both severity arrays, so a
        ' negative value shows the entry at index 0.
        If Me.Incident_Severity < 0 Then
            Me.Incident_Severity = 0
        End If
        Me.DetailsGrid(5, 2).CellValue = DashboardSeveritiesNames(Me.Incident_Severity)

        Me.DetailsGrid(5, 2).TextColor = Color.FromName(DashboardSeveritiesColor1(Me.Incident_Severity))
        ' The site is re-read from the database on every call and kept in Incident_Site, so
        ' AssignSite receives the site last shown rather than the constructor value.
        Me.Incident_Site = GetInfo.Get_Incident_Site_Number(Me.IncidentNumber)
        Me.DetailsGrid(6, 2).CellValue = GetInfo.GetSiteName(Me.Incident_Site)

        Me.DetailsGrid(7, 1).CellValue = "Instances Counter"
        ' The counter is the instance grid's RowCount at this moment, which is why callers load
        ' instances before details.
        Me.DetailsGrid(7, 2).CellValue = Me.InstancesGrid.RowCount

        ' Every cell from the header row through the last row is disabled so the table cannot be
        ' edited.
        For i As Integer = 0 To Me.DetailsGrid.RowCount
            For j As Integer = 1 To Me.DetailsGrid.ColCount
                Me.DetailsGrid(i, j).Enabled = False
            Next
        Next

        Me.DetailsGrid.EndUpdate()

    End Sub
    ''' <summary>
    ''' Reloads all remarks of CurrentHistoryNumber, so it must run after LoadInstancesTable has set
    ''' that number; each line is inserted at row 1, so the remark read last is on top.
    ''' </summary>
    Sub LoadRemarksGrid()

        Me.RemarksGrid.BeginUpdate()

        ' RemoveRange(1, RowCount) drops every data row and keeps header row 0.
        If Me.RemarksGrid.RowCount > 0 Then
            Me.RemarksGrid.Rows.RemoveRange(1, Me.RemarksGrid.RowCount)
        End If

        Me.RemarksGrid.ColCount = 3
        Me.RemarksGrid.Cols.HeaderCount = -1
        Me.RemarksGrid.Model.Cols.Hidden(0) = True
        Me.RemarksGrid.ListBoxSelectionMode = SelectionMode.One
        Me.RemarksGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled

        Me.RemarksGrid(0, 1).Text = "Date"
        Me.RemarksGrid.ColWidths(1) = 135

        Me.RemarksGrid(0, 2).Text = "Name"
        Me.RemarksGrid.ColWidths(2) = 150

        Me.RemarksGrid(0, 3).Text = "Message"
        ' On wide screens the message column is fixed at 432; otherwise it takes the grid width
        ' less 295, the two fixed columns of 135 and 150 plus 10. A 700-pixel grid gives 405.
        If Public_Subs.ScreenResolutionX > 1024 Then
            Me.RemarksGrid.ColWidths(3) = 432
        Else
            Me.RemarksGrid.ColWidths(3) = Me.RemarksGrid.Size.Width - 295
        End If

        For i As Integer = 1 To Me.RemarksGrid.ColCount
            Me.RemarksGrid(0, i).Enabled = False
        Next

        ' A database failure is only logged; the grid keeps whatever rows were added before the
        ' error.
        Try

            Using sqlConnection1 As New SqlConnection(Public_Subs.connectionstring)

                Using sqlcmd As New SqlCommand("SELECT * from TBL_Remarks where historyid = @HistoryID", sqlConnection1)
                    sqlcmd.Parameters.AddWithValue("@HistoryID", Me.CurrentHistoryNumber)

                    sqlConnection1.Open()

                    Using sqlreader As SqlDataReader = sqlcmd.ExecuteReader

                        Dim dateopen As Date
                        While sqlreader.Read

                            ' The Number of the last row read becomes the timer's starting point
                            ' for new remarks.
                            Me.LastRemarkNumber = sqlreader.Item("Number")
                            dateopen = Date.MinValue
                            ' A null DateOpen is passed on as Date.MinValue for DisplayTime to
                            ' format.
                            If sqlreader.Item("DateOpen") IsNot DBNull.Value Then
                                dateopen = sqlreader.Item("DateOpen")
                            End If
                            LoadRemarkLine(dateopen, sqlreader.Item("UserName"), sqlreader.Item("Message"))

                        End While

                    End Using
                End Using
            End Using

        Catch
            writelog(2, "Unable to load remarks " & Err.Description)
        End Try

        Me.RemarksGrid.EndUpdate()

    End Sub
    ''' <summary>
    ''' Lists the solutions linked to this incident in rank order, one appended row each; the
    ''' Snumber kept in each row's Tag lets a double-click open it in KnowledgeBaseViews.
    ''' </summary>
    Sub LoadSolutionsGrid()

        Me.SolutionsGrid.BeginUpdate()

        If Me.SolutionsGrid.RowCount > 0 Then
            Me.SolutionsGrid.Rows.RemoveRange(1, Me.SolutionsGrid.RowCount)
        End If

        Me.SolutionsGrid.ColCount = 3
        Me.SolutionsGrid.Cols.HeaderCount = -1
        Me.SolutionsGrid.Model.Cols.Hidden(0) = True
        Me.SolutionsGrid.ListBoxSelectionMode = SelectionMode.One
        Me.SolutionsGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled

        Me.SolutionsGrid(0, 1).Text = "Date"
        Me.SolutionsGrid.ColWidths(1) = 135

        Me.SolutionsGrid(0, 2).Text = "Name"
        Me.SolutionsGrid.ColWidths(2) = 150

        Me.SolutionsGrid(0, 3).Text = "Description"
        If Public_Subs.ScreenResolutionX > 1024 Then
            Me.SolutionsGrid.ColWidths(3) = 432
        Else
            Me.SolutionsGrid.ColWidths(3) = Me.SolutionsGrid.Size.Width - 295
        End If

        For i As Integer = 1 To Me.SolutionsGrid.ColCount
            Me.SolutionsGrid(0, i).Enabled = False
        Next

        ' The incident's object and class numbers come from its entry in IncidentListLoader;
        ' without an entry no query runs and the grid keeps only its header.
        If (Public_Subs.IncidentListLoader.ContainsKey(IncidentNumber)) Then
            Dim inc As Public_Subs.IncidentLoader = Public_Subs.IncidentListLoader(IncidentNumber)

            Try

                Using sqlConnection1 As New SqlConnection(Public_Subs.connectionstring)

                    ' A solution matches when its Type is 0, 1 or 2 and its object is this
                    ' incident, Type 3 or 4 and its object is the incident's ObjectNumber, Type 6
                    ' and its object is the ClassNumber, or Type 7 with no object test at all.
                    ' Results come back by rank ascending.
                    Using sqlcmd As New SqlCommand("Select * from dbo.TBL_Incidents_Solutions INNER JOIN  dbo.Solutions ON dbo.TBL_Incidents_Solutions.SolutionNumber = dbo.Solutions.Snumber where ((dbo.TBL_Incidents_Solutions.Type = 0 or dbo.TBL_Incidents_Solutions.type = 1 or dbo.TBL_Incidents_Solutions.type = 2) and dbo.TBL_Incidents_Solutions.objectnumber = @IncidentNumber) or (dbo.TBL_Incidents_Solutions.type = 3 and dbo.TBL_Incidents_Solutions.objectnumber = @ObjectNumber) or (dbo.TBL_Incidents_Solutions.type = 4 and dbo.TBL_Incidents_Solutions.objectnumber = @ObjectNumber) or (dbo.TBL_Incidents_Solutions.type = 6 and dbo.TBL_Incidents_Solutions.objectnumber = @ClassNumber) or (dbo.TBL_Incidents_Solutions.type = 7) order by rank ASC", sqlConnection1)
                        sqlcmd.Parameters.AddWithValue("@IncidentNumber", IncidentNumber)
                        sqlcmd.Parameters.AddWithValue("@ObjectNumber", inc.ObjectNumber)
                        sqlcmd.Parameters.AddWithValue("@ClassNumber", inc.ClassNumber)

                        sqlConnection1.Open()

                        Using sqlreader As SqlDataReader = sqlcmd.ExecuteReader

                            Dim dateopen As Date
                            While sqlreader.Read

                                ' A null Date_Modify becomes Date.MinValue before formatting.
                                dateopen = Date.MinValue
                                If sqlreader.Item("Date_Modify") IsNot DBNull.Value Then
                                    dateopen = sqlreader.Item("Date_Modify")
                                End If
                                LoadSolutionLine(sqlreader.Item("Snumber"), dateopen, sqlreader.Item("Sname"), sqlreader.Item("ShortDesc"))

                            End While

                        End Using
                    End Using
                End Using

            Catch
                writelog(2, "Unable to load solutions " & Err.Description)
            End Try

        End If


        Me.SolutionsGrid.EndUpdate()

    End Sub
    ''' <summary>
    ''' Inserts one remark at row 1, so the remark read last appears first; the row is disabled, set
    ''' to 8.25 pt Arial and shaded by the RemarkRowColor alternation.
    ''' </summary>
    Sub LoadRemarkLine(ByVal DateOpen As Date, ByVal name As String, ByVal message As String)

        Me.RemarksGrid.Rows.InsertRange(1, 1)
        Me.RemarksGrid.RowHeights(1) = 17

        For i As Integer = 1 To Me.RemarksGrid.ColCount
            Me.RemarksGrid(1, i).Enabled = False
            Me.RemarksGrid(1, i).Font.Facename = "Arial"
            Me.RemarksGrid(1, i).Font.Size = 8.25
        Next

        Select Case Me.RemarkRowColor
            Case False
                Me.RemarkRowColor = True
                Me.RemarksGrid.RowStyles(1).BackColor = Color.White


            Case True
                Me.RemarkRowColor = False
                Me.RemarksGrid.RowStyles(1).BackColor = Color.GhostWhite

        End Select

        Me.RemarksGrid(1, 1).CellValue = DisplayTime(DateOpen, "")
        Me.RemarksGrid(1, 2).CellValue = name
        Me.RemarksGrid(1, 3).CellValue = message

    End Sub
    ''' <summary>
    ''' Unlike the other line loaders this one appends at RowCount + 1, so rows keep the rank order
    ''' of the query; with two solution rows present the third goes to row 3. The Snumber goes into
    ''' column 1's Tag for the double-click handler.
    ''' </summary>
    Sub LoadSolutionLine(ByVal Number As Integer, ByVal DateOpen As Date, ByVal name As String, ByVal Description As String)

        Dim row As Integer = Me.SolutionsGrid.RowCount + 1
        Me.SolutionsGrid.Rows.InsertRange(row, 1)
        Me.SolutionsGrid.RowHeights(row) = 17

        For i As Integer = 1 To Me.SolutionsGrid.ColCount
            Me.SolutionsGrid(row, i).Enabled = False
            Me.SolutionsGrid(row, i).Font.Facename = "Arial"
            Me.SolutionsGrid(row, i).Font.Size = 8.25
        Next

        Select Case Me.SolutionRowColor
            Case False
                Me.SolutionRowColor = True
                Me.SolutionsGrid.RowStyles(row).BackColor = Color.White


            Case True
                Me.SolutionRowColor = False
                Me.SolutionsGrid.RowStyles(row).BackColor = Color.GhostWhite

        End Select

        Me.SolutionsGrid(row, 1).Tag = Number
        Me.SolutionsGrid(row, 1).CellValue = DisplayTime(DateOpen, "")
        Me.SolutionsGrid(row, 2).CellValue = name
        Me.SolutionsGrid(row, 3).CellValue = Description

    End Sub
    ''' <summary>
    ''' Only lays out columns and headers; rows are filled by LoadInstancesTable and the timer.
    ''' Being layout-only lets Resize call it again to recompute width-based columns without losing
    ''' data.
    ''' </summary>
    Sub LoadInstancesGrid()

        ' Instance layout: state icon, date, event text, event number and rules icon. The event
        ' column takes the width minus 375, the 365 pixels of fixed columns plus 10, so a
        ' 900-pixel grid gives a 525-pixel event column.
        If Me.IncidentType = 0 Or Me.IncidentType = 1 Then

            Me.UltraGroupBox2.Text = "Instances"
            Me.InstancesGrid.ColCount = 5
            Me.InstancesGrid.Cols.HeaderCount = -1
            Me.InstancesGrid.Model.Cols.Hidden(0) = True
            Me.InstancesGrid.ListBoxSelectionMode = SelectionMode.One
            Me.InstancesGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled

            Me.InstancesGrid(0, 1).Text = "St"
            Me.InstancesGrid.ColWidths(1) = 30

            Me.InstancesGrid(0, 2).Text = "Date"
            Me.InstancesGrid.ColWidths(2) = 135

            Me.InstancesGrid(0, 3).Text = "Event"
            Me.InstancesGrid.ColWidths(3) = Me.InstancesGrid.Size.Width - 375

            Me.InstancesGrid(0, 4).Text = "EventNumber"
            Me.InstancesGrid.ColWidths(4) = 150

            Me.InstancesGrid(0, 5).Text = "Rules"
            Me.InstancesGrid.ColWidths(5) = 50


        Else

            ' Service layout: state icon, date, incident name and event text; the event column is
            ' again the width minus 375 (30 + 135 + 200 + 10).
            Me.UltraGroupBox2.Text = "Service Incidents"
            ' Rows are cleared only before the form has loaded, so a resize after loading keeps
            ' the service rows.
            If Not Me.FormLoaded Then Me.InstancesGrid.RowCount = 0
            Me.InstancesGrid.ColCount = 4
            Me.InstancesGrid.Cols.HeaderCount = -1
            Me.InstancesGrid.Model.Cols.Hidden(0) = True
            Me.InstancesGrid.ListBoxSelectionMode = SelectionMode.One
            Me.InstancesGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled

            Me.InstancesGrid(0, 1).Text = "St"
            Me.InstancesGrid.ColWidths(1) = 30

            Me.InstancesGrid(0, 2).Text = "Date"
            Me.InstancesGrid.ColWidths(2) = 135

            Me.InstancesGrid(0, 3).Text = "Incident"
            Me.InstancesGrid.ColWidths(3) = 200

            Me.InstancesGrid(0, 4).Text = "Event"
            Me.InstancesGrid.ColWidths(4) = Me.InstancesGrid.Size.Width - 375

        End If

        For i As Integer = 1 To Me.InstancesGrid.ColCount
            Me.InstancesGrid(0, i).Enabled = False
        Next

    End Sub
    ''' <summary>
    ''' Fills the history grid once with every history entry of the incident; since each line is
    ''' inserted at row 1, the highest Number ends on top, where it is highlighted yellow and
    ''' selected.
    ''' </summary>
    Sub LoadHistoryGrid()

        Me.HistoryGrid.ColCount = 3
        Me.HistoryGrid.Cols.HeaderCount = -1
        Me.HistoryGrid.Model.Cols.Hidden(0) = True
        Me.HistoryGrid.ListBoxSelectionMode = SelectionMode.One
        Me.HistoryGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled

        Me.HistoryGrid(0, 1).Text = "Open Date"
        Me.HistoryGrid.ColWidths(1) = 135

        Me.HistoryGrid(0, 2).Text = "Close Date"
        Me.HistoryGrid.ColWidths(2) = 135

        Me.HistoryGrid(0, 3).Text = "TTR"
        Me.HistoryGrid.ColWidths(3) = Me.HistoryGrid.Size.Width - 280

        For i As Integer = 1 To Me.HistoryGrid.ColCount
            Me.HistoryGrid(0, i).Enabled = False
        Next

        Try

            Me.HistoryGrid.BeginUpdate()

            Using sqlConnection1 As New SqlConnection(Public_Subs.connectionstring)

                ' Ordering by Number makes the last row read the highest Number, which
                ' LastHistoryID keeps for the timer.
                Using sqlcmd As New SqlCommand("SELECT Number, DateOpen, DateClose, TTR FROM TBL_Incidents_History Where IncidentNumber = @IncidentNumber order by Number ", sqlConnection1)
                    sqlcmd.Parameters.AddWithValue("@IncidentNumber", Me.IncidentNumber)

                    sqlConnection1.Open()

                    Using sqlreader As SqlDataReader = sqlcmd.ExecuteReader
                        Dim dateopen As Date
                        Dim dateclose As Date
                        Dim ttr As Integer
                        While sqlreader.Read

                            Me.LastHistoryID = sqlreader.Item("Number")
                            dateopen = Date.MinValue
                            dateclose = Date.MinValue
                            ttr = 0
                            ' Null open or close dates become Date.MinValue and a null TTR becomes
                            ' 0 before the line is formatted.
                            If sqlreader.Item("DateOpen") IsNot DBNull.Value Then
                                dateopen = sqlreader.Item("DateOpen")
                            End If
                            If sqlreader.Item("DateClose") IsNot DBNull.Value Then
                                dateclose = sqlreader.Item("DateClose")
                            End If
                            If sqlreader.Item("TTR") IsNot DBNull.Value Then
                                ttr = sqlreader.Item("TTR")
                            End If
                            LoadHistoryLine(sqlreader.Item("Number"), dateopen, dateclose, ttr, False)

                        End While
                    End Using
                End Using
            End Using


            ' The newest entry is marked yellow here whether or not it has closed; the timer turns
            ' it white once it reads a close date for it.
            If Me.HistoryGrid.RowCount > 0 Then

                Me.HistoryGrid(1, 1).BackColor = Color.Yellow
                Me.HistoryGrid(1, 2).BackColor = Color.Yellow
                Me.HistoryGrid(1, 3).BackColor = Color.Yellow
                Me.HistoryGrid.Selections.Add(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Row(1))

            End If

        Catch
            writelog(2, "Unable to load incident history " & Err.Description)
        End Try

        ' EndUpdate sits after the Try block, so painting resumes even when the load fails.
        Me.HistoryGrid.EndUpdate()

    End Sub
    ''' <summary>
    ''' With Update set, only row 1's close date and TTR are rewritten, which relies on the newest
    ''' entry being row 1; otherwise a new row is inserted at row 1 holding HistoryID in its
    ''' column-1 Tag. Either way checkcontrols runs afterwards so the buttons match the open or
    ''' closed state.
    ''' </summary>
    Sub LoadHistoryLine(ByVal HistoryID As Integer, ByVal DateOpen As Date, ByVal DateClose As Date, ByVal TTR As Integer, ByVal Update As Boolean)

        If Update Then

            Me.HistoryGrid(1, 2).CellValue = DisplayTime(DateClose, "")
            Me.HistoryGrid(1, 3).CellValue = Public_Subs.SecondsToText(TTR, 1)

        Else

            Me.HistoryGrid.Rows.InsertRange(1, 1)
            Me.HistoryGrid.RowHeights(1) = 17

            For i As Integer = 1 To Me.HistoryGrid.ColCount
                Me.HistoryGrid(1, i).Enabled = False
                Me.HistoryGrid(1, i).Font.Facename = "Arial"
                Me.HistoryGrid(1, i).Font.Size = 8.25
            Next

            Select Case Me.IncidentHistoryRowColor
                Case False
                    Me.IncidentHistoryRowColor = True
                    Me.HistoryGrid.RowStyles(1).BackColor = Color.White


                Case True
                    Me.IncidentHistoryRowColor = False
                    Me.HistoryGrid.RowStyles(1).BackColor = Color.GhostWhite

            End Select

            ' This Tag is the history Number that Load, the selection handler and the timer pass
            ' to LoadInstancesTable.
            Me.HistoryGrid(1, 1).Tag = HistoryID
            Me.HistoryGrid(1, 1).CellValue = DisplayTime(DateOpen, "")
            Me.HistoryGrid(1, 2).CellValue = DisplayTime(DateClose, "")
            Me.HistoryGrid(1, 3).CellValue = Public_Subs.SecondsToText(TTR, 1)

        End If


        Me.checkcontrols()

    End Sub

    ''' <summary>
    ''' Only a moved selection location reloads. The auto-selection flag is cleared first so the new
    ''' entry's first RunWorkflow row can be selected, and instances load before details and remarks
    ''' because those read the instance count and CurrentHistoryNumber.
    ''' </summary>
    Private Sub HistoryGrid_SelectionChanged(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridSelectionChangedEventArgs) Handles HistoryGrid.SelectionChanged
        If e.Reason = Syncfusion.Windows.Forms.Grid.GridSelectionReason.LocationChanged Then

            Me.FirstRunningRuleSelected = False

            LoadInstancesTable(Me.HistoryGrid.Item(e.Range.Top, 1).Tag)
            LoadDetailsGrid()
            LoadRemarksGrid()
            checkcontrols()


        End If
    End Sub
    ''' <summary>
    ''' Replaces the instance grid with the log rows of one history entry and records that entry as
    ''' CurrentHistoryNumber. Types 0 and 1 read Incidents_Logs, others TBL_Services_Logs, both by
    ''' DateOpen ascending, so with insertion at row 1 the latest-dated row ends on top.
    ''' </summary>
    Sub LoadInstancesTable(ByVal HistoryID As Integer)

        Try

            ' Set before the queries, so remarks and the timer target this entry even if the load
            ' below fails.
            Me.CurrentHistoryNumber = HistoryID

            If Me.InstancesGrid.RowCount > 0 Then
                Me.InstancesGrid.Rows.RemoveRange(1, Me.InstancesGrid.RowCount)
            End If

            Me.InstancesGrid.BeginUpdate()

            If Me.IncidentType = 0 Or Me.IncidentType = 1 Then

                Using sqlConnection11 As New SqlConnection(Public_Subs.connectionstring)
                    Using sqlCmd1 As New SqlCommand("SELECT * FROM Incidents_Logs Where HistoryID = @HistoryID order by DateOpen ASC ", sqlConnection11)
                        sqlCmd1.Parameters.AddWithValue("@HistoryID", HistoryID)
                        sqlConnection11.Open()
                        Using sqlReader1 As SqlDataReader = sqlCmd1.ExecuteReader
                            While sqlReader1.Read

                                ' LastInstanceNumber takes the Number of the last row read, the
                                ' one with the latest DateOpen.
                                Me.LastInstanceNumber = sqlReader1.Item("Number")
                                Me.LoadInstanceLine(sqlReader1.Item("DateOpen"), sqlReader1.Item("EventNumber"), sqlReader1.Item("State"), sqlReader1.Item("EventText"), sqlReader1.Item("RunWorkflow"), sqlReader1.Item("ParentEventNumber"))

                            End While
                        End Using
                    End Using
                End Using

            Else

                Using sqlConnection1 As New SqlConnection(Public_Subs.connectionstring)

                    Using sqlcmd As New SqlCommand("SELECT * FROM TBL_Services_Logs Where HistoryID = @HistoryID order by DateOpen ASC ", sqlConnection1)
                        sqlcmd.Parameters.AddWithValue("@HistoryID", HistoryID)

                        sqlConnection1.Open()
                        Using sqlreader As SqlDataReader = sqlcmd.ExecuteReader
                            While sqlreader.Read

                                Me.LastInstanceNumber = sqlreader.Item("Number")
                                Me.LoadServiceLine(sqlreader.Item("IncidentState"), sqlreader.Item("DateOpen"), sqlreader.Item("IncidentNumber"), sqlreader.Item("IncidentEvent"))
                                ' CurrentEventNumber ends as the EventNumber of the latest service
                                ' log row, which the workflow buttons and dialogs then use.
                                Me.CurrentEventNumber = sqlreader.Item("EventNumber")

                            End While
                        End Using
                    End Using
                End Using

            End If

        Catch
            writelog(2, "Unable to load incident history " & Err.Description)
        End Try

        Me.InstancesGrid.EndUpdate()

    End Sub
    ''' <summary>
    ''' Inserts one log row at the top: state icon, date, event text, the event number with the
    ''' parent event number in its Tag, and a rules icon whose Tag (0 or 1) tells checkcontrols
    ''' whether workflow buttons apply.
    ''' </summary>
    Sub LoadInstanceLine(ByVal DateOpen As Date, ByVal EventNumber As String, ByVal State As Integer, ByVal EventText As String, ByVal Rules As Integer, ByVal ParentEventNumber As String)

        InstancesGrid.Rows.InsertRange(1, 1)
        InstancesGrid.RowHeights(1) = 17

        For i As Integer = 1 To InstancesGrid.ColCount
            InstancesGrid(1, i).Enabled = False
            InstancesGrid(1, i).Font.Facename = "Arial"
            InstancesGrid(1, i).Font.Size = 8.25
        Next

        Select Case Me.IncidentInstanceRowColor
            Case False
                Me.IncidentInstanceRowColor = True
                Me.InstancesGrid.RowStyles(1).BackColor = Color.White


            Case True
                Me.IncidentInstanceRowColor = False
                Me.InstancesGrid.RowStyles(1).BackColor = Color.GhostWhite

        End Select
        Me.InstancesGrid(1, 1).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image

        ' States 1, 2 and 3 show the Down, Warning and UP icons; any other state leaves the image
        ' cell empty.
        Select Case State

            Case 1

                Me.InstancesGrid(1, 1).CellValue = My.Resources.Down.ToBitmap

            Case 2

                Me.InstancesGrid(1, 1).CellValue = My.Resources.Warning.ToBitmap

            Case 3

                Me.InstancesGrid(1, 1).CellValue = My.Resources.UP.ToBitmap

        End Select

        Me.InstancesGrid(1, 2).CellValue = DisplayTime(DateOpen, "")
        Me.InstancesGrid(1, 3).CellValue = EventText
        Me.InstancesGrid(1, 4).CellValue = EventNumber
        Me.InstancesGrid(1, 4).Tag = ParentEventNumber
        Me.InstancesGrid(1, 5).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image
        ' A RunWorkflow value other than 0 or 1 leaves column 5 blank with no Tag, which
        ' checkcontrols treats like 0.
        Select Case Rules

            Case 0

                Me.InstancesGrid(1, 5).CellValue = My.Resources.Clear24ico.ToBitmap
                Me.InstancesGrid(1, 5).Tag = 0

            Case 1

                Me.InstancesGrid(1, 5).CellValue = My.Resources.ok_24.ToBitmap
                Me.InstancesGrid(1, 5).Tag = 1
                ' The first running-rule row in this load is selected at row 1 as it is inserted;
                ' the flag stops later rows in the same load from adding further selections.
                If Not Me.FirstRunningRuleSelected Then
                    Me.FirstRunningRuleSelected = True
                    Me.InstancesGrid.Selections.Add(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Row(1))
                End If

        End Select

    End Sub
    ''' <summary>
    ''' Rows whose incident has no display name are skipped before anything is inserted, so they
    ''' neither add a line nor flip the row color.
    ''' </summary>
    Sub LoadServiceLine(ByVal State As Integer, ByVal DateOpen As String, ByVal IncidentNumber As Integer, ByVal IncidentEvent As String)

        Dim IncidentName As String = GetInfo.get_incident_displayname(IncidentNumber)
        If IncidentName = "" Then
            Exit Sub

        End If
        Me.InstancesGrid.Rows.InsertRange(1, 1)
        Me.InstancesGrid.RowHeights(1) = 17

        For i As Integer = 1 To Me.InstancesGrid.ColCount
            Me.InstancesGrid(1, i).Enabled = False
            InstancesGrid(1, i).Font.Facename = "Arial"
            InstancesGrid(1, i).Font.Size = 8.25
        Next

        Select Case Me.IncidentInstanceRowColor
            Case False
                Me.IncidentInstanceRowColor = True
                Me.InstancesGrid.RowStyles(1).BackColor = Color.White


            Case True
                Me.IncidentInstanceRowColor = False
                Me.InstancesGrid.RowStyles(1).BackColor = Color.GhostWhite

        End Select
        Me.InstancesGrid(1, 1).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image


        Select Case State

            Case 1

                Me.InstancesGrid(1, 1).CellValue = My.Resources.Down.ToBitmap

            Case 2

                Me.InstancesGrid(1, 1).CellValue = My.Resources.Warning.ToBitmap

            Case 3

                Me.InstancesGrid(1, 1).CellValue = My.Resources.UP.ToBitmap

        End Select
        Me.InstancesGrid(1, 2).CellValue = DisplayTime(DateOpen, "")
        Me.InstancesGrid(1, 3).CellValue = GetInfo.get_incident_displayname(IncidentNumber)
        Me.InstancesGrid(1, 4).CellValue = IncidentEvent

    End Sub
    Private Sub InstancesGrid_SelectionChanged(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridSelectionChangedEventArgs) Handles InstancesGrid.SelectionChanged

        ' In the instances layout column 4 holds the event number, and the active log view
        ' follows the top row of the new selection. In the service layout it holds the event
        ' text, so the event number stays the one LoadInstancesTable read.
        If Me.IncidentType = 0 Or Me.IncidentType = 1 Then
            DetailedActiveLogs.EventNumber = Me.InstancesGrid(e.Range.Top, 4).CellValue
            CurrentEventNumber = Me.InstancesGrid(e.Range.Top, 4).CellValue
        End If
        DetailedActiveLogs.ReloadData("")
        checkcontrols()

    End Sub

#End Region

#Region "Timer"

    ''' <summary>
    ''' Polls only while the newest history entry is selected, so an older selection stays as
    ''' loaded. One connection serves all three queries, and each reader is disposed before the next
    ''' command runs, since SqlClient allows one open reader per connection unless multiple active
    ''' result sets are enabled.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try

            CalculateOpenTime()

            If Me.get_History_selected_row = 1 Then

                Using sqlConnection1 As New SqlConnection(Public_Subs.connectionstring)

                    sqlConnection1.Open()

                    Me.HistoryGrid.BeginUpdate()
                    Try

                        ' Number >= LastHistoryID returns the known newest row again alongside any
                        ' newer ones, so its close date and TTR can be updated in place.
                        Using sqlcmd As New SqlCommand("SELECT Number, DateOpen, DateClose, TTR FROM TBL_Incidents_History Where Number >= @LastHistoryID and IncidentNumber = @IncidentNumber order by Number ", sqlConnection1)
                            sqlcmd.Parameters.AddWithValue("@LastHistoryID", Me.LastHistoryID)
                            sqlcmd.Parameters.AddWithValue("@IncidentNumber", IncidentNumber)

                            Using sqlreader As SqlDataReader = sqlcmd.ExecuteReader
                                Dim dateopen As Date
                                Dim dateclose As Date
                                Dim ttr As Integer
                                While sqlreader.Read
                                    dateopen = Date.MinValue
                                    dateclose = Date.MinValue
                                    ttr = 0
                                    If sqlreader.Item("DateOpen") IsNot DBNull.Value Then
                                        dateopen = sqlreader.Item("DateOpen")
                                    End If
                                    If sqlreader.Item("DateClose") IsNot DBNull.Value Then
                                        dateclose = sqlreader.Item("DateClose")
                                    End If
                                    If sqlreader.Item("TTR") IsNot DBNull.Value Then
                                        ttr = sqlreader.Item("TTR")
                                    End If

                                    ' The row equal to LastHistoryID is the one already on top;
                                    ' rows above it are new cycles. With LastHistoryID 40 and rows
                                    ' 40 and 41 returned, 40 updates row 1, then 41 is inserted
                                    ' above it and becomes LastHistoryID.
                                    If LastHistoryID = sqlreader.Item("Number") Then
                                        'Update Line
                                        Me.LoadHistoryLine(sqlreader.Item("Number"), dateopen, dateclose, ttr, True)
                                        ' A close date beyond Date.MinValue means the cycle has
                                        ' closed, so its yellow marking is cleared.
                                        If dateclose > Date.MinValue Then
                                            Me.HistoryGrid(1, 1).BackColor = Color.White
                                            Me.HistoryGrid(1, 2).BackColor = Color.White
                                            Me.HistoryGrid(1, 3).BackColor = Color.White
                                        End If
                                    Else
                                        'New Line
                                        Me.LoadHistoryLine(sqlreader.Item("Number"), dateopen, dateclose, ttr, False)
                                        Me.HistoryGrid(1, 1).BackColor = Color.Yellow
                                        Me.HistoryGrid(1, 2).BackColor = Color.Yellow
                                        Me.HistoryGrid(1, 3).BackColor = Color.Yellow
                                        ' The selection stays on row 1, now the new entry, so its
                                        ' instances and remarks are loaded as a history switch does.
                                        Me.FirstRunningRuleSelected = False
                                        Me.LoadInstancesTable(sqlreader.Item("Number"))
                                        Me.LoadDetailsGrid()
                                        Me.LoadRemarksGrid()
                                    End If
                                    Me.LastHistoryID = sqlreader.Item("Number")

                                End While

                            End Using

                        End Using

                    Finally
                        Me.HistoryGrid.EndUpdate()
                    End Try
                    Me.HistoryGrid.Refresh()


                    Me.InstancesGrid.BeginUpdate()
                    Try

                        If Me.IncidentType = 0 Or Me.IncidentType = 1 Then

                            ' Only log rows newer than LastInstanceNumber within the current
                            ' history entry are added; each one re-reads site and severity and
                            ' rebuilds the details table, so the state and instance counter stay
                            ' current.
                            Using sqlcmd1 As New SqlCommand("SELECT * FROM Incidents_Logs Where Number > @LastInstanceNumber and  HistoryID = @HistoryID order by DateOpen ASC ", sqlConnection1)
                                sqlcmd1.Parameters.AddWithValue("@LastInstanceNumber", Me.LastInstanceNumber)
                                sqlcmd1.Parameters.AddWithValue("@HistoryID", Me.CurrentHistoryNumber)

                                Using sqlreader1 As SqlDataReader = sqlcmd1.ExecuteReader
                                    While sqlreader1.Read
                                        Me.LastInstanceNumber = sqlreader1.Item("Number")
                                        Me.LoadInstanceLine(sqlreader1.Item("DateOpen"), sqlreader1.Item("EventNumber"), sqlreader1.Item("State"), sqlreader1.Item("EventText"), sqlreader1.Item("RunWorkflow"), sqlreader1.Item("ParentEventNumber"))
                                        Me.Incident_Site = GetInfo.Get_Incident_Site_Number(Me.IncidentNumber)
                                        Me.Incident_Severity = GetInfo.Get_Incident_Severity_Number(Me.IncidentNumber)
                                        Me.LoadDetailsGrid()
                                    End While
                                End Using
                            End Using

                        Else

                            Using sqlcmd1 As New SqlCommand("SELECT * FROM TBL_Services_Logs Where Number > @LastInstanceNumber and HistoryID = @HistoryID order by DateOpen ASC ", sqlConnection1)
                                sqlcmd1.Parameters.AddWithValue("@LastInstanceNumber", Me.LastInstanceNumber)
                                sqlcmd1.Parameters.AddWithValue("@HistoryID", Me.CurrentHistoryNumber)

                                Using sqlreader1 As SqlDataReader = sqlcmd1.ExecuteReader
                                    While sqlreader1.Read

                                        Me.LastInstanceNumber = sqlreader1.Item("Number")
                                        Me.LoadServiceLine(sqlreader1.Item("IncidentState"), sqlreader1.Item("DateOpen"), sqlreader1.Item("IncidentNumber"), sqlreader1.Item("IncidentEvent"))
                                        Me.CurrentEventNumber = sqlreader1.Item("EventNumber")
                                        Me.Incident_Site = GetInfo.Get_Incident_Site_Number(Me.IncidentNumber)
                                        Me.Incident_Severity = GetInfo.Get_Incident_Severity_Number(Me.IncidentNumber)
                                        Me.LoadDetailsGrid()

                                    End While
                                End Using

                            End Using

                        End If
                    Finally
                        Me.InstancesGrid.EndUpdate()
                    End Try

                    Me.RemarksGrid.BeginUpdate()
                    Try

                        ' New remarks are those numbered above LastRemarkNumber for the current
                        ' entry; they are inserted on top as in LoadRemarksGrid.
                        Using sqlcmd As New SqlCommand("SELECT * from TBL_Remarks where number > @LastRemarkNumber and historyid = @HistoryID", sqlConnection1)
                            sqlcmd.Parameters.AddWithValue("@LastRemarkNumber", Me.LastRemarkNumber)
                            sqlcmd.Parameters.AddWithValue("@HistoryID", Me.CurrentHistoryNumber)

                            Using sqlreader As SqlDataReader = sqlcmd.ExecuteReader

                                Dim dateopen As Date
                                While sqlreader.Read

                                    Me.LastRemarkNumber = sqlreader.Item("Number")

                                    dateopen = Date.MinValue
                                    If sqlreader.Item("DateOpen") IsNot DBNull.Value Then
                                        dateopen = sqlreader.Item("DateOpen")
                                    End If
                                    LoadRemarkLine(dateopen, sqlreader.Item("UserName"), sqlreader.Item("Message"))

                                End While

                            End Using

                        End Using
                    Finally
                        Me.RemarksGrid.EndUpdate()
                    End Try

                End Using

            End If

        Catch
            ' A failure in a tick is only logged; Timer1 keeps running and the next tick resumes
            ' from whatever Last numbers were reached.
            writelog(2, "Incident timer error " & Err.Description)
        End Try

    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' NotificationResult is shared and set by the Notification dialog, so it is reset to
    ''' NoResultYet before the prompt; otherwise an OK left from an earlier prompt would trigger the
    ''' reset.
    ''' </summary>
    Private Sub ResetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetBtn.Click


        Dim Not1 As New Notification
        Public_Subs.NotificationResult = NotificationButtonResult.NoResultYet
        If Me.IncidentType = 0 Or IncidentType = 1 Then
            Not1.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification. _
                             MessageTypeEnum.MessageQuestion, "Reset incident?", Notification.DialogModeEnum.ShowDialog, Me)
        Else
            Not1.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification. _
                             MessageTypeEnum.MessageQuestion, "Reset service?", Notification.DialogModeEnum.ShowDialog, Me)

        End If
        Dim list As List(Of Integer) = New List(Of Integer)
        list.Add(Me.IncidentNumber)

        If Public_Subs.NotificationResult = NotificationButtonResult.OK Then

            ' Type 10 is reset through ResetProblem, every other type through ResetIncident, both
            ' with a one-item list holding this incident.
            If Me.IncidentType = 10 Then

                Server.ResetProblem(list, Public_Subs.LoggedInUserNumber, Me.ParentForm)

            Else

                Server.ResetIncident(list, Public_Subs.LoggedInUserNumber, Me.ParentForm)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Double-clicking the active-log area opens LogDetails for CurrentEventNumber, the event
    ''' currently followed.
    ''' </summary>
    Private Sub UltraGroupBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraGroupBox4.DoubleClick
        Using LD As New LogDetails(Me.CurrentEventNumber, "")
            LD.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Chooses DisableControlsOnHistory when the close date cell of the given history row holds a
    ''' value, and EnableControls otherwise.
    ''' </summary>
    Sub checkcontrols(ByVal HistoryRow As Integer, ByVal Instance As Integer)

        If Me.HistoryGrid.Item(HistoryRow, 2).CellValue <> Nothing Then

            Me.DisableControlsOnHistory()

        Else

            Me.EnableControls()

        End If


    End Sub
    Sub EnableControls()

        Me.IncidentControlBox.Enabled = True
        Me.AssigmnetControlBox.Enabled = True
        Me.WorkflowControlBox.Enabled = True

    End Sub
    Sub DisableControls()

        Me.IncidentControlBox.Enabled = False
        Me.AssigmnetControlBox.Enabled = False
        Me.WorkflowControlBox.Enabled = False

    End Sub
    ''' <summary>
    ''' Turns off a different set than DisableControls: three single buttons plus the assignment and
    ''' workflow boxes, leaving IncidentControlBox itself enabled.
    ''' </summary>
    Sub DisableControlsOnHistory()

        Me.CloseBtn.Enabled = False
        Me.ResetBtn.Enabled = False
        Me.StatusBtn.Enabled = False
        Me.AssigmnetControlBox.Enabled = False
        Me.WorkflowControlBox.Enabled = False

    End Sub
    ''' <summary>
    ''' This and the next dialogs are shown modally with this form as owner and disposed by Using;
    ''' no grid is reloaded after they close, so only rows the timer later reads show their effect.
    ''' </summary>
    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Dim List As New List(Of Integer)
        List.Add(Me.IncidentNumber)
        Using CL As New CloseIncidents(List, Me.IncidentType)
            CL.ShowDialog(Me)
        End Using
    End Sub

    Private Sub StatusBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBtn.Click
        Using SM As New StatusMessage(Me.IncidentNumber, Me.CurrentEventNumber)
            SM.ShowDialog(Me)
        End Using
    End Sub

    Private Sub TakeOwnerBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TakeOwnerBtn.Click
        Dim list As New List(Of TakeOwnershipItem)
        list.Add(New TakeOwnershipItem(Me.IncidentNumber, Me.CurrentEventNumber))
        Using Take As New TakeOwnership(list)
            Take.ShowDialog(Me)
        End Using
    End Sub

    Private Sub AssignToBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssignToBtn.Click
        Dim list As New List(Of AssigntoItem)
        list.Add(New AssigntoItem(Me.IncidentNumber, Me.CurrentEventNumber))
        Using assignedto As New Assigntos(list)
            assignedto.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Stop, Continue and Pause each reset the shared NotificationResult, confirm through a
    ''' Notification prompt and then act on CurrentEventNumber.
    ''' </summary>
    Private Sub StopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click

        Dim Not1 As New Notification
        Public_Subs.NotificationResult = NotificationButtonResult.NoResultYet
        Not1.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification. _
                             MessageTypeEnum.MessageQuestion, "Stop workflow?", Notification.DialogModeEnum.ShowDialog, Me)


        If Public_Subs.NotificationResult = NotificationButtonResult.OK Then
            Server.StopWF(Me.IncidentNumber, LoggedInUserNumber, CurrentEventNumber, Me.ParentForm)
        End If
    End Sub

    Private Sub ContinueBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContinueBtn.Click

        Dim Not1 As New Notification
        Public_Subs.NotificationResult = NotificationButtonResult.NoResultYet
        Not1.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification. _
                             MessageTypeEnum.MessageQuestion, "Continue workflow?", Notification.DialogModeEnum.ShowDialog, Me)


        If Public_Subs.NotificationResult = NotificationButtonResult.OK Then
            Server.ContinueWF(Me.IncidentNumber, LoggedInUserNumber, CurrentEventNumber, Me.ParentForm)
        End If

    End Sub

    Private Sub PauseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseBtn.Click

        Dim Not1 As New Notification
        Public_Subs.NotificationResult = NotificationButtonResult.NoResultYet
        Not1.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification. _
                             MessageTypeEnum.MessageQuestion, "Pause workflow?", Notification.DialogModeEnum.ShowDialog, Me)


        If Public_Subs.NotificationResult = 2 Then
            Server.PauseWF(Me.IncidentNumber, Public_Subs.LoggedInUserNumber, CurrentEventNumber, Me.ParentForm)
        End If

    End Sub

    Private Sub RunworkflowBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunworkflowBtn.Click
        Using RW As New RunWorkflows(Me.IncidentNumber, CurrentEventNumber)
            RW.ShowDialog(Me)
        End Using

    End Sub
    ''' <summary>
    ''' Shows how long the newest cycle has been open and colors it against the MTTR. With
    ''' Incident_MTTR 30 the limit is 1800 s and the warning point 80% of it, 1440 s: 1500 s open
    ''' turns the label dark orange, 2000 s dark red, and below 1440 s the color is left as it was.
    ''' </summary>
    Sub CalculateOpenTime()

        If Me.HistoryGrid.RowCount > 0 Then

            ' An empty close date means the cycle is still open; for a closed cycle the label is
            ' left unchanged.
            If Me.HistoryGrid(1, 2).CellValue = "" Then

                ' The open date is parsed back from the displayed text of row 1, so it depends on
                ' DisplayTime producing text that DateTime.Parse accepts.
                Dim Open As Integer = DateDiff(DateInterval.Second, DateTime.Parse(Me.HistoryGrid(1, 1).CellValue), Now())
                Me.HoursLb.Text = TimeSpan.FromSeconds(Open).ToString

                If Open > (Me.Incident_MTTR * 60) Then
                    Me.HoursLb.ForeColor = Color.DarkRed

                ElseIf (((Me.Incident_MTTR * 60) * 80) / 100) < Open Then
                    Me.HoursLb.ForeColor = Color.DarkOrange
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' After the dialog closes, the remarks of the current history entry are reloaded in full.
    ''' </summary>
    Private Sub RemarkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemarkBtn.Click
        Using RM As New Remark(Me.CurrentHistoryNumber, Me.IncidentNumber, False, "", "")
            RM.ShowDialog(Me)
        End Using
        LoadRemarksGrid()

    End Sub
    ''' <summary>
    ''' Header double-clicks are ignored; a data row opens Remark with True and that row's name and
    ''' message.
    ''' </summary>
    Private Sub RemarkGrid_celldoubleclick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles RemarksGrid.CellDoubleClick
        If e.RowIndex = 0 Then Exit Sub

        If Me.RemarksGrid.RowCount > 0 Then

            Using RM As New Remark(Me.CurrentHistoryNumber, Me.IncidentNumber, True, Me.RemarksGrid(e.RowIndex, 2).CellValue, Me.RemarksGrid(e.RowIndex, 3).CellValue)
                RM.ShowDialog(Me)
            End Using

        End If

    End Sub

    ''' <summary>
    ''' The solution's Snumber comes from the Tag that LoadSolutionLine put on column 1.
    ''' </summary>
    Private Sub SolutionsGrid_celldoubleclick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles SolutionsGrid.CellDoubleClick
        If e.RowIndex = 0 Then Exit Sub
        If Me.SolutionsGrid.RowCount > 0 Then

            Using KB As New KnowledgeBaseViews(Me.IncidentNumber, Me.SolutionsGrid(e.RowIndex, 1).Tag)
                KB.ShowDialog(Me)
            End Using

        End If

    End Sub
    ''' <summary>
    ''' Recomputes every action button from the selected history row and instance row. An older
    ''' history row (above 1) or a closed newest cycle disables incident, workflow and run controls;
    ''' for an open newest cycle the incident controls are enabled and the ownership and workflow
    ''' buttons are refined below.
    ''' </summary>
    Sub checkcontrols()

        Dim HistoryRow As Integer = get_History_selected_row()
        If HistoryRow > 1 Then
            Controls_IncidentClose()
            DisableWorkflowControls()
            DisableRunWorkflow()
            Exit Sub
        End If
        ' Row 0, the header, is read when nothing is selected, since get_History_selected_row then
        ' returns 0.
        If Me.HistoryGrid(HistoryRow, 2).CellValue = "" Then

            Controls_IncidentOpen()
            Dim canTakeOwnership As Boolean = False
            Dim IncidentAssign As List(Of IncidentAssignment) = Nothing
            ' Assignments come from the dashboard grid's dictionary; a missing key leaves
            ' IncidentAssign Nothing and the loop is skipped.
            Public_Subs.DashboardForm.DashboardGridControl.IncidentAssignmentDictionary.TryGetValue(Me.IncidentNumber, IncidentAssign)

            If IncidentAssign IsNot Nothing AndAlso IncidentAssign.Count > 0 Then

                For Each IA In IncidentAssign

                    If IA.Status = 4 AndAlso IA.UserNumber = LoggedInUserNumber Then
                        canTakeOwnership = True
                        Exit For
                    End If
                Next
            End If

            ' When the logged-in user already holds an assignment with Status 4, TakeOwnerBtn is
            ' turned off; in every other case it is on.
            If Not canTakeOwnership Then
                Me.TakeOwnerBtn.Enabled = True
            Else
                Me.TakeOwnerBtn.Enabled = False
            End If

            Dim EventNumber1 As String = ""
            Dim Instance_row_number As Integer = get_Instances_selected_row()
            ' For types 0 and 1 the event is the one in the selected instance row; for other types
            ' it is CurrentEventNumber as last set from the service logs.
            If IncidentType = 0 Or IncidentType = 1 Then
                EventNumber1 = Me.InstancesGrid(Instance_row_number, 4).CellValue

            Else
                EventNumber1 = Me.CurrentEventNumber
            End If
            ' Workflow buttons apply only when the selected instance's rules Tag is 1. With no
            ' instance selected the row index is 0, the header, whose Tag is never set, so the
            ' else branch turns them all off.
            If Me.InstancesGrid(Instance_row_number, 5).Tag = 1 Then

                ' Whether a workflow runs is checked with CurrentEventNumber and its status with
                ' EventNumber1; for types 0 and 1 the instance selection handler keeps both equal.
                If Public_Subs.WorkflowRunning(Me.CurrentEventNumber) Then

                    ' Status 0 or 1 allows pause and stop; 3 allows continue and stop; 2 or 4
                    ' allows only a new run; any other value turns the three workflow buttons off.
                    ' Status 3 and the other values leave RunworkflowBtn as it was.
                    Select Case GetInfo.get_workflow_status_by_eventNumber(EventNumber1)

                        Case 0 To 1

                            Me.ContinueBtn.Enabled = False
                            Me.PauseBtn.Enabled = True
                            Me.StopBtn.Enabled = True
                            Me.RunworkflowBtn.Enabled = False
                        Case 3
                            Me.ContinueBtn.Enabled = True
                            Me.PauseBtn.Enabled = False
                            Me.StopBtn.Enabled = True

                        Case 2, 4
                            Me.ContinueBtn.Enabled = False
                            Me.PauseBtn.Enabled = False
                            Me.StopBtn.Enabled = False
                            Me.RunworkflowBtn.Enabled = True
                        Case Else
                            Me.ContinueBtn.Enabled = False
                            Me.PauseBtn.Enabled = False
                            Me.StopBtn.Enabled = False

                    End Select

                Else

                    DisableWorkflowControls()
                    EnableRunWorkflow()

                End If
            Else
                DisableWorkflowControls()
                DisableRunWorkflow()
            End If

        Else
            Controls_IncidentClose()
            DisableWorkflowControls()
            DisableRunWorkflow()
        End If

    End Sub
    ''' <summary>
    ''' Controls_IncidentClose and Controls_IncidentOpen switch the same six incident buttons;
    ''' checkcontrols sets TakeOwnerBtn again right after Controls_IncidentOpen.
    ''' </summary>
    Sub Controls_IncidentClose()

        Me.CloseBtn.Enabled = False
        Me.ResetBtn.Enabled = False
        Me.StatusBtn.Enabled = False
        Me.TakeOwnerBtn.Enabled = False
        Me.AssignToBtn.Enabled = False
        Me.AssignSiteBtn.Enabled = False

    End Sub
    Sub Controls_IncidentOpen()

        Me.CloseBtn.Enabled = True
        Me.ResetBtn.Enabled = True
        Me.StatusBtn.Enabled = True
        Me.TakeOwnerBtn.Enabled = True
        Me.AssignToBtn.Enabled = True
        Me.AssignSiteBtn.Enabled = True

    End Sub
    Sub DisableWorkflowControls()

        Me.PauseBtn.Enabled = False
        Me.ContinueBtn.Enabled = False
        Me.StopBtn.Enabled = False

    End Sub
    Sub EnableWorkflowControls()

        Me.PauseBtn.Enabled = True
        Me.ContinueBtn.Enabled = True
        Me.StopBtn.Enabled = True

    End Sub
    Sub DisableRunWorkflow()

        Me.RunworkflowBtn.Enabled = False
    End Sub
    Sub EnableRunWorkflow()

        Me.RunworkflowBtn.Enabled = True
    End Sub
    ''' <summary>
    ''' Reads the first selected range of the history grid and turns its text into a row number by
    ''' dropping the first character, so it relies on the range text being one letter followed by
    ''' the row. With no selection, or text that fails to convert, the function ends without a
    ''' Return and yields 0.
    ''' </summary>
    Public Function get_History_selected_row() As Integer

        Try
            Dim selectedRange As Syncfusion.Windows.Forms.Grid.GridRangeInfo
            Dim selectedRanges As Syncfusion.Windows.Forms.Grid.GridRangeInfoList

            Me.HistoryGrid.Selections.GetSelectedRanges(selectedRanges, True)
            For Each selectedRange In selectedRanges
                Return Mid(selectedRange.ToString, 2, Len(selectedRange.ToString))
            Next selectedRange
        Catch
        End Try

    End Function
    ''' <summary>
    ''' Same conversion for the instance grid; 0 means no instance row is selected.
    ''' </summary>
    Public Function get_Instances_selected_row() As Integer

        Try
            Dim selectedRange As Syncfusion.Windows.Forms.Grid.GridRangeInfo
            Dim selectedRanges As Syncfusion.Windows.Forms.Grid.GridRangeInfoList

            Me.InstancesGrid.Selections.GetSelectedRanges(selectedRanges, True)
            For Each selectedRange In selectedRanges
                Return Mid(selectedRange.ToString, 2, Len(selectedRange.ToString))
            Next selectedRange
        Catch
        End Try

    End Function

    ''' <summary>
    ''' AssignSite starts from the site shown now; LoadDetailsGrid afterwards re-reads the site, so
    ''' a change appears at once.
    ''' </summary>
    Private Sub AssignSiteBtn_Click(sender As System.Object, e As System.EventArgs) Handles AssignSiteBtn.Click
        Dim list As New List(Of Integer)
        list.Add(Me.IncidentNumber)
        Using assignSite As New AssignSite(list, Me.Incident_Site)
            assignSite.ShowDialog(Me)
        End Using
        LoadDetailsGrid()
    End Sub

    ''' <summary>
    ''' Column 3 holds the event text in the instance layout and the incident name in the service
    ''' layout; that value is shown in DetailedMessage.
    ''' </summary>
    Private Sub InstancesGrid_CellDoubleClick(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles InstancesGrid.CellDoubleClick
        Using dm As New DetailedMessage(Me.InstancesGrid(e.RowIndex, 3).CellValue)
            dm.ShowDialog()
        End Using
    End Sub

#End Region

End Class
