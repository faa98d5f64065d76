' Shows the time frames table as a grid. The overridden properties supply the connection, data
' type, key column "Tnumber", table and sort column, and the column list is built once, on first
' request. CheckColumn turns raw cell data into display text: it computes each row's validity and
' activity texts from the row's time zone, and colours the row by whether it is active at server
' time. Add and update open the TimeFrames editor and reload on OK; delete finds what references
' each selected time frame, asks for confirmation, then clears references and deletes.
Imports GridLibrary


Public Class TimeFramesControl
    Inherits eyeShareGrid.Grid
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring

        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(eyeShareDAL.TimeFrame)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Tnumber"
        End Get
    End Property
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "TimeFrames"
        End Get
    End Property
    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Time Frames"
        End Get
    End Property
    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Name"
        End Get
    End Property

    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "Name"
        End Get
    End Property

    ''' <summary>
    ''' Starts from the base class panels and appends a copy panel bound to this grid, so the
    ''' default panels stay.
    ''' </summary>
    Protected Overrides ReadOnly Property TopPanels As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            Dim tPanels As List(Of eyeShareGrid.IPanelClickedButton) = MyBase.TopPanels

            tPanels.Add(New eyeShareGrid.GridCopyPanel(Me))

            Return tPanels

        End Get
    End Property
    ''' <summary>
    ''' Appends a Copy entry that calls HandleCopy to the base single-row menu, keeping the
    ''' inherited items.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim tList As List(Of ToolStripItem) = MyBase.SingleRowMenuItems
            tList.Add(New ToolStripMenuItem("Copy", Nothing, AddressOf Me.HandleCopy) With {.Size = New Size(100, 22), .Image = My.Resources.copy_24.ToBitmap})

            Return tList
        End Get
    End Property

#Region "Columns"

    ''' <summary>
    ''' Stays Nothing until ColumnsInfoList is first read, then holds the list built by
    ''' GetGridColumns.
    ''' </summary>
    Dim _ColumnsInfoList As List(Of eyeShareGrid.ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property
    ''' <summary>
    ''' CheckColumn picks columns by index, and its cases 3, 4 and 5 match the positions of Sdate,
    ''' Edate and TimeZone in this list, so reordering entries means updating those cases.
    ''' </summary>
    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)
        Dim tempList As New List(Of eyeShareGrid.ColumnInfo)

        tempList.Add(SetColumn("Tnumber", "Number", GetType(Integer), 0, 0, False, False, False, False))

        tempList.Add(SetColumn("Name", "Name", GetType(String), 180, Integer.MaxValue - 1, True, True, False, True))

        tempList.Add(SetColumn("Description", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))

        tempList.Add(SetColumn("Sdate", "Valid between", GetType(String), 200, Integer.MaxValue - 1, False, False, False, True))

        tempList.Add(SetColumn("Edate", "Active on", GetType(String), 200, Integer.MaxValue - 1, False, False, False, True))

        tempList.Add(SetColumn("TimeZone", "Time Zone", GetType(String), 120, Integer.MaxValue - 1, True, True, True, True))

        Return tempList

    End Function
 
    ''' <summary>
    ''' Returns the value to display for a cell. Cases 3 and 4 ignore ColumnData and compute text
    ''' from the row's Tnumber and TimeZone cells; other columns pass through unchanged.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object

        Select Case ColumnIndex
            Case 3
                Dim _string1 As String = ""
                Dim _string2 As String = ""
                ' The stored time zone id goes to TimeZoneInfo.FindSystemTimeZoneById, which
                ' throws if the id is not known on this machine.
                Dim tzId As String = GetCellValue(RowIndex, "TimeZone")
                Dim _Tfnumber As Integer = GetCellValue(RowIndex, "Tnumber")
                ' Both strings are filled by reference in one call; the "Valid between" column
                ' keeps only the first.
                GetInfo.Get_TimeFrame_activityStr(_Tfnumber, _string1, _string2, TimeZoneInfo.FindSystemTimeZoneById(tzId))

                Return _string1
            Case 4
                Dim _string1 As String = ""
                Dim _string2 As String = ""
                Dim tzId As String = GetCellValue(RowIndex, "TimeZone")
                Dim _Tfnumber As Integer = GetCellValue(RowIndex, "Tnumber")
                ' Repeats the same lookup for the "Active on" column and keeps the second string,
                ' so each row calls Get_TimeFrame_activityStr twice.
                GetInfo.Get_TimeFrame_activityStr(_Tfnumber, _string1, _string2, TimeZoneInfo.FindSystemTimeZoneById(tzId))

                Return _string2
            Case 5
                ' Colouring happens as a side effect of formatting the time zone column: green
                ' when the time frame contains ServerDateTime, red otherwise.
                If Utilities.TimeHelper.IsInTimeFrame(GetCellValue(RowIndex, "Tnumber"), ServerDateTime) Then
                    RowColor(RowIndex, Color.Green)
                Else
                    RowColor(RowIndex, Color.Red)

                End If

                ' ColumnData holds the time zone id, which is shown as its display name.
                Return TimeZoneInfo.FindSystemTimeZoneById(ColumnData).DisplayName
            Case Else
                Return ColumnData

        End Select

    End Function
