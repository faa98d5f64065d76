' Presents command records from TBL_Command in the shared Grid base, which reads the overridden
' properties to learn the table, the key column "Number", the sort column and the column layout.
' Adding and editing open the Commands dialog and reload the grid when it closes with OK. Deleting
' first asks the WorkflowVerifier and the module table whether each selected command is still
' referenced, then shows blocked commands as unselectable in a DeleteList dialog. Only the
' commands left checked are removed, in one SubmitChanges call. A failure in delete or update
' reloads the grid and writes a log entry instead of propagating.
Imports brilaVikDAL
Imports WorkflowVerifier
Imports brilaVikGrid


''' <summary>
''' Each override below supplies a fixed value or list that the Grid base uses to load, sort and
''' show the TBL_Commands table.
''' </summary>
Public Class CommandsControl
    Inherits Grid
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(TBL_Command)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Number"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "TBL_Commands"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Commands"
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

    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of IPanelClickedButton)
        Get
            ' The base list is extended rather than replaced, so the base panels stay and the copy
            ' panel is appended after them.
            Dim res As List(Of IPanelClickedButton) = MyBase.TopPanels
            res.Add(New GridCopyPanel(Me))
            Return res
        End Get
    End Property

    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim list As List(Of System.Windows.Forms.ToolStripItem) = MyBase.SingleRowMenuItems
            ' A new Copy item wired to HandleCopy is built on every read of this property and
            ' appended to the base items.
            Dim CopyItem As ToolStripMenuItem = New ToolStripMenuItem("Copy", Nothing, AddressOf HandleCopy)
            CopyItem.Size = New Size(100, 22)
            CopyItem.Image = My.Resources.copy_24.ToBitmap
            list.Add(CopyItem)
            Return list
        End Get
    End Property


    Private _ColumnsInfoList As List(Of ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of ColumnInfo)
        Get
            ' The column list is built on first access, and the same instance is returned
            ' afterwards.
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

    Private Function GetGridColumns() As List(Of ColumnInfo)
        Dim RList As List(Of ColumnInfo) = New List(Of ColumnInfo)
        ' "Number" matches PrimaryColumnName and is the cell that HandleDelete and HandleUpdate
        ' read from each selected row.
        RList.Add(SetColumn("Number", "Number", GetType(Integer), 0, 0, False, False, False, False))
        RList.Add(SetColumn("Name", "Name", GetType(String), 180, Integer.MaxValue - 1, True, True, False, True))
        RList.Add(SetColumn("Description", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        Return RList
    End Function


    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        ' Cell values are passed through unchanged.
        Return ColumnData
    End Function

    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Passing 0 opens the dialog for a new command, and the grid reloads only when the dialog
        ' returns OK.
        Using comm As Commands = New Commands(0, False)
            If comm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReloadData("")
            End If
        End Using

    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Using ade As brilaVikDAL.DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                Dim dres As DeleteList
                Dim List As New List(Of DeleteItem)
                Dim DeleteIt As DeleteItem
                DeleteIt = New DeleteItem
                ' comcount rises by one for each selected row and drops by one for each command
                ' found to be referenced, so it ends as the number of deletable commands handed to
                ' the dialog.
                Dim comcount As Integer = 0
                Dim wfv As WorkflowVerifier.WorkflowVerifier = New WorkflowVerifier.WorkflowVerifier(connectionstring)
                For Each Item As brilaVikGrid.MyDataRow In Me.GetSelectedRowsData
                    ' CanBeDeleted turns True once a row is found to be referenced, so a command
                    ' blocked by both modules and workflows lowers comcount only once. For
                    ' example, three selected rows with one blocked both ways give comcount 2.
                    Dim CanBeDeleted As Boolean = False


                    comcount += 1


                    Dim IDtoDelete As Integer = Item.GetCellData("Number")
                    Dim Workflowdeninglist As List(Of String) = New List(Of String)
                    DeleteIt = New DeleteItem
                    DeleteIt.Index = IDtoDelete
                    DeleteIt.Name = CType(Item.GetCellData("Name"), String)
                    Dim phrase As String = ""
                    ' A module references this command when its Voicespeed holds the command
                    ' number, its Mtype is LinkToInformationRecording and its Voicerepeat is
                    ' MainInformation.
                    Dim elist As IEnumerable(Of brilaVikDAL.Module) = From Itemtosearch In ade.Modules Where Itemtosearch.Voicespeed = DeleteIt.Index And Itemtosearch.Mtype = Mte.LinkToInformationRecording And Itemtosearch.Voicerepeat = ModuleVoiceContainer.MainInformation
                    Workflowdeninglist = wfv.CanCommandBeDeleted(IDtoDelete)
                    If elist.Count > 0 Then
                        DeleteIt.Checked = False
                        DeleteIt.Enabled = False

                        For Each cont As brilaVikDAL.Module In elist
                            ' Single throws unless exactly one module matches Mnumber, and the
                            ' exception lands in the outer Catch, which logs and reloads without
                            ' saving anything.
                            Dim modul As brilaVikDAL.Module = (From Itemtosearch In ade.Modules Where Itemtosearch.Mnumber = cont.Mnumber).Single
                            phrase &= "<font color=""darkblue"">" & "Module " & modul.Mname & "</font><BR/>"
                        Next
                        If Not CanBeDeleted Then
                            comcount -= 1
                        End If
                        CanBeDeleted = True
                        DeleteIt.Remark = phrase
                    End If

                    If Workflowdeninglist.Count > 0 Then
                        DeleteIt.Checked = False
                        DeleteIt.Enabled = False
                        DeleteIt.WorkflowCount = Workflowdeninglist.Count
                        Dim Msg As String = ""
                        For Each line As String In Workflowdeninglist
                            Msg &= "<font color=""darkblue"">" & line & "</font><BR/>"
                        Next
                        ' When workflows also reference the command, this replaces the module list
                        ' built above, so only the workflows are listed.
                        DeleteIt.Remark = Msg
                        If Not CanBeDeleted Then
                            comcount -= 1
                        End If
                        CanBeDeleted = True
                    End If


                    ' Workflow references take precedence over module references in the remark
                    ' heading.
                    If Workflowdeninglist.Count > 0 Then
                        DeleteIt.Remark = "You may not delete this command. This command is being referenced by the following workflows: <BR/>" & DeleteIt.Remark
                    ElseIf elist.Count > 0 Then
                        DeleteIt.Remark = "You may not delete this command. This command is being referenced by the following SMS Modules: <BR/>" & DeleteIt.Remark
                    End If

                    List.Add(DeleteIt)
                Next
                dres = New DeleteList
                ' The dialog returns the list with the user's choices, and only items still
                ' checked are deleted below.
                List = dres.LoadDialog("Delete Commands", List, comcount, 0)
                For Each item As DeleteItem In List
                    If item.Checked Then
                        Dim Task As TBL_Command
                        ' Every deletion is queued before SubmitChanges, so an exception in this
                        ' loop leaves the table unchanged.
                        Task = (From Itemtodelete In ade.TBL_Commands Where Itemtodelete.Number = item.Index).Single
                        ade.TBL_Commands.DeleteOnSubmit(Task)
                    End If
                Next
                ade.SubmitChanges()
                ' The selection is cleared and the grid reloaded so the deleted rows drop out of
                ' view.
                ClearMultiSelection()
                ReloadData("")
            End Using
        Catch
            ReloadData("")
            writelog(2, "Command delete error " & Err.Description)
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim rows As List(Of MyDataRow) = GetSelectedRowsData()

            ' Only the first selected row is edited, and True opens the dialog on that existing
            ' command. With no selection rows(0) throws, and the Catch reloads and logs.
            Using com As Commands = New Commands(CInt(rows(0).GetCellData("Number")), True)
                If com.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.ReloadData("")

                    ' The selected rows are repainted after the reload so the edited values show.
                    For Each row As MyDataRow In Me.GetSelectedRowsData()
                        row.InvalidateRow()
                    Next
                End If
            End Using
        Catch
            ReloadData("")
            writelog(2, "Command update error " & Err.Description)
        End Try
    End Sub


    Public Sub New()
        InitializeComponent()

    End Sub
End Class
