' Shows the VB.NET rows of the compiled-assembly table in an editable grid, giving the base grid
' its table, key, sort column, search filter and column layout. Add and update open the Codes
' dialog and reload the grid once it returns OK. Delete first asks the workflow verifier which
' workflows reference each selected code, and locks those entries in the confirmation list. It
' then removes the entries left checked in one SubmitChanges call. Any failure in delete or update
' is logged and followed by a reload, so the grid shows the database state again.
Imports eyeShareDAL

Public Class VBNETCodesControl
    Inherits eyeShareGrid.Grid

#Region " Overriden abstract methods from Grid "
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(TBL_CompiledAssembly)
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "ID"
        End Get
    End Property
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "TBL_CompiledAssemblies"
        End Get
    End Property
    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "VB.NET"
        End Get
    End Property
    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "CodeName"
        End Get
    End Property
    ''' <summary>
    ''' Filter text handed to the base grid, so only rows whose type column equals VB.NET are listed
    ''' from the compiled-assembly table.
    ''' </summary>
    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            Return " type = 'VB.NET' "
        End Get
    End Property
    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "CodeName"
        End Get
    End Property
    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            Dim ActivityGridTopPanels As List(Of eyeShareGrid.IPanelClickedButton) = MyBase.TopPanels
            ActivityGridTopPanels.Add(New eyeShareGrid.GridCopyPanel(Me))
            Return ActivityGridTopPanels
        End Get
    End Property
    ''' <summary>
    ''' Adds a Copy entry to the single-row context menu, after the base items. It carries the copy
    ''' icon and is wired to HandleCopy.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim myitem As List(Of System.Windows.Forms.ToolStripItem) = MyBase.SingleRowMenuItems

            Dim itemCopy As ToolStripMenuItem = New ToolStripMenuItem("Copy", Nothing, AddressOf HandleCopy)
            itemCopy.Size = New System.Drawing.Size(100, 22)
            itemCopy.Image = My.Resources.copy_24.ToBitmap

            myitem.Add(itemCopy)

            Return myitem
        End Get
    End Property
    ''' <summary>
    ''' Cache for the column layout. It stays Nothing until ColumnsInfoList is first read, and every
    ''' later read returns this same list.
    ''' </summary>
    Private _ColumnsInfoList As List(Of eyeShareGrid.ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property
    ''' <summary>
    ''' Column names must match the table fields, because the delete and update handlers read cells
    ''' back as "ID" and "CodeName".
    ''' </summary>
    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)

        Dim List As List(Of eyeShareGrid.ColumnInfo) = New List(Of eyeShareGrid.ColumnInfo)

        List.Add(SetColumn("ID", "Number", GetType(Int32), 0, 0, False, False, False, False))
        List.Add(SetColumn("CodeName", "Name", GetType(String), 180, 2147483646, True, True, False, True))
        List.Add(SetColumn("CodeDescription", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))

        Return List
    End Function
    ''' <summary>
    ''' Passes every cell value back unchanged, for any column and row.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Return ColumnData
    End Function
#End Region
    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CodeDlg As Codes

        ' ID 0 with False opens the dialog for a new code, while HandleUpdate passes the selected
        ' ID and True.
        CodeDlg = New Codes(2, 0, False)

        If CodeDlg.ShowDialog(Me) = DialogResult.OK Then
            ReloadData("")
        End If
        ' Disposed explicitly because a form shown with ShowDialog is not disposed when it closes.
        CodeDlg.Dispose()
    End Sub
    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using DashboardDataContext As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()

                Dim ItemList As List(Of DeleteItem) = New List(Of DeleteItem)

                Dim ItemToAdd As DeleteItem = New DeleteItem
                ' Counts deletable selections. It rises for each row and drops again for each
                ' referenced code, so three selected codes with one in use give 2.
                Dim SelectedCount As Integer = 0

                For Each SelectedRow In GetSelectedRowsData()
                    Dim vbcode_id As Integer
                    SelectedCount += 1
                    vbcode_id = SelectedRow.GetCellData("ID")

                    Dim wf As New WorkflowVerifier.WorkflowVerifier(connectionstring)
                    Dim wf_list As New List(Of String)
                    ItemToAdd = New DeleteItem
                    ItemToAdd.Index = vbcode_id
                    ItemToAdd.Name = SelectedRow.GetCellData("CodeName")

                    ' Names of the workflows that reference this code. An empty list leaves the
                    ' item as constructed.
                    wf_list = wf.CanCodeBeDeleted(vbcode_id)

                    If wf_list.Count > 0 Then
                        ' A referenced code is unchecked and disabled, so the delete loop below
                        ' skips it unless the dialog checks it. Its remark lists each workflow:
                        ' workflows A and B give two dark-blue lines, each ended by <BR/>.
                        ItemToAdd.Checked = False
                        ItemToAdd.Enabled = False
                        ItemToAdd.WorkflowCount = wf_list.Count

                        Dim wf_string As String = ""
                        For Each wf_name In wf_list
                            wf_string = wf_string & "<font color=""darkblue"">" & wf_name & "</font><BR/>"
                        Next

                        ItemToAdd.Remark = "<font color=""darkred"">You may not delete this code. this code is being referenced by the following workflows: </font><BR/>" & wf_string

                        SelectedCount -= 1
                    End If

                    ItemList.Add(ItemToAdd)
                Next

                Dim DeleteList As DeleteList = New DeleteList
                ' The list returned by the dialog replaces ItemList, and only its Checked entries
                ' are deleted.
                ItemList = DeleteList.LoadDialog("Delete VB.NET Code", ItemList, SelectedCount, 0)

                For Each delitem As DeleteItem In ItemList
                    If delitem.Checked Then
                        Dim CompiledAssembly As TBL_CompiledAssembly
                        ' Single throws if the ID matches no row or several rows. The exception
                        ' skips SubmitChanges, so none of the queued deletions are written.
                        CompiledAssembly = (From Itemtodelete As TBL_CompiledAssembly In DashboardDataContext.TBL_CompiledAssemblies Where Itemtodelete.ID = delitem.Index).Single()

                        DashboardDataContext.TBL_CompiledAssemblies.DeleteOnSubmit(CompiledAssembly)
                    End If
                Next
                ' All deletions are committed together. The multi-selection is then cleared before
                ' the reload.
                DashboardDataContext.SubmitChanges()
                ClearMultiSelection()
                ReloadData("")
            End Using
        Catch
            ' On any error the grid is reloaded and Err.Description is logged.
            ReloadData("")
            writelog(2, "VBnet delete error " & Err.Description)
        End Try
    End Sub
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim VBCodeUpdateDlg As Codes
            Dim RowsCollection As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            ' Only the first selected row is edited. With no selection, indexing element 0 throws,
            ' and the Catch below reloads and logs.
            Dim Selectedrowcodeid = RowsCollection(0).GetCellData("ID")
            VBCodeUpdateDlg = New Codes(2, Selectedrowcodeid, True)
            If VBCodeUpdateDlg.ShowDialog(Me) = DialogResult.OK Then
                ReloadData("")
                ' After a successful edit and reload, InvalidateRow is called on each row that is
                ' still selected.
                For Each Row In GetSelectedRowsData()
                    Row.InvalidateRow()
                Next
            End If
            VBCodeUpdateDlg.Dispose()
        Catch
            ReloadData("")
            writelog(2, "VBnet update error " & Err.Description)
        End Try
    End Sub

End Class
