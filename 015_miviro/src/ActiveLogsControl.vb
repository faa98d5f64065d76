' Shows log entries from the LogsView table in a grid that reloads itself, optionally narrowed to
' one log category, and lets the user open a log's details or stop the workflow behind it. The
' constructor stores the category ID, and InitialSearchQuery turns it into the starting filter.
' The overridden properties supply the table, key, sort order, columns and menus that the Grid
' base class reads. CheckColumn formats cells and colours each row from its WorkFlowState value.
' The same value decides when Stop Workflow is enabled and which selected rows it acts on.
Imports eyeShareGrid
Imports eyeShareDAL
Imports System.Data.Linq

Public Class ActiveLogsControl
    Inherits Grid

    ''' <summary>
    ''' Category filter for the grid. A value of 0 or below means no category filter is applied in
    ''' InitialSearchQuery.
    ''' </summary>
    Public Property LogFolderID() As Integer
    Protected Overrides ReadOnly Property LoggedUserTimeZone() As TimeZoneInfo
        Get
            Return eyeShare.Classes.Public_Subs.UserTimeZone
        End Get
    End Property
    ''' <summary>
    ''' The category ID is stored after InitializeComponent, so it is in place before the grid
    ''' builds its first query from InitialSearchQuery.
    ''' </summary>
    Public Sub New(ByVal TheLogFolderID As Integer)
        InitializeComponent()
        LogFolderID = TheLogFolderID
    End Sub
    Protected Overrides ReadOnly Property CacheRowsCount() As Integer
        Get
            ' The grid keeps 100 rows in its cache.
            Return 100
        End Get
    End Property
    Protected Overrides ReadOnly Property RefreshInterval() As Integer
        Get
            ' The refresh period handed to the base grid, which drives HandelRefresh through the
            ' timer.
            Return 5000
        End Get
    End Property
    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of IPanelClickedButton)
        Get
            Dim Panels As New List(Of IPanelClickedButton)
            ' One top panel, the log view panel, which gets this grid as its owner.
            Panels.Add(New GridLogViewPanel(Me))
            Return Panels
        End Get
    End Property
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return eyeShare.Classes.Public_Subs.connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(eyeShareDAL.LogsView)
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "ID"
        End Get
    End Property
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "LogsView"
        End Get
    End Property
    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Active Logs"
        End Get
    End Property
    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            ' Newest entries come first.
            Return "Date DESC"
        End Get
    End Property
    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            ' _LogFolderID is the backing field VB generates for the auto-property LogFolderID.
            ' For example, 7 gives "Showlog = 0 and  LogsCategoryID = 7", while 0 gives only the
            ' Showlog condition.
            If _LogFolderID > 0 Then
                Return "Showlog = 0 and  LogsCategoryID = " & _LogFolderID & ""
            End If
            Return "Showlog = 0  "
        End Get
    End Property
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim MenuItems As New List(Of System.Windows.Forms.ToolStripItem)
            ' Both single-row items share the handlers below. View Log reuses the overridden
            ' HandleUpdate rather than an edit dialog.
            Dim MenuItem As New ToolStripMenuItem("View Log", Nothing, AddressOf HandleUpdate)
            MenuItem.Size = New Size(100, 22)
            MenuItem.Image = My.Resources.log_32.ToBitmap
            MenuItems.Add(MenuItem)
            MenuItem = New ToolStripMenuItem("Stop Workflow", Nothing, AddressOf HandleStopWorkflow)
            MenuItem.Size = New Size(100, 22)
            MenuItem.Image = My.Resources.stop_24.ToBitmap
            MenuItems.Add(MenuItem)
            Return MenuItems
        End Get
    End Property
    ''' <summary>
    ''' With several rows selected, only Stop Workflow is offered. HandleStopWorkflow then skips
    ''' rows whose state does not qualify.
    ''' </summary>
    Public Overrides ReadOnly Property MultiRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim MenuItems As New List(Of System.Windows.Forms.ToolStripItem)

            Dim MenuItem As New ToolStripMenuItem("Stop Workflow", Nothing, AddressOf HandleStopWorkflow)
            MenuItem.Size = New Size(100, 22)
            MenuItem.Image = My.Resources.stop_24.ToBitmap
            MenuItems.Add(MenuItem)

            Return MenuItems
        End Get
    End Property
    ''' <summary>
    ''' An empty list, so no items are added when the click is not on a row.
    ''' </summary>
    Public Overrides ReadOnly Property EmptyRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim MenuItems As New List(Of System.Windows.Forms.ToolStripItem)

            Return MenuItems
        End Get
    End Property
    ''' <summary>
    ''' Lazily built column list, created on first access and reused for the life of the control.
    ''' </summary>
    Dim _ColumnsInfoList As List(Of ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property
    Private Function GetGridColumns() As List(Of ColumnInfo)
        Dim Columns As New List(Of ColumnInfo)
        ' ID and WorkFlowState get width 0 and all four flags False, unlike the other columns.
        ' WorkFlowState is the value read by name for row colour and the Stop Workflow checks.
        Columns.Add(SetColumn("ID", "ID", GetType(Integer), 0, 0, False, False, False, False))
        Columns.Add(SetColumn("Date", "Date", GetType(String), 160, Integer.MaxValue - 1, False, True, False, True))
        Columns.Add(SetColumn("EventOrigin", "Event Origin", GetType(String), 130, Integer.MaxValue - 1, True, True, False, True))
        Columns.Add(SetColumn("SourceModule", "Source Module", GetType(String), 130, Integer.MaxValue - 1, True, True, True, True))
        Columns.Add(SetColumn("DeviceName", "Device Name", GetType(String), 130, Integer.MaxValue - 1, True, True, True, True))
        Columns.Add(SetColumn("WorkflowName", "Workflow Name", GetType(String), 130, Integer.MaxValue - 1, True, True, True, True))
        Columns.Add(SetColumn("Source", "Source", GetType(String), 80, Integer.MaxValue - 1, True, True, True, True))
        Columns.Add(SetColumn("Subject", "Subject", GetType(String), 300, Integer.MaxValue - 1, True, True, False, True))
        Columns.Add(SetColumn("Body", "Message", GetType(String), 400, Integer.MaxValue, True, True, False, True))
        Columns.Add(SetColumn("EventNumber", "EventNumber", GetType(String), 140, Integer.MaxValue - 1, True, True, False, True))
        Columns.Add(SetColumn("WorkFlowState", "Workflow State", GetType(String), 0, 0, False, False, False, False))


        Return Columns
    End Function
    ''' <summary>
    ''' In the order GetGridColumns lists them, index 1 is Date, 2 is EventOrigin and 3 is
    ''' SourceModule. Every other column is returned unchanged.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Select Case ColumnIndex
            Case 1
                ' The row colour is set while the Date cell is processed, so each row is coloured
                ' once from its WorkFlowState.
                Dim t As Object = GetCellValue(RowIndex, "WorkFlowState")
                If t IsNot DBNull.Value Then
                    ' Val reads the leading number of the value. A state of "0" or "1" paints the
                    ' row red, "2" or higher paints it black, and a null state also gives black.
                    Dim State As Double = Val(t)
                    If State = 0 OrElse State = 1 Then
                        RowColor(RowIndex, Color.Red)
                    Else
                        RowColor(RowIndex, Color.Black)
                    End If
                Else
                    RowColor(RowIndex, Color.Black)
                End If
                ' The Date cell is converted with CDate and shown through GetInfo.DisplayTime
                ' instead of as raw data.
                Return GetInfo.DisplayTime(CDate(ColumnData), "")
            Case 2
                Return GetInfo.Get_EventName(ColumnData)
            Case 3
                Return GetInfo.Get_ModuleName(ColumnData)
            Case Else
                Return ColumnData
        End Select

    End Function

    ''' <summary>
    ''' Only the first selected row is used. If nothing is selected, indexing VisibleRows(0) throws,
    ''' and the catch reloads the grid and writes an error log entry.
    ''' </summary>
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim VisibleRows As List(Of MyDataRow) = GetSelectedRowsData()
            ' The details dialog is keyed by the row's EventNumber, not by the ID column.
            Dim I As New LogDetails(VisibleRows(0).GetCellData("EventNumber"), "")
            I.ShowDialog(Me.ParentForm)
        Catch ex As Exception
            ReloadData("")
            eyeShare.Classes.Public_Subs.writelog(2, "Log details view error " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Stops the workflow of every selected row whose WorkFlowState is not null and below 2. This
    ''' is the same range that CheckColumn paints red, so finished rows are skipped.
    ''' </summary>
    Protected Sub HandleStopWorkflow(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim VisibleRows As List(Of MyDataRow) = GetSelectedRowsData()

            For Each DataRow In VisibleRows
                Dim WorkflowState As Object = DataRow.GetCellData("WorkFlowState")
                If Not WorkflowState Is DBNull.Value AndAlso WorkflowState < 2 Then
                    ' Each qualifying row is stopped by its EventNumber, with the logged-in user's
                    ' number and the parent form passed along.
                    Server.StopWF(0, eyeShare.Classes.Public_Subs.LoggedInUserNumber, DataRow.GetCellData("EventNumber"), Me.ParentForm)

                End If
            Next
            ' Reloads the grid, then invalidates the still-selected rows so they repaint with
            ' their new state and colour.
            ReloadData("")
            For Each DataRow In GetSelectedRowsData()
                DataRow.InvalidateRow()
            Next
        Catch ex As Exception
            ' An exception stops the loop at the failing row, so rows after it are not stopped.
            ' The grid is still reloaded and the error is logged.
            ReloadData("")
            eyeShare.Classes.Public_Subs.writelog(2, "Stop workflow error " & Err.Description)
        End Try
    End Sub
    Protected Overrides Sub ContextMenuStrip1_ItemAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
        Try
            ' Stop Workflow starts disabled each time it is added to the menu. Only the checks
            ' below can enable it again.
            If e.Item.Text = "Stop Workflow" Then
                e.Item.Enabled = False
            End If

            Dim VisibleRows As List(Of MyDataRow) = GetSelectedRowsData()
            ' With exactly one row selected, the item is enabled only if that row's state is not
            ' null and below 2. For example, a state of 2 leaves it disabled.
            If VisibleRows.Count = 1 Then
                Dim WorkflowState As Object = VisibleRows(0).GetCellData("WorkFlowState")
                If Not WorkflowState Is DBNull.Value AndAlso WorkflowState < 2 Then
                    If e.Item.Text = "Stop Workflow" Then
                        e.Item.Enabled = True
                    End If

                End If
            Else
                ' Any other selection count enables the item, and HandleStopWorkflow then checks
                ' each row on its own.
                If e.Item.Text = "Stop Workflow" Then
                    e.Item.Enabled = True
                End If

            End If
        Catch ex As Exception
            eyeShare.Classes.Public_Subs.writelog(2, "Active log context menu opening error " & Err.Description)
        End Try
    End Sub
    Protected Overrides Sub HandelRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' While the control sits on a form, each timer tick reloads with the current search text.
        ' Once it has no parent form, the timer is switched off instead.
        If ParentForm IsNot Nothing Then
            ReloadData(SearchText)
        Else
            tmrMain.Enabled = False
        End If
    End Sub

End Class
