' Shows the rows of the "Rules" table as a grid of Rule entities, and lets the user add, edit,
' copy, delete, enable and disable rules. The overridden properties give the base Grid its key
' column, its sort column and its columns. The menu properties wire each menu item to a handler
' here. Each data handler opens a DashboardDataAccessContext, finds Rule entities by Rnumber with
' Single(), submits once, then calls ReloadData(""). On any exception a handler reloads the grid
' and writes a level-2 log entry. ContextMenuStrip1_ItemAdded then turns each item on or off from
' the current selection.
Imports eyeShareGrid
Imports eyeShareDAL

Public Class RulesControl
    Inherits Grid
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(Rule)
        End Get
    End Property

    ''' <summary>
    ''' Key column: the handlers read this cell from each selected row and match it against
    ''' Rule.Rnumber.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Rnumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Rules"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Action Rules"
        End Get
    End Property

    ''' <summary>
    ''' Sorting and ordering both use the rule order value, shown as the "Order" column. HandleCopy
    ''' sets this value on new copies so that they sort last.
    ''' </summary>
    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Ronumber"
        End Get
    End Property

    Protected Overrides ReadOnly Property ColumnToOrderBy() As String
        Get
            Return "Ronumber"
        End Get
    End Property

    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "Rname"
        End Get
    End Property

    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            ' Appends Copy, Move Down, Move Up, Enable and Disable to the base single-row items.
            ' ContextMenuStrip1_ItemAdded finds these items by their Text, so changing a caption
            ' here also changes how that item gets enabled.
            Dim L As List(Of ToolStripItem) = MyBase.SingleRowMenuItems
            Dim Copy As New ToolStripMenuItem("Copy", Nothing, New EventHandler(AddressOf HandleCopy))
            Copy.Size = New Size(100, 22)
            Copy.Image = My.Resources.copy_24.ToBitmap()
            L.Add(Copy)
            Dim MoveDown As New ToolStripMenuItem("Move Down", Nothing, New EventHandler(AddressOf HandleMoveDown))
            MoveDown.Size = New Size(100, 22)
            MoveDown.Image = My.Resources.MoveDown.ToBitmap
            L.Add(MoveDown)
            Dim MoveUp As New ToolStripMenuItem("Move Up", Nothing, New EventHandler(AddressOf HandleMoveUp))
            MoveUp.Size = New Size(100, 22)
            MoveUp.Image = My.Resources.MoveUp.ToBitmap
            L.Add(MoveUp)
            Dim Enable As New ToolStripMenuItem("Enable", Nothing, New EventHandler(AddressOf HandleEnabled))
            Enable.Size = New Size(100, 22)
            Enable.Image = My.Resources.ok_24.ToBitmap
            L.Add(Enable)
            Dim Disable As New ToolStripMenuItem("Disable", Nothing, New EventHandler(AddressOf HandleDisable))
            Disable.Size = New Size(100, 22)
            Disable.Image = My.Resources.close_1_24.ToBitmap
            L.Add(Disable)
            Return L
        End Get
    End Property

    Public Overrides ReadOnly Property MultiRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            ' Starts from an empty list instead of the base items, so a multi-row selection offers
            ' only Delete, Enable and Disable.
            Dim L As List(Of ToolStripItem) = New List(Of ToolStripItem)
            Dim Delete As New ToolStripMenuItem("Delete", Nothing, New EventHandler(AddressOf OnHandleDelete))
            Delete.Size = New Size(100, 22)
            Delete.Image = My.Resources.Delete24.ToBitmap
            L.Add(Delete)
            Dim Enable As New ToolStripMenuItem("Enable", Nothing, New EventHandler(AddressOf HandleEnabled))
            Enable.Size = New Size(100, 22)
            Enable.Image = My.Resources.ok_24.ToBitmap
            L.Add(Enable)
            Dim Disable As New ToolStripMenuItem("Disable", Nothing, New EventHandler(AddressOf HandleDisable))
            Disable.Size = New Size(100, 22)
            Disable.Image = My.Resources.close_1_24.ToBitmap
            L.Add(Disable)
            Return L
        End Get
    End Property
    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            Dim L As List(Of IPanelClickedButton) = MyBase.TopPanels
            L.Add(New GridCopyPanel(Me))
            L.Add(New GridColumnOrderPanel(Me))
            Return L
        End Get
    End Property
    ''' <summary>
    ''' Filled on the first read of ColumnsInfoList and reused after that, so GetGridColumns runs
    ''' once per control instance.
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
    ''' <summary>
    ''' The order of these entries fixes the column indexes, with LastRule at index 5, which
    ''' CheckColumn matches by number. Rnumber and Enabled get zero for both numeric arguments, yet
    ''' the handlers still read both from row data.
    ''' </summary>
    Private Function GetGridColumns() As List(Of ColumnInfo)
        Dim L As List(Of ColumnInfo) = New List(Of ColumnInfo)
        L.Add(SetColumn("Rnumber", "Number", GetType(System.Int32), 0, 0, False, False, False, False))
        L.Add(SetColumn("Enabled", "Enabled", GetType(System.Int32), 0, 0, False, False, False, False))
        L.Add(SetColumn("RONumber", "Order", GetType(System.Int32), 50, 50, True, False, False, False))
        L.Add(SetColumn("RName", "Name", GetType(System.String), 180, 2147483646, True, False, True, False))
        L.Add(SetColumn("RDescp", "Description", GetType(System.String), 200, Int32.MaxValue, True, False, True, False))
        L.Add(SetColumn("LastRule", "Terminating", GetType(System.Drawing.Bitmap), 100, 100, False, True, True, False))
        Return L
    End Function

    ''' <summary>
    ''' Called with each cell's column index and raw value. Every column except LastRule is returned
    ''' unchanged.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Select Case ColumnIndex
            ' Index 5 is LastRule. Colouring the whole row here means each repaint of this cell
            ' recolours the row from its current Enabled value.
            Case 5
                ' Only Enabled = 1 gives black text; 0 or any other value gives dark gray.
                If Me.GetCellValue(RowIndex, "Enabled") = 1 Then
                    RowColor(RowIndex, Color.Black)
                Else
                    RowColor(RowIndex, Color.DarkGray)
                End If

                ' A value of 1 gives the image tagged "Terminate"; 0 and every other value give
                ' the image tagged "Forward". For example, LastRule = 1 with Enabled = 0 draws a
                ' gray row with the terminate image.
                Select Case ColumnData
                    Case 1
                        Dim B As Bitmap = My.Resources.Terminate.ToBitmap
                        B.Tag = "Terminate"
                        Return B
                    Case 0
                        Dim B As Bitmap = My.Resources.Clear24ico.ToBitmap
                        B.Tag = "Forward"
                        Return B
                    Case Else
                        Dim B As Bitmap = My.Resources.Clear24ico.ToBitmap
                        B.Tag = "Forward"
                        Return B
                End Select
            Case Else
                Return ColumnData
        End Select

    End Function


    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The dialog is shown modally with this control as owner. The grid reloads only on OK, and
        ' the dialog is disposed in both cases.
        Dim R As New Rules(0, False)

        If R.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ReloadData("")


        End If
        R.Dispose()
    End Sub

    ''' <summary>
    ''' Collects the Rnumber and RName of each selected row and passes them to a DeleteList dialog.
    ''' The rule is deleted only for items that come back Checked.
    ''' </summary>
    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using DataCntx As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                Dim flUpdated As Boolean = False
                Dim DeleteList As List(Of DeleteItem) = New List(Of DeleteItem)
                Dim ItemToDelete As DeleteItem = New DeleteItem()

                Dim cnt As Integer = 0

                For Each Row As eyeShareGrid.MyDataRow In Me.GetSelectedRowsData()
                    cnt += 1
                    Dim Index As Integer = CType(Row.GetCellData("Rnumber"), Integer)
                    ItemToDelete = New DeleteItem()
                    ItemToDelete.Index = Index
                    ItemToDelete.Name = CType(Row.GetCellData("RName"), String)
                    DeleteList.Add(ItemToDelete)
                Next
                Dim oDialog As New DeleteList()
                DeleteList = oDialog.LoadDialog("Delete Rules", DeleteList, cnt, 0)
                For Each ItemToDelete In DeleteList
                    If ItemToDelete.Checked Then

                        ' Single() throws if no Rule, or more than one, has this Rnumber. In that
                        ' case the Catch path runs before SubmitChanges, so no deletion from this
                        ' call is submitted.
                        Dim RuleToDelete As Rule = (From Row In DataCntx.Rules Where Row.Rnumber = ItemToDelete.Index).Single()
                        DataCntx.Rules.DeleteOnSubmit(RuleToDelete)
                    End If
                    ' Set for every item the dialog returns, checked or not, so Server.LoadRules
                    ' runs whenever that list is non-empty.
                    flUpdated = True
                Next
                ' All checked deletions go in one submit after the loop.
                DataCntx.SubmitChanges()
                Me.ClearMultiSelection()
                ReloadData("")
                If flUpdated Then Server.LoadRules(Me.ParentForm)
            End Using
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Rule delete error " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Edits only the first selected row. With no selection, SelectedRows(0) throws and the Catch
    ''' path reloads and logs. Unlike HandleAdd, the dialog is shown without an owner.
    ''' </summary>
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim SelectedRows As List(Of MyDataRow) = Me.GetSelectedRowsData()
            Dim R As New Rules(SelectedRows(0).GetCellData("Rnumber"), True)
            If R.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ReloadData("")
                ' Rows are invalidated after the reload so that they repaint, and CheckColumn
                ' recolours them.
                For Each Row As eyeShareGrid.MyDataRow In Me.GetSelectedRowsData()
                    Row.InvalidateRow()
                Next
            End If
            R.Dispose()
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Rule update error " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' The base copy returns an index, which is used as the new rule's Rnumber. That rule's order
    ''' is then set one past the last one, for example 8 when GetRuleOrderLastNumber returns 7. If
    ''' an exception is caught, the function ends without a Return and gives 0.
    ''' </summary>
    Protected Overrides Function HandleCopy(ByVal sender As Object, ByVal e As System.EventArgs) As Integer
        Try
            Dim index As Integer = MyBase.HandleCopy(sender, e)
            Using DataCntx As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                Dim Itemtosearch As Rule = (From Row In DataCntx.Rules Where Row.Rnumber = index).Single()
                Itemtosearch.Ronumber = GetInfo.GetRuleOrderLastNumber() + 1
                DataCntx.SubmitChanges()
                ReloadData("")
                Return index
            End Using
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Rule copy error " & Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Has no parameters, yet is bound with AddressOf to an EventHandler; Visual Basic's relaxed
    ''' delegate conversion allows this. Each selected rule is set to Enabled = 0 in one submit,
    ''' then the grid reloads and the selected rows repaint gray through CheckColumn.
    ''' </summary>
    Protected Sub HandleDisable()
        Try
            Using DataCntx As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                Dim Lst As List(Of MyDataRow) = Me.GetSelectedRowsData()
                For Each TmpRow As MyDataRow In Lst
                    Dim index As Integer = TmpRow.GetCellData("Rnumber")
                    Dim Itemtosearch As Rule = (From Row In DataCntx.Rules Where Row.Rnumber = index).Single()
                    Itemtosearch.Enabled = 0
                Next
                DataCntx.SubmitChanges()
                ReloadData("")
                For Each Row As eyeShareGrid.MyDataRow In Me.GetSelectedRowsData()
                    Row.InvalidateRow()
                Next
            End Using
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Rule disalbe error " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Same as HandleDisable but sets Enabled = 1. Here the rows are invalidated before ReloadData
    ''' instead of after.
    ''' </summary>
    Protected Sub HandleEnabled()
        Try
            Using DataCntx As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                Dim Lst As List(Of MyDataRow) = Me.GetSelectedRowsData()
                For Each TmpRow As MyDataRow In Lst
                    Dim index As Integer = TmpRow.GetCellData("Rnumber")
                    Dim Itemtosearch As Rule = (From Row In DataCntx.Rules Where Row.Rnumber = index).Single()
                    Itemtosearch.Enabled = 1
                Next
                DataCntx.SubmitChanges()
                For Each Row As eyeShareGrid.MyDataRow In Me.GetSelectedRowsData()
                    Row.InvalidateRow()
                Next
                ReloadData("")
            End Using
        Catch
            ReloadData("")
            Public_Subs.writelog(2, "Rule enable error " & Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Runs for each item added to the context menu. The four state-dependent items start disabled
    ''' and are turned on again only when the selection allows it. Items with other texts, such as
    ''' Copy and Delete, are left as they are.
    ''' </summary>
    Protected Overrides Sub ContextMenuStrip1_ItemAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
        Try

            If e.Item.Text = "Enable" Then
                e.Item.Enabled = False
            End If

            If e.Item.Text = "Disable" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "Move Up" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "Move Down" Then
                e.Item.Enabled = False
            End If

            Dim SelectedRows As List(Of MyDataRow) = Me.GetSelectedRowsData()
            ' With one selected row, Move Up needs a row index above 0 and Move Down needs an
            ' index below TotalRowsCount - 1. For example, with 5 rows and index 4 selected, only
            ' Move Up turns on. Of Enable and Disable, only the one that changes the current state
            ' is offered.
            If SelectedRows.Count = 1 Then
                Dim EnabledStatus As Integer = SelectedRows(0).GetCellData("Enabled")
                If SelectedRows(0).GetRowIndex > 0 Then
                    If e.Item.Text = "Move Up" Then e.Item.Enabled = True
                End If
                If SelectedRows(0).GetRowIndex < (Me.TotalRowsCount - 1) Then
                    If e.Item.Text = "Move Down" Then e.Item.Enabled = True
                End If
                If EnabledStatus = 1 Then
                    If e.Item.Text = "Disable" Then e.Item.Enabled = True
                Else
                    If e.Item.Text = "Enable" Then e.Item.Enabled = True
                End If
            Else
                ' With zero or several rows selected, Enable and Disable are both offered, because
                ' the selected rules may be in mixed states.
                If e.Item.Text = "Enable" Then e.Item.Enabled = True
                If e.Item.Text = "Disable" Then e.Item.Enabled = True
            End If
        Catch
            Public_Subs.writelog(2, "Rule context menu opening error " & Err.Description)
        End Try
    End Sub
End Class
