' Shows scheduled workflow actions from the SchedulerView table in a grid and lets the user add,
' edit, delete, enable, disable, run and stop them from context menus. The column list is built
' once and cached, and CheckColumn turns raw cell values into what is shown: status icons,
' next-run text, time zone names and a row colour based on the Enabled flag. Handlers that change
' data open a DashboardDataProvider context, look up each selected row's SchedulePlans record by
' its Number, submit once, then reload the grid and repaint the selected rows. Add, update and
' delete switch tmrMain off while they run and switch it back on in Finally. Menu items are
' enabled or disabled by matching their Text against the selection's Enabled and WorkFlowState
' values.
Imports eyeShareDAL
Imports eyeShareGrid
Partial Public Class SchedulesControl
    Inherits Grid
    ''' <summary>
    ''' Cache for the column definitions; stays Nothing until ColumnsInfoList is first read.
    ''' </summary>
    Private _ColumnsInfoList As List(Of ColumnInfo) = Nothing
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Interval handed to the base Grid for its periodic refresh.
    ''' </summary>
    Protected Overrides ReadOnly Property RefreshInterval As Integer
        Get
            Return 2000
        End Get
    End Property
    Public Overrides ReadOnly Property MyConnectionString As String
        Get
            Return connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType As System.Type
        Get
            Return GetType(SchedulerView)
        End Get
    End Property

    ''' <summary>
    ''' Number is the key that every handler below uses to find the matching SchedulePlans record.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryColumnName As String
        Get
            Return "Number"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName As String
        Get
            Return "SchedulerView"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName As String
        Get
            Return "Scheduled Actions"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy As String
        Get
            Return "Name"
        End Get
    End Property
    Protected Overrides ReadOnly Property Name_ColumnName As String
        Get
            Return "Name"
        End Get
    End Property
    ''' <summary>
    ''' Starts from the base class's single-row items and appends Enable, Disable, Run and Stop,
    ''' building new items on each read. ContextMenuStrip1_ItemAdded matches these exact Text
    ''' values, so renaming one breaks its enable logic.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems As List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim Menus = MyBase.SingleRowMenuItems
            Dim MnuToolstripItem As New ToolStripMenuItem("Enable", Nothing, AddressOf HandleEnabled)
            MnuToolstripItem.Size = New Size(100, 22)
            MnuToolstripItem.Image = My.Resources.ok_24.ToBitmap
            Menus.Add(MnuToolstripItem)
            MnuToolstripItem = New ToolStripMenuItem("Disable", Nothing, AddressOf HandleDisable)
            MnuToolstripItem.Size = New Size(100, 22)
            MnuToolstripItem.Image = My.Resources.close_1_24.ToBitmap
            Menus.Add(MnuToolstripItem)
            MnuToolstripItem = New ToolStripMenuItem("Run", Nothing, AddressOf HandleRunScheduler)
            MnuToolstripItem.Size = New Size(100, 22)
            MnuToolstripItem.Image = My.Resources.Schedulerplay24.ToBitmap
            Menus.Add(MnuToolstripItem)
            MnuToolstripItem = New ToolStripMenuItem("Stop", Nothing, AddressOf HandleStopScheduler)
            MnuToolstripItem.Size = New Size(100, 22)
            MnuToolstripItem.Image = My.Resources.stop_24.ToBitmap
            Menus.Add(MnuToolstripItem)

            Return Menus
        End Get
    End Property
    ''' <summary>
    ''' Builds a fresh list instead of extending the base list, so a multi-row selection offers only
    ''' Delete, Enable and Disable. Run and Stop act on one row's state and are left out.
    ''' </summary>
    Public Overrides ReadOnly Property MultiRowMenuItems As List(Of System.Windows.Forms.ToolStripItem)

        Get
            Dim Menus As New List(Of System.Windows.Forms.ToolStripItem)
            Dim MnuToolstripItem As New ToolStripMenuItem("Delete", Nothing, AddressOf OnHandleDelete)
            MnuToolstripItem.Size = New Size(100, 22)
            MnuToolstripItem.Image = My.Resources.Delete24.ToBitmap

            Menus.Add(MnuToolstripItem)
            MnuToolstripItem = New ToolStripMenuItem("Enable", Nothing, AddressOf HandleEnabled)
            MnuToolstripItem.Size = New Size(100, 22)
            MnuToolstripItem.Image = My.Resources.ok_24.ToBitmap
            Menus.Add(MnuToolstripItem)
            MnuToolstripItem = New ToolStripMenuItem("Disable", Nothing, AddressOf HandleDisable)
            MnuToolstripItem.Size = New Size(100, 22)
            MnuToolstripItem.Image = My.Resources.close_1_24.ToBitmap
            Menus.Add(MnuToolstripItem)
            Return Menus
        End Get
    End Property
    ''' <summary>
    ''' Builds the column list on first access and returns the same list afterwards.
    ''' </summary>
    Public Overrides ReadOnly Property ColumnsInfoList As List(Of eyeShareGrid.ColumnInfo)

        Get
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If

            Return _ColumnsInfoList
        End Get
    End Property

    ''' <summary>
    ''' CheckColumn picks columns by position, with 5 = WorkFlowState, 6 = NextRun and 7 = TimeZone,
    ''' so inserting or reordering entries here shifts those cases. Number, Eventnumber and
    ''' PerformType have zero sizes and all flags False, but they still carry the values that the
    ''' handlers and CheckColumn read.
    ''' </summary>
    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)
        Dim DashboardGridColumns As New List(Of eyeShareGrid.ColumnInfo)
        DashboardGridColumns.Add(SetColumn("Number", "Number", GetType(Integer), 0, 0, False, False, False, False))
        DashboardGridColumns.Add(SetColumn("Enabled", "Enabled", GetType(Integer), 0, 0, False, True, True, True))
        DashboardGridColumns.Add(SetColumn("Name", "Name", GetType(String), 180, Integer.MaxValue - 1, True, True, False, True))
        DashboardGridColumns.Add(SetColumn("Description", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        DashboardGridColumns.Add(SetColumn("PName", "Workflow", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        DashboardGridColumns.Add(SetColumn("WorkFlowState", "Status", GetType(System.Drawing.Bitmap), 65, 65, False, True, True, True))
        DashboardGridColumns.Add(SetColumn("NextRun", "Next Run", GetType(String), 150, Integer.MaxValue - 1, False, True, False, True))
        DashboardGridColumns.Add(SetColumn("TimeZone", "Time Zone", GetType(String), 80, Integer.MaxValue - 1, True, True, True, True))
        DashboardGridColumns.Add(SetColumn("Eventnumber", "Eventnumber", GetType(String), 0, 0, False, False, False, False))
        DashboardGridColumns.Add(SetColumn("PerformType", "PerformType", GetType(Integer), 0, 0, False, False, False, False))
        Return DashboardGridColumns
    End Function
    ''' <summary>
    ''' Called per cell with the raw value and returns the value to display. Columns other than 5, 6
    ''' and 7 pass through unchanged.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Select Case ColumnIndex
            ' The status column also colours the whole row: black when Enabled is 1, dark gray for
            ' any other value.
            Case 5
                If GetCellValue(RowIndex, "Enabled") = 1 Then

                    RowColor(RowIndex, System.Drawing.Color.Black)

                Else
                    RowColor(RowIndex, System.Drawing.Color.DarkGray)
                End If
                Dim bmp As Bitmap
                ' Maps the state code to an icon whose Tag names the state: 0 and 1 give Running,
                ' 2 Completed, 3 Paused, 4 Stopped. DBNull or any other code gives the clear icon
                ' with an empty Tag.
                If Not ColumnData Is DBNull.Value Then
                    Select Case ColumnData
                        Case (0), (1)
                            bmp = My.Resources.play_24.ToBitmap
                            bmp.Tag = "Running"
                        Case 2
                            bmp = My.Resources.Done24.ToBitmap
                            bmp.Tag = "Completed"
                        Case 3
                            bmp = My.Resources.pause_24.ToBitmap
                            bmp.Tag = "Paused"
                        Case 4
                            bmp = My.Resources.Stop24.ToBitmap
                            bmp.Tag = "Stopped"
                        Case Else
                            bmp = My.Resources.Clear24ico.ToBitmap
                            bmp.Tag = ""
                    End Select
                Else
                    bmp = My.Resources.Clear24ico.ToBitmap
                    bmp.Tag = ""
                End If
                Return bmp
            Case 6
                ' Checks run in order, and the first match wins. A disabled row always shows
                ' Never. A PerformType 7 row whose next run is already past UtcNow shows Always. A
                ' null or CleanDate value shows Never. Anything else is formatted in the row's own
                ' time zone. Example: an enabled row with PerformType 3 and NextRun equal to
                ' CleanDate shows Never.
                If GetCellValue(RowIndex, "Enabled") = 0 Then
                    Return "Never"
                ElseIf GetCellValue(RowIndex, "PerformType") = 7 _
                AndAlso ColumnData IsNot DBNull.Value AndAlso ColumnData < Date.UtcNow Then
                    Return "Always"
                ElseIf ColumnData Is DBNull.Value OrElse ColumnData = CleanDate Then
                    Return "Never"
                Else
                    ' The TimeZone cell must hold an id that FindSystemTimeZoneById knows on this
                    ' machine, or the call throws.
                    Return GetInfo.DisplayTime(ColumnData, System.TimeZoneInfo.FindSystemTimeZoneById(GetCellValue(RowIndex, "TimeZone")), "")
                End If
            Case 7
                ' Replaces the stored time zone id with its display name; the same lookup rule as
                ' the Next Run column applies.
                Return System.TimeZoneInfo.FindSystemTimeZoneById(ColumnData).DisplayName
            Case Else
                Return ColumnData
        End Select
    End Function
    Protected Overrides Sub HandleAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' The timer stays off while the modal dialog is open, and Finally turns it back on
            ' even if the dialog throws.
            tmrMain.Enabled = False
            ' Passes 0 and False, where HandleUpdate passes an existing schedule's Number and
            ' True.
            Dim ASchedulerForm As New ScheduleWFs(0, False)
            If ASchedulerForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The grid reloads only when the dialog closes with OK; cancelling leaves the data
                ' as it was.
                ReloadData("")
            End If
            ASchedulerForm.Dispose()
        Finally
            tmrMain.Enabled = True
        End Try
    End Sub
    Protected Overrides Sub HandleDelete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim selectcount As Integer
        Dim deletelist As List(Of DeleteItem)
        Dim adeletelist As DeleteList
        Dim item As DeleteItem
        Dim schedulenumber As Integer
        Dim deleted As Boolean
        Try
            tmrMain.Enabled = False
            Using dc = DashboardDataProvider.GetDashBoardData
                deleted = False
                deletelist = New List(Of DeleteItem)
                item = New DeleteItem
                selectcount = 0
                ' Collects the Number and Name of every selected row, so the confirmation dialog
                ' can list them by name.
                For Each aitem In GetSelectedRowsData()
                    selectcount = selectcount + 1
                    schedulenumber = aitem.GetCellData("Number")
                    item = New DeleteItem
                    item.Index = schedulenumber
                    item.Name = aitem.GetCellData("Name")
                    deletelist.Add(item)
                Next
                adeletelist = New DeleteList
                ' The dialog returns the list with a Checked flag per item, and only checked items
                ' are deleted.
                deletelist = adeletelist.LoadDialog("Delete Schedule Actions", deletelist, selectcount, 0)
                For Each deleteitem In deletelist
                    If deleteitem.Checked Then
                        ' Single throws if no record, or more than one, has this Number; the Catch
                        ' then reloads and logs without submitting.
                        Dim scheduletodelete = (From Itemtodelete In dc.SchedulePlans Where Itemtodelete.Number = deleteitem.Index).Single
                        dc.SchedulePlans.DeleteOnSubmit(scheduletodelete)
                    End If
                    ' Set for every returned item whether checked or not, so LoadSchedules runs
                    ' whenever the dialog returned any items.
                    deleted = True
                Next
                ' All deletions go to the database in one SubmitChanges.
                dc.SubmitChanges()
                ClearMultiSelection()
                ReloadData("")
                If deleted Then
                    ' Runs after the grid reload and only when the list was non-empty.
                    LoadSchedules(ParentForm)
                End If
            End Using
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Schedule delete error " & Err.Description)
        Finally
            tmrMain.Enabled = True
        End Try
    End Sub
    Protected Overrides Sub HandleUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SchedulerForm As ScheduleWFs
        Dim selectedrows As List(Of MyDataRow)
        Try
            tmrMain.Enabled = False
            ' Only the first selected row is edited. With nothing selected, selectedrows(0) throws
            ' and the Catch reloads and logs.
            selectedrows = GetSelectedRowsData()
            SchedulerForm = New ScheduleWFs(selectedrows(0).GetCellData("Number"), True)
            If SchedulerForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReloadData("")
                ' Rows are fetched again after ReloadData so the repaint hits the rows now shown.
                For Each arow In GetSelectedRowsData()
                    arow.InvalidateRow()
                Next
            End If
            SchedulerForm.Dispose()
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Schedule update error " & Err.Description)
        Finally
            tmrMain.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' For every selected row, sets Enabled to 0 and clears Eventnumber on its SchedulePlans
    ''' record, then submits once. A lookup failure aborts the whole batch before SubmitChanges.
    ''' </summary>
    Protected Sub HandleDisable()
        Try
            Using dc = DashboardDataProvider.GetDashBoardData
                For Each aitem In GetSelectedRowsData()
                    Dim schedulenumber As Integer = aitem.GetCellData("Number")
                    Dim enabledinstance As Integer = aitem.GetCellData("Enabled")
                    Dim scheduletodisable = (From Itemtosearch In dc.SchedulePlans Where Itemtosearch.Number = schedulenumber).Single
                    scheduletodisable.Enabled = 0
                    scheduletodisable.Eventnumber = ""
                Next
                dc.SubmitChanges()
                ReloadData("")
                For Each arow In GetSelectedRowsData()
                    arow.InvalidateRow()
                Next
            End Using
            ' Runs only after a successful submit, because an exception jumps straight to the
            ' Catch.
            LoadSchedules(ParentForm)
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Scheduler disalbe error " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors HandleDisable but sets Enabled to 1, again clearing Eventnumber.
    ''' </summary>
    Protected Sub HandleEnabled()
        Try
            Using dc = DashboardDataProvider.GetDashBoardData
                For Each aitem In GetSelectedRowsData()
                    Dim schedulenumber As Integer = aitem.GetCellData("Number")
                    Dim enabledinstance As Integer = aitem.GetCellData("Enabled")
                    Dim scheduletoenable = (From Itemtosearch In dc.SchedulePlans Where Itemtosearch.Number = schedulenumber).Single
                    scheduletoenable.Enabled = 1
                    scheduletoenable.Eventnumber = ""
                Next
                dc.SubmitChanges()
                ReloadData("")
                For Each arow In GetSelectedRowsData()
                    arow.InvalidateRow()
                Next
            End Using
            LoadSchedules(ParentForm)
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Scheduler enable error " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Starts each selected schedule under the logged-in user. An exception stops the loop, so
    ''' later rows are not run, and the Catch reloads and logs.
    ''' </summary>
    Protected Overrides Sub HandleRunScheduler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim selectedrows = GetSelectedRowsData()
            For Each arow In selectedrows
                RunWFScheduler(arow.GetCellData("Number"), LoggedInUserNumber, ParentForm)
            Next
            ReloadData("")
            For Each arow In GetSelectedRowsData()
                arow.InvalidateRow()
            Next
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Run scheduler  error " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Stops each selected schedule, passing its stored Eventnumber along with its Number.
    ''' </summary>
    Protected Overrides Sub HandleStopScheduler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim selectedrows = GetSelectedRowsData()
            For Each arow In selectedrows
                StopWF(arow.GetCellData("Number"), LoggedInUserNumber, arow.GetCellData("Eventnumber"), ParentForm)
            Next
            ReloadData("")
            For Each arow In GetSelectedRowsData()
                arow.InvalidateRow()
            Next
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Stop scheduler  error " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Runs for each item as it is added to the menu. Enable, Disable, Run and Stop start disabled
    ''' and are switched back on to match the selection; items with other texts are never touched.
    ''' Example: one row with Enabled 1 and WorkFlowState 3 ends with Disable and Stop on, and
    ''' Enable and Run off.
    ''' </summary>
    Protected Overrides Sub ContextMenuStrip1_ItemAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
        Try
            If e.Item.Text = "Enable" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "Disable" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "Run" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "Stop" Then
                e.Item.Enabled = False
            End If
            Dim selectedrows = GetSelectedRowsData()
            ' A single selected row gets per-state rules; any other count falls through to the
            ' block at the end.
            If selectedrows.Count = 1 Then
                Dim enabled As Integer = selectedrows(0).GetCellData("Enabled")
                If enabled = 1 Then
                    If e.Item.Text = "Disable" Then
                        e.Item.Enabled = True
                    End If
                Else
                    If e.Item.Text = "Enable" Then
                        e.Item.Enabled = True
                    End If
                End If
                Dim wfstate = selectedrows(0).GetCellData("WorkFlowState")
                ' A row with no workflow state can only be run, and only if it is enabled.
                If wfstate Is DBNull.Value Then
                    If e.Item.Text = "Run" AndAlso selectedrows(0).GetCellData("Enabled") = 1 Then
                        e.Item.Enabled = True
                    End If
                    Exit Sub
                End If
                Select Case wfstate
                    ' States 0, 1 and 3 (Running or Paused in CheckColumn) allow only Stop.
                    Case (0), (1), (3)
                        If e.Item.Text = "Stop" Then
                            e.Item.Enabled = True
                        End If
                        Exit Sub
                    ' States 2, 4 and 5 allow Run when the row is enabled. For any state not
                    ' listed, Run and Stop both stay off.
                    Case (2), (4), (5)
                        If e.Item.Text = "Run" AndAlso selectedrows(0).GetCellData("Enabled") = 1 Then
                            e.Item.Enabled = True
                        End If
                End Select
                Exit Sub
            End If
            ' With zero or several rows selected, Enable and Disable are both offered, and Run and
            ' Stop stay off.
            If e.Item.Text = "Enable" Then
                e.Item.Enabled = True
            End If
            If e.Item.Text = "Disable" Then
                e.Item.Enabled = True
            End If
        Catch
            Public_Subs.writelog(2, "Scheduler context menu opening error " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads with the current search text only while the control sits on a form. Otherwise it
    ''' turns the timer off, and the timer stays off until something turns it back on.
    ''' </summary>
    Protected Overrides Sub HandelRefresh(ByVal sender As Object, ByVal e As System.EventArgs)
        If ParentForm IsNot Nothing Then
            ReloadData(SearchText)
            MyBase.HandelRefresh(sender, e)
        Else
            tmrMain.Enabled = False
        End If
    End Sub
End Class
