' Shows the web-service table in an editable grid, giving the base grid its table, key, sort and
' name columns and its column layout. Add and update open the WebServices dialog and reload the
' grid when it returns OK. Delete first asks the workflow verifier which workflows use each
' selected service, and locks those entries in the confirmation list. It then removes the entries
' left checked in one SubmitChanges call. Failures in delete or update are logged and followed by
' a reload, so the grid shows the stored data again.
Imports eyeShareDAL

Public Class WebServicesControl
    Inherits eyeShareGrid.Grid

#Region " Overriden abstract methods from Grid "
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(TBL_WebService)
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "ID"
        End Get
    End Property
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "TBL_WebServices"
        End Get
    End Property
    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Web Services"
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
    ''' Takes the base grid's top panels and appends a copy panel bound to this grid.
    ''' </summary>
    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            Dim ActivityGridTopPanels As List(Of eyeShareGrid.IPanelClickedButton) = MyBase.TopPanels
            ActivityGridTopPanels.Add(New eyeShareGrid.GridCopyPanel(Me))
            Return ActivityGridTopPanels
        End Get
    End Property
    ''' <summary>
    ''' Adds a Copy item with the copy icon to the single-row context menu, wired to HandleCopy.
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
    ''' Holds the column layout once built. It is Nothing until ColumnsInfoList is first read.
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
    ''' The handlers below read cells by "ID" and "Name", so these column names must match them and
    ''' the table fields.
    ''' </summary>
    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)

        Dim List As List(Of eyeShareGrid.ColumnInfo) = New List(Of eyeShareGrid.ColumnInfo)

        List.Add(SetColumn("ID", "Number", GetType(Int32), 0, 0, False, False, False, False))
        List.Add(SetColumn("Name", "Name", GetType(String), 180, 2147483646, True, True, False, True))
        List.Add(SetColumn("Description", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))

        Return List
    End Function
    ''' <summary>
    ''' Every cell value is returned as given, for any column and row.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Return ColumnData
    End Function
#End Region
    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim WebServiceDlg As WebServices

        ' ID 0 with False opens the dialog to create a service, while HandleUpdate passes the
        ' selected ID and True.
        WebServiceDlg = New WebServices(0, False)

        If WebServiceDlg.ShowDialog(Me) = DialogResult.OK Then
            ReloadData("")
        End If
        WebServiceDlg.Dispose()
    End Sub
    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using DashboardDataContext As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()

                Dim ItemList As List(Of DeleteItem) = New List(Of DeleteItem)

                Dim ItemToAdd As DeleteItem = New DeleteItem
                ' Counts deletable selections. It rises per row and falls per referenced service,
                ' so five selected with two in use give 3.
                Dim SelectedCount As Integer = 0

                For Each SelectedRow In GetSelectedRowsData()
                    Dim webServiceid As Integer
                    SelectedCount += 1

                    webServiceid = SelectedRow.GetCellData("ID")
                    Dim itemDependencies As List(Of String)
                    itemDependencies = New List(Of String)
                    ItemToAdd = New DeleteItem
                    ItemToAdd.Index = webServiceid
                    ItemToAdd.Name = SelectedRow.GetCellData("Name")
                    Dim wf As New WorkflowVerifier.WorkflowVerifier(connectionstring)
                    Dim wf_list As New List(Of String)
                    ' Names of the workflows that reference this service. An empty list leaves the
                    ' item as constructed and deletable.
                    wf_list = wf.CanExternalServiceBeDeleted(webServiceid)

                    If wf_list.Count > 0 Then
                        ' A referenced service is unchecked and disabled, so the delete loop skips
                        ' it unless the dialog checks it. Its remark lists each workflow name on
                        ' its own dark-blue line ended by <BR/>.
                        ItemToAdd.Checked = False
                        ItemToAdd.Enabled = False
                        ItemToAdd.WorkflowCount = wf_list.Count

                        Dim wf_string As String = ""
                        For Each wf_name In wf_list
                            wf_string = wf_string & "<font color=""darkblue"">" & wf_name & "</font><BR/>"
                        Next

                        ItemToAdd.Remark = "<font color=""darkred"">You may not delete this web service. this web service is being referenced by the following workflows: </font><BR/>" & wf_string

                        SelectedCount -= 1
                    End If

                    ItemList.Add(ItemToAdd)
                Next

                Dim DeleteList As DeleteList = New DeleteList
                ' Only entries of the returned list that are still Checked are deleted below.
                ItemList = DeleteList.LoadDialog("Delete Wev Services", ItemList, SelectedCount, 0)

                For Each delitem As DeleteItem In ItemList
                    If delitem.Checked Then
                        Dim WebService As TBL_WebService
                        ' Single throws if the ID matches no row or several rows. SubmitChanges is
                        ' then skipped, so no queued deletion reaches the database.
                        WebService = (From Itemtodelete As TBL_WebService In DashboardDataContext.TBL_WebServices Where Itemtodelete.ID = delitem.Index).Single()
                        DashboardDataContext.TBL_WebServices.DeleteOnSubmit(WebService)
                    End If
                Next
                ' All deletions are committed in this one call. The multi-selection is cleared
                ' before the reload.
                DashboardDataContext.SubmitChanges()
                ClearMultiSelection()
                ReloadData("")
            End Using
        Catch
            ' On any failure the grid is reloaded and Err.Description is logged.
            ReloadData("")
            writelog(2, "Web service delete error " & Err.Description)
        End Try
    End Sub
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim WebServiceUpdateDlg As WebServices
            Dim RowsCollection As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            ' Only the first selected row is edited. If nothing is selected, index 0 throws and
            ' the Catch reloads and logs.
            Dim Selectedrowcodeid = RowsCollection(0).GetCellData("ID")
            WebServiceUpdateDlg = New WebServices(Selectedrowcodeid, True)

            If WebServiceUpdateDlg.ShowDialog(Me) = DialogResult.OK Then
                ReloadData("")
                ' After the reload, InvalidateRow is called on every row that is still selected.
                For Each Row In GetSelectedRowsData()
                    Row.InvalidateRow()
                Next
            End If
            ' Disposed here because a form shown with ShowDialog is not disposed when it closes.
            WebServiceUpdateDlg.Dispose()
        Catch
            ReloadData("")
            writelog(2, "Web service update error " & Err.Description)
        End Try
    End Sub

End Class
