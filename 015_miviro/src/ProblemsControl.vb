' Shows problem records from the Incidents table, filtered to object_type 10, as a grid. It shows
' state and type cells as icons with row colors and offers add, edit, delete, enable, disable,
' reset and history actions. The overridden properties give the inherited Grid its table, key,
' sort column, filter, columns, panels and menus. Each action opens a dialog or edits rows through
' a DashboardDataAccessContext, then refreshes through ReloadData, ReloadIncidents, Server calls
' and DashboardForm.ReloadDashboardData. State1 codes 1 to 3 are active and 4 to 6 are their
' disabled counterparts; CheckColumn, the enable and disable handlers and the context menu all
' rely on that pairing.
Imports System.Linq
Imports eyeShareGrid
Imports System.Collections.Generic
Imports eyeShareDAL
Public Class ProblemsControl
    Inherits Grid

    ''' <summary>
    ''' Cache for the column definitions, filled on first read of ColumnsInfoList so GetGridColumns
    ''' runs once per control instance.
    ''' </summary>
    Private _ColumnsInfoList As List(Of ColumnInfo) = Nothing

    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

    ''' <summary>
    ''' Rows are typed as Incident, the same entity the enable and disable handlers load from the
    ''' Incidents table by Number.
    ''' </summary>
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(Incident)
        End Get
    End Property

    ''' <summary>
    ''' Number is the incident key that HandleDisable, HandleEnabled, HandleManage and
    ''' HandleResetIncident read from each selected row.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Number"
        End Get
    End Property
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Incidents"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Problems"
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Object_Name"
        End Get
    End Property
    ''' <summary>
    ''' Limits the grid to rows whose object_type is 10; HandleDelete uses the same Type value 10
    ''' when it looks up conditions and knowledge base links, so the two must stay in step.
    ''' </summary>
    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            Return " object_type = 10 "
        End Get
    End Property

    ''' <summary>
    ''' Takes the list built by the base class and appends History, Enable, Disable and Reset. The
    ''' captions must match the texts tested in ContextMenuStrip1_ItemAdded, or those items will not
    ''' be enabled and disabled by selection. HandleEnabled and HandleDisable take no parameters;
    ''' Visual Basic relaxed delegate conversion still lets AddressOf bind them as click handlers.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim contextMenuList As List(Of System.Windows.Forms.ToolStripItem) = MyBase.SingleRowMenuItems
            Dim HistoryMenuItem As New ToolStripMenuItem("History", Nothing, AddressOf HandleManage)
            HistoryMenuItem.Size = New Size(100, 22)
            HistoryMenuItem.Image = My.Resources.patient_information_24.ToBitmap
            contextMenuList.Add(HistoryMenuItem)
            HistoryMenuItem = New ToolStripMenuItem("Enable", Nothing, AddressOf HandleEnabled)
            HistoryMenuItem.Size = New Size(100, 22)
            HistoryMenuItem.Image = My.Resources.ok_24.ToBitmap
            contextMenuList.Add(HistoryMenuItem)
            HistoryMenuItem = New ToolStripMenuItem("Disable", Nothing, AddressOf HandleDisable)
            HistoryMenuItem.Size = New Size(100, 22)
            HistoryMenuItem.Image = My.Resources.close_1_24.ToBitmap
            contextMenuList.Add(HistoryMenuItem)
            HistoryMenuItem = New ToolStripMenuItem("Reset", Nothing, AddressOf HandleResetIncident)
            HistoryMenuItem.Size = New Size(100, 22)
            HistoryMenuItem.Image = My.Resources.Reset24.ToBitmap
            contextMenuList.Add(HistoryMenuItem)
            Return contextMenuList
        End Get

    End Property
    ''' <summary>
    ''' Unlike the single-row menu, this builds a new list instead of extending the base one, so it
    ''' holds only Delete, Enable, Disable and Reset and has no History item.
    ''' </summary>
    Public Overrides ReadOnly Property MultiRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim contextMenuList As New List(Of ToolStripItem)
            Dim DeleteItem As New ToolStripMenuItem("Delete", Nothing, AddressOf Me.OnHandleDelete)
            DeleteItem.Size = New Size(100, 22)
            DeleteItem.Image = My.Resources.Delete24.ToBitmap
            contextMenuList.Add(DeleteItem)
            DeleteItem = New ToolStripMenuItem("Enable", Nothing, AddressOf HandleEnabled)
            DeleteItem.Size = New Size(100, 22)
            DeleteItem.Image = My.Resources.ok_24.ToBitmap
            contextMenuList.Add(DeleteItem)
            DeleteItem = New ToolStripMenuItem("Disable", Nothing, AddressOf HandleDisable)
            DeleteItem.Size = New Size(100, 22)
            DeleteItem.Image = My.Resources.close_1_24.ToBitmap
            contextMenuList.Add(DeleteItem)
            DeleteItem = New ToolStripMenuItem("Reset", Nothing, AddressOf HandleResetIncident)
            DeleteItem.Size = New Size(100, 22)
            DeleteItem.Image = My.Resources.Reset24.ToBitmap
            contextMenuList.Add(DeleteItem)
            Return contextMenuList

        End Get
    End Property

    ''' <summary>
    ''' Adds a view panel and a reset/close panel after whatever panels the base class supplies, so
    ''' base panels come first.
    ''' </summary>
    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get

            Dim panels As List(Of IPanelClickedButton) = MyBase.TopPanels


            panels.Add(New GridViewPanel(Me))
            panels.Add(New GridResetClosePanel(Me))


            Return panels

        End Get

    End Property

    ''' <summary>
    ''' Lazy getter: the first call builds the list and later calls return the same instance, so
    ''' changes to the returned list persist for the life of the control.
    ''' </summary>
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get

            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()

            End If
            Return _ColumnsInfoList


        End Get

    End Property

    ''' <summary>
    ''' The order of entries fixes the column indices that CheckColumn switches on: 0 Number, 1
    ''' State1, 2 DateOpen, 3 Object_Type and so on.
    ''' </summary>
    Private Function GetGridColumns() As List(Of ColumnInfo)

        Dim infoList As New List(Of ColumnInfo)
        infoList.Add(SetColumn("Number", "Number", GetType(System.Int32), 0, 0, False, False, False, False))
        infoList.Add(SetColumn("State1", "State", GetType(System.Drawing.Bitmap), 65, 65, False, True, True, True))
        infoList.Add(SetColumn("DateOpen", "Date Opened", GetType(System.String), 120, 2147483646, True, True, False, True))

        infoList.Add(SetColumn("Object_Type", "Type", GetType(System.Drawing.Bitmap), 55, 55, False, True, True, True))
        infoList.Add(SetColumn("Object_Name", "Name", GetType(System.String), 180, 2147483646, True, True, False, True))
        infoList.Add(SetColumn("Class_Name", "Classification", GetType(System.String), 80, 2147483646, True, True, False, True))
        infoList.Add(SetColumn("Theevent", "Event Information", GetType(System.String), 80, Integer.MaxValue, True, True, False, True))
        ' Severity, IsProblem, Eventnumber and Number get zero for both size arguments and False
        ' for every flag, yet they are still read by name: Severity for row colors and history,
        ' IsProblem as the problem key in delete and update.
        infoList.Add(SetColumn("Severity", "Severity", GetType(System.String), 0, 0, False, False, False, False))
        infoList.Add(SetColumn("IsProblem", "IsProblem", GetType(System.String), 0, 0, False, False, False, False))

        infoList.Add(SetColumn("Eventnumber", "Eventnumber", GetType(System.String), 0, 0, False, False, False, False))
        Return infoList

    End Function
    ''' <summary>
    ''' Turns raw cell values into display values by column index and recolors the row while the
    ''' state column is rendered. Other columns pass through unchanged.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object

        Select Case ColumnIndex

            Case 1

                Dim bm As Drawing.Bitmap
                ' Maps the state code to an icon. 1 to 3 give Down, Warning and UP in color, 4 to
                ' 6 the same icons in grayscale, and any other value a grayscale Down. The Tag
                ' keeps the state name on the bitmap.
                Select Case ColumnData
                    Case 1
                        bm = My.Resources.Down.ToBitmap
                        bm.Tag = "Down"
                    Case 2
                        bm = My.Resources.Warning.ToBitmap
                        bm.Tag = "Warning"
                    Case 3
                        bm = My.Resources.UP.ToBitmap
                        bm.Tag = "UP"
                    Case 4
                        bm = ControlHelper.ConvertToGrayscale(My.Resources.Down.ToBitmap)
                        bm.Tag = "Down"
                    Case 5
                        bm = ControlHelper.ConvertToGrayscale(My.Resources.Warning.ToBitmap)
                        bm.Tag = "Warning"
                    Case 6
                        bm = ControlHelper.ConvertToGrayscale(My.Resources.UP.ToBitmap)
                        bm.Tag = "UP"
                    Case Else
                        bm = ControlHelper.ConvertToGrayscale(My.Resources.Down.ToBitmap)
                        bm.Tag = "Down"
                End Select

                ' Active rows are colored: UP (3) is always green, while Down (1) and Warning (2)
                ' take the color named by DashboardSeveritiesColor1 for the row's Severity. For
                ' example, State1 = 5 gives a grayscale Warning icon and a DarkGray row whatever
                ' the severity.
                If ColumnData = 1 Or ColumnData = 2 Or ColumnData = 3 Then
                    Dim severity As Integer = GetCellValue(RowIndex, "Severity")
                    If ColumnData = 3 Then
                        RowColor(RowIndex, Color.Green)
                    Else
                        RowColor(RowIndex, Drawing.Color.FromName(DashboardSeveritiesColor1(severity)))
                    End If
                Else
                    RowColor(RowIndex, Color.DarkGray)
                End If

                Return bm
            Case 2

                ' The DateOpen value must convert with CDate; a value that does not convert throws
                ' out of this method.
                Return GetInfo.DisplayTime(CDate(ColumnData), "")

            Case 3

                ' The type column shows the same fix icon for every row whatever Object_Type
                ' holds, grayed when State1 is 4 or higher, so disabled rows look consistent with
                ' the state column.
                Dim State As Integer = GetCellValue(RowIndex, "State1")
                Dim sb As Bitmap = My.Resources.fix_24.ToBitmap
                sb.Tag = "Problem"
                If State >= 4 Then
                    sb = ControlHelper.ConvertToGrayscale(sb)
                End If


                Return sb
            Case Else
                Return ColumnData
        End Select

    End Function

    ''' <summary>
    ''' Opens the problem dialog with 0 and False. Both the incident cache and the grid are reloaded
    ''' only when the dialog returns OK, and the form is disposed either way.
    ''' </summary>
    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim newEventFrm As New miviro.Problems(0, False)
        If newEventFrm.ShowDialog(Me) = DialogResult.OK Then
            ReloadIncidents()
            ReloadData("")
        End If
        newEventFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Deletes the selected problems in two passes. The first pass checks references and builds a
    ''' DeleteItem per row for the confirmation dialog. The second pass queues deletion of each
    ''' checked problem's conditions, knowledge base links, incidents, their assignments and its
    ''' TBL_Problems row. Everything is saved in one SubmitChanges, so an exception before that
    ''' point leaves the database unchanged, then the grid is reloaded and logged.
    ''' </summary>
    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Using dataContext As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                With dataContext


                    Dim Conditions_Arrays As IEnumerable(Of Conditions_Array)
                    Dim Conditions_Array As Conditions_Array
                    Dim incidentSolution As IEnumerable(Of TBL_Incidents_Solution)
                    Dim delItems As New List(Of DeleteItem)
                    Dim deleteitem As New DeleteItem

                    Dim index As Integer = 0
                    ' The verifier reports the workflows that reference an incident; any workflow
                    ' reference blocks deletion of that row.
                    Dim verifier As New WorkflowVerifier.WorkflowVerifier(connectionstring)

                    For Each r As eyeShareGrid.MyDataRow In GetSelectedRowsData()
                        Dim removeCauseCondition As Boolean = False
                        index += 1
                        ' DeleteItem.Index holds the problem number from IsProblem, not the
                        ' incident Number; the later deletes and the list passed to
                        ' Server.DeleteIncidents use this value.
                        Dim Erecord As Integer = r.GetCellData("IsProblem")
                        Dim Workflows As List(Of String) = New List(Of String)
                        deleteitem = New DeleteItem
                        deleteitem.Index = Erecord
                        deleteitem.Name = GetInfo.GetProblemName(Erecord)

                        Workflows = verifier.CanIncidentBeDeleted(r.GetCellData("Number"))

                        Dim tempstring As String = ""
                        ' These LINQ queries are deferred, so each Count below runs them against
                        ' the database again.
                        Conditions_Arrays = From Itemtosearch In _
                   .Conditions_Arrays Where (Itemtosearch.Object = deleteitem.Index And Itemtosearch.Type = 10)
                        incidentSolution = From Itemtosearch In _
                                     .TBL_Incidents_Solutions Where (Itemtosearch.ObjectNumber = deleteitem.Index And Itemtosearch.Type = 10)

                        ' A referenced problem starts unchecked in the dialog.
                        ' removeCauseCondition makes sure index is lowered once per row however
                        ' many kinds of reference it has. So index ends as the number of
                        ' unreferenced rows: three rows with one referenced gives 2.
                        If Conditions_Arrays.Count > 0 Then
                            deleteitem.Checked = False
                            For Each Conditions_Array In Conditions_Arrays
                                tempstring &= "<font color=""darkblue"">Condition " + GetInfo.get_condition_name(Conditions_Array.CCNumber) + "</font><BR/>"

                            Next
                            If removeCauseCondition = False Then
                                index -= 1
                            End If
                            removeCauseCondition = True
                            deleteitem.Remark = tempstring

                        End If

                        If incidentSolution.Count > 0 Then
                            deleteitem.Checked = False
                            For Each incidentSolution1 As TBL_Incidents_Solution In incidentSolution
                                Dim incidentSolution11 = .TBL_Incidents_Solutions.Single(Function(Itemtosearch) Itemtosearch.Number = incidentSolution1.Number)

                                tempstring &= "<font color=""darkblue"">Knowledge Base " & GetInfo.GetKnowledgebaseName(incidentSolution1.SolutionNumber) & "</font><BR/>"

                            Next
                            If removeCauseCondition = False Then
                                index -= 1
                            End If
                            removeCauseCondition = True
                            deleteitem.Remark = tempstring

                        End If

                        ' A workflow reference both unchecks and disables the item. tempstring is
                        ' cleared first, so the remark lists only the workflows and drops any
                        ' condition or knowledge base text gathered above.
                        If Workflows.Count > 0 Then
                            deleteitem.Checked = False
                            deleteitem.Enabled = False
                            deleteitem.WorkflowCount = Workflows.Count
                            tempstring = ""
                            For Each WorkflowName As String In Workflows
                                tempstring = tempstring & "<font color=""darkblue"">Workflow " & WorkflowName & "</font><BR/>"
                            Next
                            deleteitem.Remark = tempstring

                            If removeCauseCondition = False Then
                                index -= 1
                            End If
                            removeCauseCondition = True
                        End If
                        ' The heading chosen here depends on the reference kind: workflows forbid
                        ' deletion, while conditions or knowledge base links only warn.
                        If Workflows.Count > 0 Then
                            deleteitem.Remark = "You may not delete this problem. This problem is being referenced by the following workflows: <BR/>" & deleteitem.Remark
                        Else
                            If Conditions_Arrays.Count > 0 Or incidentSolution.Count > 0 Then
                                deleteitem.Remark = "This problem is being referenced by the following objects: <BR/>" & deleteitem.Remark
                            End If
                        End If

                        delItems.Add(deleteitem)
                    Next

                    Dim DeleteForm As New DeleteList()

                    ' The dialog returns the list with the user's check marks; only checked items
                    ' are deleted below.
                    delItems = DeleteForm.LoadDialog("Delete Problems", delItems, index, 0)

                    Dim incidents As New List(Of Integer)
                    Dim problemCodeChanged As Boolean = False
                    ' References are queried again for each checked item, since the user may have
                    ' chosen to delete a problem that still has conditions or knowledge base
                    ' links, and those rows are removed with it.
                    For Each deletea In delItems
                        If deletea.Checked Then

                            Conditions_Arrays = From Itemtosearch In _
                                       .Conditions_Arrays Where (Itemtosearch.Object = deletea.Index And Itemtosearch.Type = 10)
                            incidentSolution = From Itemtosearch In _
                                       .TBL_Incidents_Solutions Where (Itemtosearch.ObjectNumber = deletea.Index And Itemtosearch.Type = 10)
                            .Conditions_Arrays.DeleteAllOnSubmit(Conditions_Arrays)
                            .TBL_Incidents_Solutions.DeleteAllOnSubmit(incidentSolution)
                            ' Every incident whose IsProblem equals the problem number is removed,
                            ' after first queueing removal of the TBL_IncidentAssigns rows that
                            ' point to each of those incidents.
                            Dim incident = (From Itemtosearch In _
                                                       .Incidents Where (Itemtosearch.IsProblem = deletea.Index))
                            For Each Incident1 In incident
                                Dim assign1 = (From Itemtosearch In _
                                                     .TBL_IncidentAssigns Where (Itemtosearch.IncidentNumber = Incident1.Number))
                                .TBL_IncidentAssigns.DeleteAllOnSubmit(assign1)
                            Next


                            .Incidents.DeleteAllOnSubmit(incident)

                            ' Single throws if there is not exactly one TBL_Problems row with this
                            ' pnumber; the Catch then reloads the grid and logs, and nothing is
                            ' submitted.
                            Dim problemtable = .TBL_Problems.Single(Function(Itemtodelete) Itemtodelete.pnumber = deletea.Index)
                            .TBL_Problems.DeleteOnSubmit(problemtable)


                            problemCodeChanged = True
                            incidents.Add(deletea.Index)
                        End If

                    Next


                    ' All queued deletes are saved together. The server notice, selection clear
                    ' and reloads happen only when at least one item was checked.
                    .SubmitChanges()
                    If incidents.Count > 0 Then
                        Server.DeleteIncidents(incidents, Me.ParentForm)
                        ClearMultiSelection()
                        ReloadIncidents()
                        ReloadData("")
                        DashboardForm.ReloadDashboardData() 'so the problems that are used in conditions are updated
                    End If

                End With
            End Using
        Catch
            ReloadData("")
            writelog(2, "Problem delete error " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the first selected row's problem by passing its IsProblem value and True to the
    ''' problem dialog. With no selection, row(0) throws and the Catch reloads the grid and logs the
    ''' error.
    ''' </summary>
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim row As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()

            Dim problemEventForm As New Problems(row(0).GetCellData("IsProblem"), True)
            If problemEventForm.ShowDialog(Me) = DialogResult.OK Then
                ReloadIncidents()
                ReloadData("")
                DashboardForm.ReloadDashboardData()
            End If
            problemEventForm.Dispose()

        Catch
            ReloadData("")
            writelog(2, "Problem update error " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the history dialog for the first selected row, passing its Number, Object_Type and
    ''' Severity. Nothing is reloaded when the dialog closes.
    ''' </summary>
    Protected Overrides Sub HandleManage(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Dim row As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()

            Dim incidentmanagement As New miviro.IncidentManagemenet(row(0).GetCellData("Number"), row(0).GetCellData("Object_Type"), row(0).GetCellData("Severity"), 0, 0, "")
            incidentmanagement.ShowDialog(Me.ParentForm)
            incidentmanagement.Dispose()


        Catch
            ReloadData("")
            writelog(2, "Problem view error " & Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Moves each selected active row to its disabled code (1 to 4, 2 to 5, 3 to 6). Rows already
    ''' in 4 to 6, or with any other code, are left as they are.
    ''' </summary>
    Protected Sub HandleDisable()

        Try
            Using dataContext As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                With dataContext
                    Dim row As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()

                    For Each r As eyeShareGrid.MyDataRow In row

                        ' Rows are found by incident Number. Single throws when no row matches,
                        ' which skips SubmitChanges, so none of the selected rows change.
                        Dim Erecord As Integer = r.GetCellData("Number")
                        Dim State As Integer = r.GetCellData("State1")
                        Dim problemtable = .Incidents.Single(Function(Itemtosearch) Itemtosearch.Number = Erecord)
                        Select Case State
                            Case 1
                                problemtable.State1 = 4
                            Case 2
                                problemtable.State1 = 5
                            Case 3
                                problemtable.State1 = 6
                        End Select
                    Next
                    ' Changes are saved in one batch before the grid reload; the server and
                    ' dashboard are told only after the context is disposed, and a failure
                    ' anywhere skips those notices.
                    .SubmitChanges()
                    ReloadData("")
                End With
            End Using
            Server.ReloadProblems(Me.ParentForm)
            DashboardForm.ReloadDashboardData()
        Catch
            ReloadData("")
            writelog(2, "Problem disalbe error " & Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of HandleDisable: codes 4, 5 and 6 go back to 1, 2 and 3, and rows already active are
    ''' left unchanged, so enabling a mixed selection only touches the disabled rows.
    ''' </summary>
    Protected Sub HandleEnabled()

        Try
            Using dataContext As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                With dataContext
                    Dim row As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()

                    For Each r As eyeShareGrid.MyDataRow In row

                        Dim Erecord As Integer = r.GetCellData("Number")
                        Dim State As Integer = r.GetCellData("State1")
                        Dim problemtable = .Incidents.Single(Function(Itemtosearch) Itemtosearch.Number = Erecord)
                        Select Case State
                            Case 4
                                problemtable.State1 = 1
                            Case 5
                                problemtable.State1 = 2
                            Case 6
                                problemtable.State1 = 3
                        End Select
                    Next
                    .SubmitChanges()
                    ReloadData("")
                End With
            End Using
            Server.ReloadProblems(Me.ParentForm)
            DashboardForm.ReloadDashboardData()
        Catch
            ReloadData("")
            writelog(2, "Problem enable error " & Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a confirmation list of the selected incidents, labeled "Object_Name - Class_Name"
    ''' with the incident Number as Index. It sends the checked numbers with LoggedInUserNumber to
    ''' Server.ResetProblem and then reloads the grid and dashboard.
    ''' </summary>
    Protected Overrides Sub HandleResetIncident(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using dbConhHeader = DashboardDataProvider.GetDashBoardData()
                Dim delItems As New List(Of DeleteItem)
                Dim delitem As New DeleteItem
                Dim index As Integer = 0
                For Each r As eyeShareGrid.MyDataRow In GetSelectedRowsData()
                    index += 1
                    delitem = New DeleteItem
                    delitem.Index = r.GetCellData("Number")
                    ' The + operator joins the cell values as strings here; a null Class_Name or
                    ' Object_Name would throw and fall into the Catch.
                    delitem.Name = r.GetCellData("Object_Name") + " - " + r.GetCellData("Class_Name")

                    delItems.Add(delitem)
                Next

                Dim delform = New DeleteList()

                ' The last argument is 1 here but 0 in HandleDelete; the dialog returns the list
                ' with the user's check marks.
                delItems = delform.LoadDialog("Reset Incidents", delItems, index, 1)

                Dim incidents As New List(Of Integer)
                Dim problemCodeChanged As Boolean = False
                For Each deletea In delItems
                    If deletea.Checked Then
                        incidents.Add(deletea.Index)
                        problemCodeChanged = True
                    End If

                Next

                ' ResetProblem is called even when no item was checked, in which case the list it
                ' gets is empty.
                Server.ResetProblem(incidents, LoggedInUserNumber, Me.ParentForm)

            End Using
            ReloadData("")
            DashboardForm.ReloadDashboardData()
        Catch
            ReloadData("")
            writelog(2, "Problem reset error " & Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Sets which items are enabled as each one is added to the context menu, matching items only
    ''' by caption. The five managed captions start disabled and are then turned back on according
    ''' to the selection; Delete and any other caption are left unchanged.
    ''' </summary>
    Protected Overrides Sub ContextMenuStrip1_ItemAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
        Try
            If e.Item.Text = "Enable" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "Disable" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "History" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "Reset" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "Close" Then
                e.Item.Enabled = False
            End If
            ' Single selection: History is enabled. Disable is enabled for active codes 1 to 3,
            ' and Enable for every other code, including values outside 1 to 6.
            Dim row As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            If row.Count = 1 Then
                If e.Item.Text = "History" Then
                    e.Item.Enabled = True
                End If
                Dim State1 As Integer = row(0).GetCellData("State1")
                If State1 = 1 Or State1 = 2 Or State1 = 3 Then
                    If e.Item.Text = "Disable" Then
                        e.Item.Enabled = True
                    End If
                ElseIf e.Item.Text = "Enable" Then
                    e.Item.Enabled = True
                End If

                ' Reset is offered only for Down (1) and Warning (2), never for UP (3) or disabled
                ' rows. For example, a single row with State1 = 3 gets History and Disable, while
                ' Enable and Reset stay off.
                If State1 = 1 Or State1 = 2 Then
                    If e.Item.Text = "Reset" Then
                        e.Item.Enabled = True
                    End If
                End If

            Else
                ' With zero or several rows selected, Enable, Disable and Reset are all enabled
                ' whatever their states; the handlers then change only the rows that apply.
                ' History and Close remain disabled.
                If e.Item.Text = "Enable" Then
                    e.Item.Enabled = True
                End If
                If e.Item.Text = "Disable" Then
                    e.Item.Enabled = True
                End If
                If e.Item.Text = "Reset" Then
                    e.Item.Enabled = True
                End If
            End If
        Catch
            writelog(2, "Problem context menu opening error " & Err.Description)
        End Try
    End Sub

End Class
