' A grid lists the TBL_CompiledAssemblies records whose type is 'C#', and the overrides give it
' the table, key, sort column and column layout. A copy panel and a right-click Copy item are
' added on top of the base grid's panels and menu. Add and update open the Codes dialog and reload
' the grid only when it returns OK. Delete first asks WorkflowVerifier whether each selected code
' is still used, shows the results in a DeleteList dialog, and removes only the rows left checked,
' all in one SubmitChanges.
Imports System.Data.Linq
Imports brilaVikGrid
Imports brilaVikDAL

Public Class CSharpCodeControl
#Region "Grid Properties"
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As Type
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
            Return "C#.NET"
        End Get
    End Property
    Public Overrides ReadOnly Property ColumnToSortBy() As String

        Get
            Return "CodeName"
        End Get
    End Property
    Protected Overrides ReadOnly Property InitialSearchQuery() As String

        Get
            ' The base grid uses this as its starting filter, so rows of any other type never
            ' appear.
            Return " type = 'C#' "
        End Get
    End Property
    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "CodeName"
        End Get
    End Property
    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of brilaVikGrid.IPanelClickedButton)
        Get
            ' The base panels come first in the list and the copy panel is appended after them.
            Dim t As List(Of IPanelClickedButton) = MyBase.TopPanels

            t.Add(New GridCopyPanel(Me))

            Return t
        End Get
    End Property

#End Region


#Region "Right Click"
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim q As List(Of ToolStripItem) = MyBase.SingleRowMenuItems

            ' The menu item calls HandleCopy when clicked; the size and icon only affect how it
            ' looks.
            Dim copyItem As ToolStripMenuItem = New ToolStripMenuItem("Copy", Nothing, AddressOf HandleCopy)
            copyItem.Size = New Size(100, 22)
            copyItem.Image = My.Resources.copy_24.ToBitmap()

            q.Add(copyItem)

            Return q
        End Get
    End Property
#End Region

    Public Overrides ReadOnly Property ColumnsInfoList() As List(Of ColumnInfo)
        Get
            ' The column list is built on first access and then cached for the life of this
            ' control.
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

    Private _ColumnsInfoList As List(Of ColumnInfo) = Nothing
    Private Function GetGridColumns() As List(Of ColumnInfo)

        Dim t As List(Of ColumnInfo) = New List(Of ColumnInfo)
        t.Add(SetColumn("ID", "Number", GetType(Integer), 0, 0, False, False, False, False))

        t.Add(SetColumn("CodeName", "Name", GetType(String), 180, 2147483646, True, True, False, True))
        t.Add(SetColumn("CodeDescription", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        Return t
    End Function
    Public Overrides Function CheckColumn(ColumnIndex As Integer, ColumnData As Object, RowIndex As Integer) As Object
        ' Cell data is passed through unchanged, so no column is reformatted.
        Return ColumnData
    End Function

    Protected Overrides Sub HandleAdd(sender As Object, e As EventArgs)
        ' The dialog is disposed on exit, and a cancel leaves the grid as it was without a reload.
        Using x As New Codes(1, 0, False)

            If x.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReloadData("")
            End If
        End Using
    End Sub

    Protected Overrides Sub HandleDelete(sender As Object, e As EventArgs)
        Try
            Using dc As brilaVikDAL.DashboardDataAccessContext = brilaVikDAL.DashboardDataProvider.GetDashBoardData

                Dim dl As New List(Of DeleteItem)
                Dim d As New DeleteItem
                ' This counts the rows that can really be deleted. For example, with 3 rows
                ' selected and 1 still used by a workflow, it ends at 2, and that value goes to
                ' the dialog.
                Dim selectedcount As Integer = 0
                Dim wv As New WorkflowVerifier.WorkflowVerifier(Public_Subs.connectionstring)


                For Each row As MyDataRow In GetSelectedRowsData()
                    selectedcount += 1
                    Dim index As Integer = row.GetCellData("ID")
                    Dim workflowlist As New List(Of String)
                    d = New DeleteItem()
                    d.Index = index
                    d.Name = row.GetCellData("CodeName")
                    ' A non-empty list of workflow names blocks the delete, so that item is
                    ' unchecked and disabled.
                    workflowlist = wv.CanCodeBeDeleted(index)
                    If workflowlist.Count > 0 Then
                        d.Checked = False
                        d.Enabled = False
                        d.WorkflowCount = workflowlist.Count
                        Dim s As String = ""
                        For Each w As String In workflowlist
                            ' Each workflow name becomes its own HTML line in the remark shown in
                            ' the dialog.
                            s &= "<font color=""darkblue"">" & w & "</font><BR/>"
                        Next
                        d.Remark = "<font color=""darkred"">You may not delete this code. this code is being referenced by the following workflows: </font><BR/>" & s
                        selectedcount -= 1
                    End If
                    ' Blocked items are still added so the dialog can show why they stay.
                    dl.Add(d)
                Next

                Dim deletedlg As New DeleteList


                ' The dialog returns the list, and only the items still checked in it are deleted.
                dl = deletedlg.LoadDialog("Delete C#.NET Code", dl, selectedcount, 0)
                For Each item As DeleteItem In dl
                    If item.Checked Then
                        ' Single throws if the record is already gone; the catch then logs it, and
                        ' nothing from this pass is submitted.
                        Dim itemtodelete As TBL_CompiledAssembly = (From ca As TBL_CompiledAssembly In dc.TBL_CompiledAssemblies Where ca.ID = item.Index).Single()
                        dc.TBL_CompiledAssemblies.DeleteOnSubmit(itemtodelete)

                    End If
                Next
                ' All the queued deletes are sent in one call, so a failure reaches the catch
                ' block before any reload.
                dc.SubmitChanges()

                ' The selection is cleared because the rows it pointed to no longer exist.
                ClearMultiSelection()
                ReloadData("")
            End Using
        Catch
            ' The reload keeps the grid in line with the database even after a failed delete.
            ReloadData("")
            writelog(ErrLvl.Err, "Csharp delete error " & Err.Description)
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(sender As Object, e As EventArgs)
        Try

            Dim rows = GetSelectedRowsData()

            ' Only the first selected row is edited. With nothing selected, rows(0) throws, and
            ' the catch below logs the error.
            Using up As New Codes(1, rows(0).GetCellData("ID"), True)

                If up.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    ReloadData("")

                    ' After the reload, the rows now selected are fetched again and repainted so
                    ' the edited values show.
                    For Each row As MyDataRow In GetSelectedRowsData()
                        row.InvalidateRow()
                    Next

                End If
            End Using

        Catch

            ReloadData("")

            writelog(ErrLvl.Err, "Csharp update error " & Err.Description)

        End Try
    End Sub

End Class
