''' <summary>
''' Shows incidents in a grid and lets the user view history, enable, disable, reset, close and
''' delete them. The class plugs into the eyeShareGrid.Grid base by overriding properties that name
''' the table, key column, sort column, initial filter, column layout, menu items and top panels.
''' CheckColumn turns the raw State1 and Object_Type values into icons and colours each row. The
''' handlers read the "Number" cell of each selected row and change incidents through eyeShareDAL
''' contexts, Server calls or dialog forms. Most handlers then reload the grid and the dashboard,
''' and on any error they reload the grid and write a level 2 log entry.
''' </summary>
Public Class IncidentsControl

    Inherits eyeShareGrid.Grid

    ''' <summary>
    ''' Returns the same shared connectionstring that HandleDelete passes to WorkflowVerifier, so
    ''' the grid and the workflow check read the same database.
    ''' </summary>
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(eyeShareDAL.Incident)
        End Get
    End Property
    ''' <summary>
    ''' "Number" is the incident key; every handler reads it from the selected rows to find the
    ''' matching eyeShare Incident record.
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
            Return "Incidents"
        End Get
    End Property


    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Object_Name"
        End Get
    End Property

    ''' <summary>
    ''' Raw filter text that is applied before any user search, keeping only rows whose object_type
    ''' is 0 or 1; it is plain query text, so the column name must match the table as written.
    ''' </summary>
    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            Return " object_type = 0 or object_type = 1 "
        End Get
    End Property

    ''' <summary>
    ''' Starts from the base class's single-row items and appends five more; each Get builds new
    ''' ToolStripMenuItem objects, so every call returns fresh items wired to the handlers below.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim _List As List(Of ToolStripItem) = MyBase.SingleRowMenuItems


            ' "History" opens HandleManage; ContextMenuStrip1_ItemAdded finds these items by their
            ' exact Text, so renaming a label here also changes how it gets enabled.
            Dim item As New ToolStripMenuItem("History", Nothing, AddressOf HandleManage)
            item.Size = New Size(100, 22)
            item.Image = My.Resources.patient_information_24.ToBitmap()
            _List.Add(item)


            ' HandleEnabled and HandleDisable take no parameters; VB relaxed delegate conversion
            ' still lets AddressOf bind them as click handlers.
            item = New ToolStripMenuItem("Enable", Nothing, AddressOf HandleEnabled)
            item.Size = New Size(100, 22)

            item.Image = My.Resources.ok_24.ToBitmap()
            _List.Add(item)

            item = New ToolStripMenuItem("Disable", Nothing, AddressOf HandleDisable)
            item.Size = New Size(100, 22)
            item.Image = My.Resources.close_1_24.ToBitmap()
            _List.Add(item)


            item = New ToolStripMenuItem("Reset", Nothing, AddressOf HandleResetIncident)
            item.Size = New Size(100, 22)
            item.Image = My.Resources.Reset24.ToBitmap()
            _List.Add(item)

            item = New ToolStripMenuItem("Close", Nothing, AddressOf HandleCloseIncident)
            item.Size = New Size(100, 22)
            item.Image = My.Resources.Close24.ToBitmap()
            _List.Add(item)
            Return _List
        End Get
    End Property

    ''' <summary>
    ''' Unlike the single-row list, this one starts empty instead of from MyBase, so Delete is added
    ''' here explicitly and History is left out.
    ''' </summary>
    Public Overrides ReadOnly Property MultiRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim _List As New List(Of ToolStripItem)

            Dim item As New ToolStripMenuItem("Delete", Nothing, AddressOf HandleDelete)
            item.Size = New Size(100, 22)

            item.Image = My.Resources.Delete24.ToBitmap()
            _List.Add(item)


            item = New ToolStripMenuItem("Enable", Nothing, AddressOf HandleEnabled)
            item.Size = New Size(100, 22)

            item.Image = My.Resources.ok_24.ToBitmap()
            _List.Add(item)

            item = New ToolStripMenuItem("Disable", Nothing, AddressOf HandleDisable)
            item.Size = New Size(100, 22)
            item.Image = My.Resources.close_1_24.ToBitmap()
            _List.Add(item)

            item = New ToolStripMenuItem("Reset", Nothing, AddressOf HandleResetIncident)
            item.Size = New Size(100, 22)
            item.Image = My.Resources.Reset24.ToBitmap()
            _List.Add(item)

            item = New ToolStripMenuItem("Close", Nothing, AddressOf HandleCloseIncident)
            item.Size = New Size(100, 22)
            item.Image = My.Resources.Close24.ToBitmap()
            _List.Add(item)

            Return _List

        End Get
    End Property


    ''' <summary>
    ''' Cache for the column layout, filled on first access by ColumnsInfoList and then reused for
    ''' the life of the control.
    ''' </summary>
    Dim _ColumnsInfoList As List(Of eyeShareGrid.ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            If (_ColumnsInfoList Is Nothing) Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property


    ''' <summary>
    ''' Adds the view panel and the reset/close panel after whatever panels the base class supplies,
    ''' each given this control as its grid.
    ''' </summary>
    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            Dim panels As List(Of eyeShareGrid.IPanelClickedButton) = MyBase.TopPanels
            panels.Add(New eyeShareGrid.GridViewPanel(Me))
            panels.Add(New eyeShareGrid.GridResetClosePanel(Me))
            Return panels
        End Get

    End Property


    ''' <summary>
    ''' Builds the column layout in a fixed order, and CheckColumn relies on that order: index 1 is
    ''' State1, 2 is DateOpen, 3 is Object_Type.
    ''' </summary>
    Private Function GetGridColumns() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Dim _Columns As New List(Of eyeShareGrid.ColumnInfo)

        ' Number and the last three columns have zero widths and all flags False; they stay in the
        ' row data so code can read them through GetCellValue or GetCellData (Severity in
        ' CheckColumn, Number and Severity in the handlers).
        _Columns.Add(SetColumn("Number", "Number", GetType(Integer), 0, 0, False, False, False, False))
        _Columns.Add(SetColumn("State1", "State", GetType(Bitmap), 65, 65, False, True, True, True))
        _Columns.Add(SetColumn("DateOpen", "Date Opened", GetType(String), 120, 2147483646, True, True, False, True))

        _Columns.Add(SetColumn("Object_Type", "Type", GetType(Bitmap), 55, 55, False, True, True, True))

        _Columns.Add(SetColumn("Object_Name", "Name", GetType(String), 180, 2147483646, True, True, False, True))


        _Columns.Add(SetColumn("Class_Name", "Classification", GetType(String), 80, 2147483646, True, True, False, True))

        _Columns.Add(SetColumn("Theevent", "Event Information", GetType(String), 80, Integer.MaxValue, True, True, False, True))

        _Columns.Add(SetColumn("Severity", "Severity", GetType(String), 0, 0, False, False, False, False))
        _Columns.Add(SetColumn("IsProblem", "IsProblem", GetType(String), 0, 0, False, False, False, False))
        _Columns.Add(SetColumn("Eventnumber", "Eventnumber", GetType(String), 0, 0, False, False, False, False))
        Return _Columns
    End Function

    ''' <summary>
    ''' Called per cell to turn raw data into display values; only indexes 1 to 3 are changed, and
    ''' every other column's data is returned unchanged.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Select Case ColumnIndex
            ' State1 becomes a state icon, and as a side effect the whole row is coloured by the
            ' state and severity.
            Case 1

                Dim bmp As System.Drawing.Bitmap

                ' The three "Off" sub-states reuse the Down, Warning and Up icons in grayscale,
                ' and any unmatched value falls back to a grayscale Down icon; the Tag carries a
                ' text label next to the image.
                Select Case ColumnData
                    Case IncidentSubState.Down
                        bmp = My.Resources.Down.ToBitmap
                        bmp.Tag = "Down"
                    Case IncidentSubState.Warning
                        bmp = My.Resources.Warning.ToBitmap
                        bmp.Tag = "Warning"
                    Case IncidentSubState.Up
                        bmp = My.Resources.UP.ToBitmap
                        bmp.Tag = "UP"
                    Case IncidentSubState.DownOff
                        bmp = ConvertToGrayscale(My.Resources.Down.ToBitmap)
                        bmp.Tag = "Down"
                    Case IncidentSubState.WarningOff
                        bmp = ConvertToGrayscale(My.Resources.Warning.ToBitmap)
                        bmp.Tag = "Warning"
                    Case IncidentSubState.UpOff
                        bmp = ConvertToGrayscale(My.Resources.UP.ToBitmap)
                        bmp.Tag = "UP"
                    Case Else
                        bmp = ConvertToGrayscale(My.Resources.Down.ToBitmap)
                        bmp.Tag = "Down"
                End Select
                ' Only active Down, Warning or Up get a live colour; all Off states and any
                ' unmatched value colour the row DarkGray.
                If ColumnData = IncidentSubState.Down Or ColumnData = IncidentSubState.Warning Or ColumnData = IncidentSubState.Up Then
                    ' Severity is read from the hidden Severity column of the same row and used as
                    ' the key into DashboardSeveritiesColor1.
                    Dim severity As Integer = GetCellValue(RowIndex, "Severity")
                    If ColumnData = IncidentSubState.Up Then
                        RowColor(RowIndex, Color.Green)
                    Else
                        ' The severity lookup returns a colour name that Color.FromName resolves,
                        ' so it has to be a known colour name to give a real colour.
                        RowColor(RowIndex, System.Drawing.Color.FromName(DashboardSeveritiesColor1(severity)))
                    End If
                Else
                    RowColor(RowIndex, Color.DarkGray)
                End If
                Return bmp

            Case 2

                ' The DateOpen value is converted with CDate and formatted by DisplayTime with an
                ' empty second argument.
                Return DisplayTime(CDate(ColumnData), "")

            ' Object_Type becomes a Device, Service or Problem icon, and the row's State1 decides
            ' whether that icon is shown in grayscale.
            Case 3
                Dim bmp As Bitmap
                Dim state As Integer = GetCellValue(RowIndex, "State1")
                Select Case ColumnData
                    Case eyeShareDAL.DashboardObjectType.Device
                        bmp = My.Resources.server_24.ToBitmap
                        bmp.Tag = "Device"
                    Case eyeShareDAL.DashboardObjectType.Service
                        bmp = My.Resources.process_24.ToBitmap
                        bmp.Tag = "Service"

                    Case eyeShareDAL.DashboardObjectType.Problem
                        bmp = My.Resources.fix_24.ToBitmap
                        bmp.Tag = "Problem"
                End Select
                ' Any State1 value of 4 or more greys the type icon; for example a State1 of 5
                ' with a Device type gives a grayscale server icon.
                If state >= 4 Then
                    bmp = ConvertToGrayscale(bmp)
                End If
                Return bmp

            Case Else
                Return ColumnData
        End Select

    End Function




    ''' <summary>
    ''' Opens the incidents form for a new record (number 0); only an OK result refreshes the shared
    ''' incident list and then the grid.
    ''' </summary>
    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)

        Using frm As New incidents(0, False)
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Public_Subs.ReloadIncidents()
                ReloadData("")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Builds a confirmation list of the selected incidents, marks any that other objects
    ''' reference, shows the DeleteList dialog, then deletes each checked incident with its
    ''' dependent rows in one SubmitChanges call.
    ''' </summary>
    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)


        Try
            Using m_dashboard_db As eyeShareDAL.DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData
                Dim deleteItems As List(Of DeleteItem) = New List(Of DeleteItem)
                Dim itemToDelete As DeleteItem = New DeleteItem
                ' Starts as a count of the selected rows and loses one for each row that has any
                ' reference, so it ends as the number of rows with no references and is passed to
                ' the dialog.
                Dim atLeastOneChecked As Integer = 0
                ' Asks which workflows refer to each incident; a non-empty list blocks that
                ' incident from being deleted.
                Dim _WorkflowVerifier As New WorkflowVerifier.WorkflowVerifier(connectionstring)
                Dim service As IEnumerable(Of eyeShareDAL.TBL_Problems_Array) = Nothing
                Dim conditionsArray As IEnumerable(Of eyeShareDAL.Conditions_Array) = Nothing
                Dim solutions As IEnumerable(Of eyeShareDAL.TBL_Incidents_Solution) = Nothing
                Dim row As eyeShareGrid.MyDataRow
                For Each row In GetSelectedRowsData()
                    Dim canDelete As Boolean = False
                    atLeastOneChecked = atLeastOneChecked + 1
                    ' The incident Number is used both as DeleteItem.Index and as the key in every
                    ' dependent-table query below.
                    Dim index As Integer = row.GetCellData("Number")
                    Dim Workflows As New List(Of String)
                    itemToDelete = New DeleteItem
                    itemToDelete.Index = index
                    ' The name shown in the dialog joins object and classification, for example
                    ' "Server1 - CPU".
                    itemToDelete.Name = row.GetCellData("Object_Name") & " - " & row.GetCellData("Class_Name")
                    Workflows = _WorkflowVerifier.CanIncidentBeDeleted(index)

                    Dim str As String = ""
                    ' These LINQ queries are not run here; each Count or For Each below sends them
                    ' to the database.
                    service = m_dashboard_db.TBL_Problems_Arrays.Where(Function(Itemtosearch As eyeShareDAL.TBL_Problems_Array) Itemtosearch.Incident_Number = itemToDelete.Index)
                    ' Conditions link to an incident through the Object field, but only rows with
                    ' Type 13 count as incident references.
                    conditionsArray = m_dashboard_db.Conditions_Arrays.Where(Function(Itemtosearch As eyeShareDAL.Conditions_Array) Itemtosearch.[Object] = itemToDelete.Index And Itemtosearch.Type = 13)

                    ' Solutions count only when their Type is 0 or 1 and ObjectNumber matches the
                    ' incident.
                    solutions = m_dashboard_db.TBL_Incidents_Solutions.Where(Function(Itemtosearch As eyeShareDAL.TBL_Incidents_Solution) Itemtosearch.ObjectNumber = itemToDelete.Index And (Itemtosearch.Type = 0 Or Itemtosearch.Type = 1))


                    ' Any referencing service unchecks the item and starts the remark with one
                    ' HTML line per service, named through GetProblemName.
                    If service.Count > 0 Then
                        itemToDelete.Checked = False

                        For Each serviceItem As eyeShareDAL.TBL_Problems_Array In service
                            str = str & "<font color=""darkblue"">Service " & GetProblemName(CInt(serviceItem.Pnumber)) & "</font><BR/>"
                        Next
                        ' canDelete makes sure a row lowers atLeastOneChecked only once, however
                        ' many kinds of reference it has; for example, 3 selected rows where one
                        ' has both a condition and a solution give 3 - 1 = 2.
                        If canDelete = False Then
                            atLeastOneChecked = atLeastOneChecked - 1
                        End If
                        canDelete = True
                        itemToDelete.Remark = str

                    End If

                    ' Condition names are appended to the same str, so Remark holds the services
                    ' so far plus these conditions.
                    If conditionsArray.Count > 0 Then
                        itemToDelete.Checked = False

                        For Each condition As eyeShareDAL.Conditions_Array In conditionsArray
                            str = str & "<font color=""darkblue"">Condition " & get_condition_name(condition.CCNumber) & "</font><BR/>"
                        Next
                        If canDelete = False Then
                            atLeastOneChecked = atLeastOneChecked - 1
                        End If
                        canDelete = True
                        itemToDelete.Remark = str

                    End If

                    ' Knowledge base entries are appended after services and conditions, named
                    ' through GetKnowledgebaseName from each solution's SolutionNumber.
                    If solutions.Count > 0 Then
                        itemToDelete.Checked = False

                        For Each solution As eyeShareDAL.TBL_Incidents_Solution In solutions
                            Dim solutionRow As eyeShareDAL.TBL_Incidents_Solution = m_dashboard_db.TBL_Incidents_Solutions.Single(Function(Itemtosearch As eyeShareDAL.TBL_Incidents_Solution) Itemtosearch.Number = solution.Number)
                            str = str & "<font color=""darkblue"">Knowledge Base " & GetKnowledgebaseName(CInt(solution.SolutionNumber)) & "</font><BR/>"
                        Next
                        If canDelete = False Then
                            atLeastOneChecked = atLeastOneChecked - 1
                        End If
                        canDelete = True
                        itemToDelete.Remark = str

                    End If

                    ' Workflow references also disable the item, so the user cannot re-check it;
                    ' str is reset, so the remark lists only the workflows and drops any service,
                    ' condition or knowledge base lines.
                    If Workflows.Count > 0 Then
                        itemToDelete.Checked = False
                        itemToDelete.Enabled = False
                        itemToDelete.WorkflowCount = Workflows.Count
                        str = ""
                        For Each WorkflowName As String In Workflows
                            str = str & "<font color=""darkblue"">Workflow " & WorkflowName & "</font><BR/>"
                        Next
                        itemToDelete.Remark = str

                        If canDelete = False Then
                            atLeastOneChecked = atLeastOneChecked - 1
                        End If
                        canDelete = True
                    End If

                    ' The header depends on the kind of reference: workflows get a "may not
                    ' delete" message, other references get a plain notice, and rows with no
                    ' references keep an empty remark.
                    If Workflows.Count > 0 Then
                        itemToDelete.Remark = "You may not delete this incident. This incident is being referenced by the following workflows: <BR/>" & itemToDelete.Remark
                    Else
                        If service.Count > 0 Or conditionsArray.Count > 0 Or solutions.Count > 0 Then
                            itemToDelete.Remark = "This incident is being referenced by the following objects: <BR/>" & itemToDelete.Remark
                        End If
                    End If

                    ' Every selected row is added whatever its references; the dialog decides what
                    ' is finally checked.
                    deleteItems.Add(itemToDelete)
                Next
                Dim _DeleteList = New DeleteList
                ' The last argument is 0 here and 1 in HandleResetIncident, which separates the
                ' delete use of this shared dialog from the reset use.
                Dim result As List(Of DeleteItem) = _DeleteList.LoadDialog("Delete Incidents", deleteItems, atLeastOneChecked, 0)
                Dim DeletedItems As List(Of Integer) = New List(Of Integer)
                Dim oneChecked As Boolean = False
                ' Only items left checked in the dialog's result are deleted; the dependent
                ' queries are rebuilt for each one against the same context.
                For Each item As DeleteItem In result
                    If item.Checked = True Then
                        conditionsArray = m_dashboard_db.Conditions_Arrays.Where(Function(Itemtosearch As eyeShareDAL.Conditions_Array) Itemtosearch.[Object] = item.Index And Itemtosearch.Type = 13)
                        service = m_dashboard_db.TBL_Problems_Arrays.Where(Function(Itemtosearch As eyeShareDAL.TBL_Problems_Array) Itemtosearch.Incident_Number = item.Index)
                        solutions = m_dashboard_db.TBL_Incidents_Solutions.Where(Function(Itemtosearch As eyeShareDAL.TBL_Incidents_Solution) Itemtosearch.ObjectNumber = item.Index And (Itemtosearch.Type = 0 Or Itemtosearch.Type = 1))
                        ' Conditions, problem links, solutions and assignments are queued for
                        ' deletion before the incident row, all in the same pending change set.
                        m_dashboard_db.Conditions_Arrays.DeleteAllOnSubmit(conditionsArray)
                        m_dashboard_db.TBL_Problems_Arrays.DeleteAllOnSubmit(service)
                        m_dashboard_db.TBL_Incidents_Solutions.DeleteAllOnSubmit(solutions)
                        Dim IncidentAssigns As IEnumerable(Of eyeShareDAL.TBL_IncidentAssign) = m_dashboard_db.TBL_IncidentAssigns.Where(Function(Itemtosearch As eyeShareDAL.TBL_IncidentAssign) Itemtosearch.IncidentNumber = item.Index)
                        m_dashboard_db.TBL_IncidentAssigns.DeleteAllOnSubmit(IncidentAssigns)
                        ' Single throws if the incident no longer exists; the Catch then reloads
                        ' the grid and logs, and SubmitChanges is not reached for any pending
                        ' delete.
                        Dim incidentRow As eyeShareDAL.Incident = m_dashboard_db.Incidents.Single(Function(Itemtosearch As eyeShareDAL.Incident) Itemtosearch.Number = item.Index)
                        m_dashboard_db.Incidents.DeleteOnSubmit(incidentRow)
                        oneChecked = True
                        DeletedItems.Add(item.Index)
                    End If
                Next
                ' One SubmitChanges writes every queued deletion for all checked incidents
                ' together; it runs even when nothing was checked.
                m_dashboard_db.SubmitChanges()

                ' The server notice and the refreshes happen only if at least one incident was
                ' actually deleted.
                If DeletedItems.Count > 0 Then
                    ' The server is told about the removed numbers, then the selection is cleared
                    ' before reloading so it does not point at rows that are gone.
                    Server.DeleteIncidents(DeletedItems, ParentForm)

                    ClearMultiSelection()
                    Public_Subs.ReloadIncidents()
                    ReloadData("")
                    DashboardForm.ReloadDashboardData()
                End If

            End Using
        Catch
            ' Any failure in the delete path reloads the grid so it matches the database, then
            ' logs the error message at level 2.
            ReloadData("")
            writelog(2, "Incident delete error " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Edits only the first selected row; with no selection, Rows(0) throws and the Catch handles
    ''' it.
    ''' </summary>
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Rows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            ' IncidentProperties gets the incident Number, True and the row's Class_Name.
            Using frm As New IncidentProperties(Rows(0).GetCellData("Number"), True, Rows(0).GetCellData("Class_Name"))
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ReloadData("")
                    ' After OK the grid is reloaded and the rows still selected are redrawn so
                    ' their changed cells and colours show.
                    For Each row As eyeShareGrid.MyDataRow In GetSelectedRowsData()
                        row.InvalidateRow()

                    Next

                End If
            End Using
            ' These refreshes run whether the dialog was confirmed or cancelled.
            Public_Subs.ReloadIncidents()
            ReloadData("")
            DashboardForm.ReloadDashboardData()
        Catch
            ReloadData("")
            writelog(2, "Incident control update error " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the history view for the first selected row, passing its Number, Object_Type and
    ''' Severity as integers along with fixed 0, 0 and "" arguments.
    ''' </summary>
    Protected Overrides Sub HandleManage(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Rows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            Using frm As New IncidentManagemenet(CInt(Rows(0).GetCellData("Number")), CInt(Rows(0).GetCellData("Object_Type")), CInt(Rows(0).GetCellData("Severity")), 0, 0, "")
                frm.ShowDialog(ParentForm)
            End Using
        Catch
            ReloadData("")
            writelog(2, "Incident view error " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Turns each selected incident whose State1 is an Off state back into its active state
    ''' (DownOff to Down and so on); rows in any other state are left as they are.
    ''' </summary>
    Protected Sub HandleEnabled()
        Try
            Using m_dashboard_db As eyeShareDAL.DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData


                Dim Rows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
                For Each row As eyeShareGrid.MyDataRow In Rows

                    Dim incidentNumber As Integer = row.GetCellData("Number")
                    ' The state is taken from the grid row, not the database record, so the switch
                    ' works on what the user saw.
                    Dim state As Integer = row.GetCellData("State1")


                    ' Single throws if a selected incident has been removed; the Catch then
                    ' reloads and logs, and none of the changes from this call are submitted.
                    Dim incidentRow As eyeShareDAL.Incident = m_dashboard_db.Incidents.Single(Function(Itemtosearch As eyeShareDAL.Incident) Itemtosearch.Number = incidentNumber)
                    Select Case state
                        Case eyeShareDAL.IncidentState.NotAssigned_DownOff
                            incidentRow.State1 = eyeShareDAL.IncidentState.NotAssigned_Down
                        Case eyeShareDAL.IncidentState.NotAssigned_WarningOff
                            incidentRow.State1 = eyeShareDAL.IncidentState.NotAssigned_Warning
                        Case eyeShareDAL.IncidentState.NotAssigned_UpOff
                            incidentRow.State1 = eyeShareDAL.IncidentState.NotAssigned_Up
                    End Select


                Next
                ' All state changes are submitted together, then the grid reloads and the selected
                ' rows are redrawn with their new icons and colours.
                m_dashboard_db.SubmitChanges()
                ReloadData("")
                For Each row As eyeShareGrid.MyDataRow In GetSelectedRowsData()
                    row.InvalidateRow()
                Next

            End Using
            ' The server and dashboard are refreshed only after the context is disposed and the
            ' changes are saved.
            Server.ReloadIncidents(ParentForm)
            DashboardForm.ReloadDashboardData()
        Catch
            ReloadData("")
            writelog(2, "Incident enable error " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors HandleEnabled: each selected incident in an active Down, Warning or Up state is
    ''' moved to its matching Off state, and other states are left unchanged.
    ''' </summary>
    Protected Sub HandleDisable()
        Try
            Using m_dashboard_db As eyeShareDAL.DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData


                Dim Rows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
                For Each row As eyeShareGrid.MyDataRow In Rows

                    Dim incidentNumber As Integer = row.GetCellData("Number")
                    Dim state As Integer = row.GetCellData("State1")


                    Dim incidentRow As eyeShareDAL.Incident = m_dashboard_db.Incidents.Single(Function(Itemtosearch As eyeShareDAL.Incident) Itemtosearch.Number = incidentNumber)
                    ' For example a row whose State1 is NotAssigned_Warning becomes
                    ' NotAssigned_WarningOff, which CheckColumn then shows as a grayscale Warning
                    ' icon on a DarkGray row.
                    Select Case state
                        Case eyeShareDAL.IncidentState.NotAssigned_Down
                            incidentRow.State1 = eyeShareDAL.IncidentState.NotAssigned_DownOff
                        Case eyeShareDAL.IncidentState.NotAssigned_Warning
                            incidentRow.State1 = eyeShareDAL.IncidentState.NotAssigned_WarningOff
                        Case eyeShareDAL.IncidentState.NotAssigned_Up
                            incidentRow.State1 = eyeShareDAL.IncidentState.NotAssigned_UpOff
                    End Select


                Next
                m_dashboard_db.SubmitChanges()
                ReloadData("")
                For Each row As eyeShareGrid.MyDataRow In GetSelectedRowsData()
                    row.InvalidateRow()
                Next

            End Using
            Server.ReloadIncidents(ParentForm)
            DashboardForm.ReloadDashboardData()
        Catch
            ReloadData("")
            writelog(2, "Incident disalbe error " & Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Lists the selected incidents in the DeleteList dialog in reset mode and sends the checked
    ''' incident numbers to the server to reset them as the logged-in user.
    ''' </summary>
    Protected Overrides Sub HandleResetIncident(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using m_dashboard_db As eyeShareDAL.DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData
                Dim resetItems As List(Of DeleteItem) = New List(Of DeleteItem)
                Dim itemToReset As DeleteItem = New DeleteItem
                Dim atLeastOneChecked As Integer = 0

                For Each row As eyeShareGrid.MyDataRow In GetSelectedRowsData()
                    ' No references are checked here, so every selected row counts towards
                    ' atLeastOneChecked and every item has an empty remark.
                    atLeastOneChecked = atLeastOneChecked + 1
                    Dim index As Integer = row.GetCellData("Number")
                    itemToReset = New DeleteItem()
                    itemToReset.Index = index
                    itemToReset.Name = row.GetCellData("Object_Name") & " - " & row.GetCellData("Class_Name")
                    resetItems.Add(itemToReset)
                Next
                Dim _DeleteList = New DeleteList
                ' Mode 1 tells the shared dialog this is a reset and not a delete.
                Dim result As List(Of DeleteItem) = _DeleteList.LoadDialog("Reset Incidents", resetItems, atLeastOneChecked, 1)
                Dim oneChecked As Boolean = False
                Dim DeletedItems As List(Of Integer) = New List(Of Integer)
                ' Despite the loop variable's name, each entry is an incident DeleteItem; checked
                ' entries give the numbers to reset.
                For Each _server As DeleteItem In result
                    If _server.Checked = True Then
                        DeletedItems.Add(_server.Index)
                        oneChecked = True
                    End If
                Next
                ' The reset goes through the server and not the local context; it is called even
                ' when the list is empty.
                Server.ResetIncident(DeletedItems, LoggedInUserNumber, ParentForm)

            End Using
            ' The grid and dashboard reload after any reset call, whatever the user checked.
            ReloadData("")
            DashboardForm.ReloadDashboardData()
        Catch
            ReloadData("")
            writelog(2, "Incident reset error " & Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Collects the Number of every selected row and passes the whole list to the CloseIncidents
    ''' form, which does the closing.
    ''' </summary>
    Protected Overrides Sub HandleCloseIncident(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Rows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            Dim IncidentsNumbers As New List(Of Integer)
            For Each row As eyeShareGrid.MyDataRow In Rows
                IncidentsNumbers.Add(row.GetCellData("Number"))
            Next

            Using closeForm = New CloseIncidents(IncidentsNumbers, 0)
                closeForm.ShowDialog(Me)
            End Using
            ' Reloads happen after the form closes, whether or not anything was closed.
            ReloadData("")
            DashboardForm.ReloadDashboardData()
        Catch
            ReloadData("")
            writelog(2, "Incident close error " & Err.Description)
        End Try

    End Sub


    ''' <summary>
    ''' Runs as each item is added to the context menu and sets its Enabled state from the current
    ''' selection; items are matched by their exact Text, so it depends on the labels used in the
    ''' menu builders above.
    ''' </summary>
    Protected Overrides Sub ContextMenuStrip1_ItemAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
        Try
            ' The five state-dependent items all start disabled, and the rules below enable only
            ' the ones that apply.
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
            Dim rows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            ' With exactly one row, History is enabled and the other items follow that row's
            ' State1.
            If rows.Count = 1 Then
                If e.Item.Text = "History" Then
                    e.Item.Enabled = True
                End If
                ' Active states enable Disable and any other state enables Enable; for example a
                ' single row in NotAssigned_UpOff gets History and Enable, while Disable, Reset
                ' and Close stay disabled.
                Dim state As Integer = rows(0).GetCellData("State1")
                If state = eyeShareDAL.IncidentState.NotAssigned_Down Or state = eyeShareDAL.IncidentState.NotAssigned_Warning Or state = eyeShareDAL.IncidentState.NotAssigned_Up Then
                    If e.Item.Text = "Disable" Then
                        e.Item.Enabled = True
                    End If

                Else
                    If e.Item.Text = "Enable" Then
                        e.Item.Enabled = True
                    End If
                End If
                ' Reset and Close need an active Down or Warning state; an active Up row cannot be
                ' reset or closed from here.
                If state = eyeShareDAL.IncidentState.NotAssigned_Down Or state = eyeShareDAL.IncidentState.NotAssigned_Warning Then
                    If e.Item.Text = "Reset" Then
                        e.Item.Enabled = True
                    End If
                    If e.Item.Text = "Close" Then
                        e.Item.Enabled = True
                    End If
                End If
            Else
                ' With zero or several rows, Enable, Disable, Reset and Close are all enabled
                ' without checking states, while History stays disabled; the handlers then skip
                ' rows whose state does not match.
                If e.Item.Text = "Enable" Then
                    e.Item.Enabled = True
                End If
                If e.Item.Text = "Disable" Then
                    e.Item.Enabled = True
                End If
                If e.Item.Text = "Reset" Then
                    e.Item.Enabled = True
                End If
                If e.Item.Text = "Close" Then
                    e.Item.Enabled = True
                End If

            End If
        Catch
            writelog(2, "Incident context menu opening error " & Err.Description)
        End Try

    End Sub
End Class
