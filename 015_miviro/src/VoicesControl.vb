' Shows recordings from the wav-file table in an editable grid, giving the base grid its table,
' key, sort column and column layout. Add and update open the Voices dialog and reload the grid
' when it returns OK. Delete runs no dependency check: every selected recording goes into the
' confirmation list, and the entries left checked are removed in a single SubmitChanges call.
' Errors during delete or update are logged and followed by a reload.
Imports eyeShareDAL

Public Class VoicesControl
    Inherits eyeShareGrid.Grid

#Region " Overriden abstract methods from Grid "
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(TBL_Wavfile)
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "ID"
        End Get
    End Property
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "TBL_WavFile"
        End Get
    End Property
    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Recordings"
        End Get
    End Property
    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Name"
        End Get
    End Property

    ''' <summary>
    ''' Column layout cache. It is built on the first read of ColumnsInfoList and the same list is
    ''' returned afterwards.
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
    ''' The delete and update handlers read cells back by the names "ID" and "Name", so these names
    ''' must stay in step with them.
    ''' </summary>
    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)

        Dim List As List(Of eyeShareGrid.ColumnInfo) = New List(Of eyeShareGrid.ColumnInfo)

        List.Add(SetColumn("ID", "Number", GetType(Int32), 0, 0, False, False, False, False))
        List.Add(SetColumn("Name", "Name", GetType(String), 180, 2147483646, True, True, False, True))
        List.Add(SetColumn("Description", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))

        Return List
    End Function
    ''' <summary>
    ''' Returns each cell value unchanged, whatever the column or row.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Return ColumnData
    End Function
#End Region
    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim VoiceDlg As Voices

        ' ID 0 with False opens the dialog for a new recording, while HandleUpdate passes the
        ' selected ID and True.
        VoiceDlg = New Voices(0, False)

        If VoiceDlg.ShowDialog(Me) = DialogResult.OK Then
            ReloadData("")
        End If
        VoiceDlg.Dispose()
    End Sub
    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using DashboardDataContext As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
                Dim ItemList As List(Of DeleteItem) = New List(Of DeleteItem)

                Dim ItemToAdd As DeleteItem = New DeleteItem
                ' Nothing is ever subtracted here, so the count equals the number of selected
                ' rows: four selected give 4.
                Dim SelectedCount As Integer = 0

                For Each SelectedRow In GetSelectedRowsData()
                    Dim iD As Integer
                    Dim itemDependencies As List(Of String)

                    SelectedCount += 1

                    iD = SelectedRow.GetCellData("ID")
                    itemDependencies = New List(Of String)
                    ItemToAdd = New DeleteItem
                    ItemToAdd.Index = iD
                    ItemToAdd.Name = SelectedRow.GetCellData("Name")

                    ItemList.Add(ItemToAdd)
                Next

                Dim DeleteList As DeleteList = New DeleteList
                ' The returned list replaces ItemList, and only entries still Checked are deleted
                ' below.
                ItemList = DeleteList.LoadDialog("Delete Recording", ItemList, SelectedCount, 0)

                For Each delitem As DeleteItem In ItemList
                    If delitem.Checked Then
                        Dim Wav As TBL_Wavfile
                        ' Single throws when the ID matches no row or several rows. SubmitChanges
                        ' is then skipped and no queued deletion is written.
                        Wav = (From Itemtodelete As TBL_Wavfile In DashboardDataContext.TBL_Wavfiles Where Itemtodelete.ID = delitem.Index).Single()

                        DashboardDataContext.TBL_Wavfiles.DeleteOnSubmit(Wav)
                    End If
                Next
                ' Commits all deletions at once, then clears the selection before reloading.
                DashboardDataContext.SubmitChanges()
                ClearMultiSelection()
                ReloadData("")
            End Using
        Catch
            ' Any error reloads the grid and logs Err.Description.
            ReloadData("")
            writelog(2, "Recording delete error " & Err.Description)
        End Try
    End Sub
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim VoicesDlg As Voices
            Dim RowsCollection As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            ' Only the first selected row is edited. An empty selection throws on index 0 and is
            ' handled by the Catch.
            Dim Selectedrowcodeid = RowsCollection(0).GetCellData("ID")
            VoicesDlg = New Voices(Selectedrowcodeid, True)

            If VoicesDlg.ShowDialog(Me) = DialogResult.OK Then
                ReloadData("")
                ' Each row still selected after the reload gets InvalidateRow.
                For Each Row In GetSelectedRowsData()
                    Row.InvalidateRow()
                Next
            End If
            ' Explicit disposal is needed because a dialog shown with ShowDialog is not disposed
            ' on close.
            VoicesDlg.Dispose()
        Catch
            ReloadData("")
            writelog(2, "Recording update error " & Err.Description)
        End Try
    End Sub

End Class
