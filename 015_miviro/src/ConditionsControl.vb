' Shows the condition records from the "Conditions" table in a grid keyed by Number and sorted by
' Name, and adds a copy button to the top panel and a Copy item to the single-row menu. Add and
' edit open the Conditions dialog and reload the grid when it returns OK. Delete first collects,
' for each selected row, the rules, other conditions, parameter sources and workflows that
' reference it and shows them in a DeleteList dialog. It then removes the checked conditions
' together with their referencing rows in one submit. A second submit flags parameters and rules
' that are left without any source rows. When delete or update fails, the grid is reloaded and the
' error is written to the log.
Imports eyeShareGrid
Imports eyeShareDAL
Imports System.Windows.Forms
Imports System.Linq

Public Class ConditionsControl
    Inherits Grid
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return CStr(connectionstring)
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(Condition)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Number"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Conditions"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Conditions"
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



    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            ' Starts from the base class panels and appends a copy panel that is bound to this
            ' grid.
            Dim result As List(Of IPanelClickedButton) = MyBase.TopPanels
            result.Add(New GridCopyPanel(Me))

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim result As List(Of ToolStripItem) = MyBase.SingleRowMenuItems
            ' Adds a Copy entry, wired to HandleCopy, after the base single-row items.
            result.Add(New ToolStripMenuItem("Copy", Nothing, AddressOf HandleCopy) With {.Size = New Size(100, 22), .Image = My.Resources.copy_24.ToBitmap})
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Cache for the column definitions; it stays Nothing until ColumnsInfoList is first read.
    ''' </summary>
    Private _ColumnsInfoList As List(Of ColumnInfo) = Nothing

    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            ' The columns are built only on the first read, and every later read returns the same
            ' list instance.
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property
    Private Function GetGridColumns() As List(Of ColumnInfo)
        Dim listOfColumns As New List(Of ColumnInfo)()

        ' Number is the primary column named by PrimaryColumnName; unlike the other columns it is
        ' typed Integer and passes zeros and False for every other argument.
        listOfColumns.Add(SetColumn("Number", "Number", GetType(Integer), 0, 0, False, False, False, False))
        listOfColumns.Add(SetColumn("Name", "Name", GetType(String), 180, 2147483646, True, True, False, True))
        listOfColumns.Add(SetColumn("Description", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        listOfColumns.Add(SetColumn("Type", "Type", GetType(String), 55, 55, True, True, True, True))
        Return listOfColumns
    End Function


    ''' <summary>
    ''' The column index is positional in GetGridColumns order, so index 3 is the Type column.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        'CHECK THE COLUMN TO SELECT AND IF QUALIFY RETURN DATA HERE TILL THEN RETURN NOTHING 
        If ColumnIndex = 3 Then
            ' Only the raw values 0 and 1 are translated, to "OR" and "AND"; any other value, such
            ' as 2, falls out of the Select and is returned unchanged.
            Select Case ColumnData
                Case Is = 0
                    Return "OR"
                Case Is = 1
                    Return "AND"
            End Select
        End If
        Return ColumnData
    End Function
    Protected Overrides Sub HandleAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Passes condition number 0 and False, whereas HandleUpdate passes the selected row's
        ' Number and True.
        Dim RuleCondi As New Conditions(0, False, 0)
        If RuleCondi.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ReloadData("")
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        RuleCondi.Dispose()
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Check for if the object is used in another object
        Try
            ' One data context serves the whole delete, so the pending deletes and the later flag
            ' updates are tracked together until SubmitChanges.
            Using MydashBoardDB As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                Dim decided As Boolean = False

                Dim ConditionTags As IEnumerable(Of Conditions_Array)

                Dim ItemsToDeleteList As New List(Of DeleteItem)

                Dim DeleteItemInt As New DeleteItem

                ' Incremented for each selected row and decremented at most once for each row that
                ' has any reference, so it ends as the count of unreferenced rows. Example: three
                ' rows where one is used by a rule and a tag gives 3 - 1 = 2.
                Dim ConCount = 0
                Dim ParametersUsed As IEnumerable(Of TBL_Parameters_Source)
                Dim RulesUsedCond As IEnumerable(Of Rulesc)
                ' CanConditionBeDeleted returns workflow entries; a non-empty result blocks the
                ' deletion of that condition.
                Dim wrkf As WorkflowVerifier.WorkflowVerifier = New WorkflowVerifier.WorkflowVerifier(CStr(connectionstring))
                Dim ParametersToCheck As New List(Of Integer)
                Dim RulesToCheck As New List(Of Integer)
                For Each gridItemTodelete In GetSelectedRowsData()
                    ConCount = ConCount + 1
                    Dim conhas As Boolean = False 'To check if condition has already been added
                    Dim ConIndex As Integer = CInt(gridItemTodelete.GetCellData("Number"))
                    Dim str21 As New List(Of String)
                    ' A new DeleteItem is created on each pass, so every row adds its own entry to
                    ' ItemsToDeleteList.
                    DeleteItemInt = New DeleteItem

                    DeleteItemInt.Index = ConIndex
                    DeleteItemInt.Name = CStr(gridItemTodelete.GetCellData("Name"))
                    str21 = wrkf.CanConditionBeDeleted(ConIndex)

                    ' These LINQ queries are deferred, so each Count and For Each below runs them
                    ' against the database again.
                    ConditionTags = From Itemtosearch In MydashBoardDB.Conditions_Arrays
                            Where Itemtosearch.Object = DeleteItemInt.Index And Itemtosearch.Type = 11

                    ParametersUsed = From Itemtosearch In MydashBoardDB.TBL_Parameters_Sources
                                           Where Itemtosearch.Snumber = DeleteItemInt.Index And Itemtosearch.Otype = 1

                    RulesUsedCond = From Itemtosearch In MydashBoardDB.Rulescs Where Itemtosearch.Condition = DeleteItemInt.Index
                    Dim remarkStr = ""

                    ' Any reference unchecks the item. remarkStr keeps accumulating through the
                    ' rule, condition and tag sections, so Remark lists all three kinds together.
                    If RulesUsedCond.Count > 0 Then
                        DeleteItemInt.Checked = False
                        For Each Rulecon In RulesUsedCond
                            remarkStr = remarkStr + "<font color=""darkblue"">Rule " + GetInfo.get_rule_Ordernumber(Rulecon.Rnumber).ToString + "</font><BR/>"
                        Next
                        ConCount = ConCount - 1
                        conhas = True
                        DeleteItemInt.Remark = remarkStr
                    End If
                    If ConditionTags.Count > 0 Then
                        DeleteItemInt.Checked = False
                        For Each Rulecon In ConditionTags
                            remarkStr = remarkStr + "<font color=""darkblue"">Condition " + CStr(GetInfo.get_condition_name(Rulecon.CCNumber)) + "</font><BR/>"
                        Next
                        ' conhas ensures that a row referenced in several ways lowers ConCount
                        ' only once.
                        If conhas = False Then

                            ConCount = ConCount - 1
                        End If
                        conhas = True
                        DeleteItemInt.Remark = remarkStr
                    End If
                    If ParametersUsed.Count > 0 Then  'Check if the condition is being used by any tags
                        DeleteItemInt.Checked = False
                        For Each Par In ParametersUsed
                            remarkStr = remarkStr + "<font color=""darkblue"">Tag " + GetInfo.GetTagName(Par.Pnumber) + "</font><BR/>"
                        Next
                        If conhas = False Then

                            ConCount = ConCount - 1
                        End If
                        conhas = True
                        DeleteItemInt.Remark = remarkStr
                    End If
                    ' Workflow references also disable the item. remarkStr is reset here, so
                    ' Remark then holds only the workflow lines.
                    If str21.Count > 0 Then
                        DeleteItemInt.Checked = False
                        DeleteItemInt.Enabled = False
                        remarkStr = ""
                        For Each req21 In str21
                            remarkStr = remarkStr + "<font color=""darkblue"">Workflow " + req21 + "</font><BR/>"
                        Next
                        If conhas = False Then

                            ConCount = ConCount - 1
                        End If
                        conhas = True
                        DeleteItemInt.Remark = remarkStr
                    End If
                    ' The blocking prefix is used when workflows reference the row; the softer
                    ' prefix is used when only rules, conditions or tags do.
                    If str21.Count > 0 Then
                        DeleteItemInt.Remark = "You may not delete this condition. Condition is being referenced by the following objects: <BR/>" + DeleteItemInt.Remark
                    ElseIf ParametersUsed.Count > 0 Or ConditionTags.Count > 0 Or RulesUsedCond.Count > 0 Then
                        DeleteItemInt.Remark = "Condition is being referenced by the following objects: <BR/>" + DeleteItemInt.Remark

                    End If

                    ItemsToDeleteList.Add(DeleteItemInt)
                Next
                Dim Deletel As New DeleteList
                ' The dialog returns the list, and only items still Checked afterwards are deleted
                ' below.
                ItemsToDeleteList = Deletel.LoadDialog("Delete Conditions", ItemsToDeleteList, ConCount, 0)

                For Each itemtoD In ItemsToDeleteList
                    If itemtoD.Checked = True Then


                        REM delete any parameters that need to be deleted
                        ParametersUsed = From Itemtosearch In MydashBoardDB.TBL_Parameters_Sources
                        Where Itemtosearch.Snumber = itemtoD.Index And Itemtosearch.Otype = 1

                        ' The queries are rebuilt for this item's Index because the earlier ones
                        ' were bound to the last row of the first loop.
                        RulesUsedCond = From Itemtosearch In MydashBoardDB.Rulescs Where Itemtosearch.Condition = itemtoD.Index

                        If RulesUsedCond.Count > 0 Then
                            For Each Item2 In RulesUsedCond
                                ' Rule numbers are collected without duplicates before their
                                ' Rulescs rows are queued for deletion, so they can be re-examined
                                ' after the submit.
                                If Not RulesToCheck.Contains(CInt(Item2.Rnumber)) Then
                                    RulesToCheck.Add(CInt(Item2.Rnumber))
                                End If

                            Next
                            MydashBoardDB.Rulescs.DeleteAllOnSubmit(RulesUsedCond)
                        End If
                        If ParametersUsed.Count > 0 Then
                            For Each Par2 In ParametersUsed
                                ' Parameter numbers are collected without duplicates for the same
                                ' follow-up check after the submit.
                                If Not ParametersToCheck.Contains(CInt(Par2.Pnumber)) Then
                                    ParametersToCheck.Add(CInt(Par2.Pnumber))
                                End If
                            Next
                            MydashBoardDB.TBL_Parameters_Sources.DeleteAllOnSubmit(ParametersUsed)
                        End If

                        ConditionTags = From Itemtosearch In MydashBoardDB.Conditions_Arrays
                                Where Itemtosearch.Object = itemtoD.Index And Itemtosearch.Type = 11
                        MydashBoardDB.Conditions_Arrays.DeleteAllOnSubmit(ConditionTags)

                        ' Single throws if no condition matches, or if more than one does. Because
                        ' SubmitChanges has not yet run, the Catch then leaves every pending
                        ' delete unwritten.
                        Dim ConditionTodelete2 = MydashBoardDB.Conditions.Single(Function(Itemtodelete) Itemtodelete.Number = itemtoD.Index)
                        MydashBoardDB.Conditions.DeleteOnSubmit(ConditionTodelete2)
                        ' Records that at least one condition was queued for deletion, which
                        ' controls the Server.LoadConditions call below.
                        decided = True
                    End If
                Next
                REM make sure the condition is no longer being used
                MydashBoardDB.SubmitChanges()
                ' Runs after the first submit, so a parameter whose last source row was just
                ' deleted finds none left and gets Status 1.
                For Each Pnumber In ParametersToCheck
                    Dim ConditionUsed As IEnumerable(Of TBL_Parameters_Source) = From Itemtosearch In MydashBoardDB.TBL_Parameters_Sources Where Itemtosearch.Pnumber = Pnumber
                    If ConditionUsed.Count = 0 Then
                        Dim Paramet As Parameter = MydashBoardDB.Parameters.Single(Function(Itemtosearch) Itemtosearch.pnumber = Pnumber)
                        Paramet.Status = 1
                    End If
                Next
                ' A rule whose last Rulescs row was deleted gets Drop1 set to 1.
                For Each rulen In RulesToCheck
                    Dim RuleRules As IEnumerable(Of Rulesc) = From Itemtosearch In MydashBoardDB.Rulescs Where Itemtosearch.Rnumber = rulen
                    If RuleRules.Count = 0 Then

                        Dim Parame As Rule = MydashBoardDB.Rules.Single(Function(Itemtosearch) Itemtosearch.Rnumber = rulen)
                        Parame.Drop1 = 1
                    End If

                Next
                ' This second submit writes only the flag changes; if it fails, the deletions from
                ' the first submit remain.
                MydashBoardDB.SubmitChanges()
                ' Selection is cleared before the reload so that no selected rows point at records
                ' that were removed.
                Me.ClearMultiSelection()
                ReloadData("")
                If decided Then
                    ' Only called when something was actually deleted; declining every item in the
                    ' dialog skips it.
                    Server.LoadConditions(ParentForm)
                End If

            End Using
        Catch

            ReloadData("")  '(this will force the grid to start over for accurate reflection of the database as well as start of from beginning precious configurations could have been previously altered and we only save one transaction at a time)
            'WRITE TO LOG
            writelog(2, "Condition delete error " + Err.Description)
            Exit Sub
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only the first selected row is edited, and with no selection the index throws, which
            ' the Catch handles.
            Dim SelectedIndex = GetSelectedRowsData()
            Dim ConditionEdit As New Conditions(CInt(SelectedIndex(0).GetCellData("Number")), True, 0)
            If ConditionEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReloadData("")
                ' After the reload, the selected rows are invalidated so that they repaint with
                ' the edited values.
                For Each selectedRow In GetSelectedRowsData()
                    selectedRow.InvalidateRow()
                Next
            End If
            ConditionEdit.Dispose()
        Catch
            ReloadData("")
            writelog(2, "Condition update error " + Err.Description)
        End Try
    End Sub

End Class