#End Region
  
#Region "Handlers"
    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Passes number 0 and False, where HandleUpdate passes an existing number and True; the
        ' grid reloads only when the dialog ends with OK.
        Dim tf As New miviro.TimeFrames(0, False)
        If tf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ReloadData()
        End If
        ' Forms shown with ShowDialog are not disposed on close, so the dialog is disposed
        ' explicitly.
        tf.Dispose()

    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The three queries are declared outside the row loop so the confirmation loop below can
        ' enumerate them again.
        Dim objsTotal As IEnumerable(Of eyeShareDAL.Conditions_Array)
        Dim RuleConditionsTotal As IEnumerable(Of eyeShareDAL.Rulesc)
        Dim RulesTotal As IEnumerable(Of eyeShareDAL.Rule)

        Try
            Using DashDC As eyeShareDAL.DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData

                ' The queries below read tmp_DeleteItem.Index each time they are enumerated,
                ' because they capture this variable.
                Dim tmp_DeleteItem As New DeleteItem
                Dim ItemsToDelete As New List(Of DeleteItem)
                ' Counts selected rows that can be deleted; each referenced row is subtracted
                ' once, and the result goes to the dialog.
                Dim SelectedRowsCount As Integer = 0

                Dim verifier As New WorkflowVerifier.WorkflowVerifier(connectionstring)

                For Each row As eyeShareGrid.MyDataRow In GetSelectedRowsData()

                    ' Conditions_Arrays entries are matched on both the object number and this
                    ' type value.
                    Const ObjectType As Integer = 14
                    SelectedRowsCount += 1
                    Dim WasCorrected As Boolean = False

                    Dim _TFIndex As Integer = row.GetCellData("Tnumber")
                    Dim WorkFlowInvalidOnDelete As List(Of String) = New List(Of String)
                    Dim result As String = ""

                    tmp_DeleteItem = New DeleteItem
                    tmp_DeleteItem.Index = _TFIndex
                    tmp_DeleteItem.Name = row.GetCellData("Name")

                    ' Names of workflows that still reference this time frame; any entry blocks
                    ' deletion.
                    WorkFlowInvalidOnDelete = verifier.CanTimeframeBeDeleted(_TFIndex)

                    ' These LINQ queries are deferred: nothing runs until Count or For Each
                    ' enumerates them, and each enumeration queries again.
                    objsTotal = From Itemtosearch In DashDC.Conditions_Arrays Where Itemtosearch.Object = tmp_DeleteItem.Index And Itemtosearch.Type = ObjectType

                    RulesTotal = From Itemtosearch In DashDC.Rules Where Itemtosearch.Scheduled = tmp_DeleteItem.Index

                    RuleConditionsTotal = From Itemtosearch In DashDC.Rulescs Where Itemtosearch.TimeFrame = tmp_DeleteItem.Index

                    If RulesTotal.Count > 0 Then 'this object has rules assigned
                        tmp_DeleteItem.Checked = False
                        For Each Rid In RulesTotal
                            result &= "<font color=""darkblue"">Rule " & get_rule_Ordernumber(Rid.Rnumber).ToString & "</font><BR/>"
                        Next

                        ' WasCorrected makes later blocks skip their decrement, so a row with
                        ' rules, rule conditions and conditions is subtracted only once.
                        SelectedRowsCount -= 1 '' dont count this item 
                        WasCorrected = True
                        tmp_DeleteItem.Remark = result
                    End If

                    If RuleConditionsTotal.Count > 0 Then 'this object has rules conditions assigned
                        tmp_DeleteItem.Checked = False

                        For Each rule_condition In RuleConditionsTotal
                            ' Single throws unless exactly one rule has this number; the outer
                            ' Catch then ends the delete before anything is submitted.
                            Dim _rule As eyeShareDAL.Rule = (From Itemtosearch In DashDC.Rules Where Itemtosearch.Rnumber = rule_condition.Rnumber).Single
                            result &= "<font color=""darkblue"">Rule " & _rule.Ronumber.ToString & " Condition " & rule_condition.CNumber.ToString & "</font><BR/>"
                        Next
                        If WasCorrected = False Then
                            SelectedRowsCount -= 1 '' dont count this item 
                        End If

                        WasCorrected = True
                        tmp_DeleteItem.Remark = result

                    End If


                    If objsTotal.Count > 0 Then  '' This object has conditions
                        tmp_DeleteItem.Checked = False

                        For Each objcon In objsTotal
                            result &= "<font color=""darkblue"">Condition " & get_condition_name(objcon.CCNumber) & "</font><BR/>"
                        Next
                        If WasCorrected = False Then
                            SelectedRowsCount -= 1 '' dont count this item 
                        End If
                        WasCorrected = True

                        tmp_DeleteItem.Remark = result


                    End If

                    ' Workflow references replace the remark text built above, because result is
                    ' reset. Example: 2 rules and 1 workflow leave a remark listing only the
                    ' workflow, and the count drops by one.
                    If WorkFlowInvalidOnDelete.Count > 0 Then
                        tmp_DeleteItem.Checked = False
                        tmp_DeleteItem.Enabled = False

                        tmp_DeleteItem.WorkflowCount = WorkFlowInvalidOnDelete.Count

                        result = ""
                        For Each wf As String In WorkFlowInvalidOnDelete
                            result &= "<font color=""darkblue"">Workflow " & wf & "</font><BR/>"
                        Next
                        If WasCorrected = False Then
                            SelectedRowsCount -= 1 '' dont count this item 
                        End If
                        tmp_DeleteItem.Remark = result
                    End If

                    ' The workflow prefix takes precedence; the general prefix applies only when
                    ' the references are rules or conditions.
                    If WorkFlowInvalidOnDelete.Count > 0 Then
                        tmp_DeleteItem.Remark = "You may not delete this time frame. This time frame is being referenced by the following workflows: <BR/>" & tmp_DeleteItem.Remark
                    ElseIf RuleConditionsTotal.Count > 0 Or RulesTotal.Count > 0 Or objsTotal.Count > 0 Then
                        tmp_DeleteItem.Remark = "Time frame is being referenced by the following objects: <BR/>" & tmp_DeleteItem.Remark
                    End If

                    ItemsToDelete.Add(tmp_DeleteItem)


                Next

                Dim DeleteLst As New DeleteList
                ' The dialog returns the items; only those still checked are deleted below.
                ItemsToDelete = DeleteLst.LoadDialog("Delete Time Frame", ItemsToDelete, SelectedRowsCount, 0)

                Dim TimeframeDeleted As Boolean = False

                For Each delItem In ItemsToDelete
                    If delItem.Checked Then

                        ' Reassigning the captured variable retargets the deferred queries to
                        ' delItem.Index, so the rule, rule condition and condition queries refer
                        ' to this item.
                        tmp_DeleteItem = delItem

                        ' Setting Scheduled and TimeFrame to 0 detaches rules and rule conditions,
                        ' while matching condition entries are deleted outright.
                        For Each Rid In RulesTotal
                            Rid.Scheduled = 0
                        Next

                        For Each Rcon In RuleConditionsTotal
                            Rcon.TimeFrame = 0
                        Next

                        DashDC.Conditions_Arrays.DeleteAllOnSubmit(objsTotal)

                        ' Single throws if the time frame row no longer exists, which sends
                        ' control to the Catch.
                        Dim _Timeframe As eyeShareDAL.TimeFrame = (From Itemtodelete In DashDC.TimeFrames Where Itemtodelete.tnumber = delItem.Index).Single

                        DashDC.TimeFrames.DeleteOnSubmit(_Timeframe)
                        TimeframeDeleted = True
                    End If
                Next

                ' One SubmitChanges applies every reference update and deletion collected above,
                ' after all confirmed items are processed.
                DashDC.SubmitChanges()

                ClearMultiSelection()
                ReloadData()

                If TimeframeDeleted Then
                    ' Conditions are reloaded on the server only when at least one time frame was
                    ' removed.
                    Server.LoadConditions(ParentForm)
                End If
            End Using

        Catch
            ' On any failure the grid reloads to show database state, and the error is logged at
            ' level 2.
            ReloadData()

            writelog(2, "Timeframe delete error " & Err.Description)
            Return

        End Try

    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Dim selectedRows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()

            ' Only the first selected row is edited; with no selection, indexing throws and the
            ' Catch below logs it.
            Dim tf As New miviRo.TimeFrames(selectedRows(0).GetCellData("Tnumber"), True)

            If tf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReloadData()
                ' After reload, selected rows are invalidated so they repaint with the updated
                ' values.
                For Each row In GetSelectedRowsData()
                    row.InvalidateRow()
                Next
            End If
            tf.Dispose()

        Catch
            ReloadData()

            writelog(2, "Timeframe update error " & Err.Description)
            Return

        End Try

    End Sub

#End Region
End Class
