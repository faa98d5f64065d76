' Presents the Users_Groups table as a grid of groups, keyed by Ugnumber and sorted by Ugname, and
' handles its add, edit, copy and delete commands. The base Grid reads the overridden properties
' to find the connection, table and columns, and calls the Handle methods from its menus. Add and
' edit open a UsersGroups dialog and reload the grid only when it returns OK. Delete first asks a
' WorkflowVerifier which groups are still used by workflows. It then shows a DeleteList dialog
' with those groups locked and removes only the rows left checked. After each change the grid
' reloads and the users-and-groups names are reloaded through Server.
Imports System.Collections.Generic
Imports eyeShareGrid
Imports eyeShareDAL
Imports System.Linq.Expressions
Imports WorkflowVerifier
Imports System.Windows.Forms
Public Class UsersGroupsControl
    Inherits eyeShareGrid.Grid

#Region "Constant Properties"


    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return Public_Subs.connectionstring
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(Users_Group)
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Ugnumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Users_Groups"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Users Groups"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Ugname"
        End Get
    End Property
    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "Ugname"
        End Get
    End Property

    ''' <summary>
    ''' Extends the base panel list rather than replacing it, so the inherited panels stay and a
    ''' copy panel bound to this grid is added after them.
    ''' </summary>
    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            Dim Panels As List(Of IPanelClickedButton)
            Panels = MyBase.TopPanels
            Panels.Add(New GridCopyPanel(Me))
            Return Panels
        End Get
    End Property

#End Region
#Region "Menu Items"
    ''' <summary>
    ''' The single-row context menu follows the same pattern: the base items are kept and a Copy
    ''' item wired to HandleCopy is appended at the end.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim Items As List(Of ToolStripItem)
            Items = MyBase.SingleRowMenuItems
            Dim CopyItem As New ToolStripMenuItem("Copy", Nothing, AddressOf HandleCopy)
            CopyItem.Size = New System.Drawing.Size(100, 22)
            CopyItem.Image = My.Resources.copy_24.ToBitmap
            Items.Add(CopyItem)
            Return Items
        End Get
    End Property

#End Region

#Region "Data"


    ''' <summary>
    ''' Column definitions are built on first read and then reused for the life of the control, so
    ''' GetGridColumns runs at most once per instance.
    ''' </summary>
    Private _ColumnsInfoList As List(Of ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As List(Of ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If

            Return _ColumnsInfoList
        End Get
    End Property

    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)
        Dim list As New List(Of ColumnInfo)

        list.Add(SetColumn("Ugnumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        list.Add(SetColumn("Ugname", "Name", GetType(String), 80, 2147483646, True, True, False, True))
        list.Add(SetColumn("Ugdescp", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))

        Return list
    End Function

    'This sub is called right before the cell data is going to be displayed. Here you can look whether the column index is the one you need to alter 
    'and override the data with your own. This function can also be implemented by classes that implement Dashboard.
    'RowIndex is the index of the row in the data table. so if you have sorted the table this index will reflect the original index.
    'NOTE: This sub must be overriden even if it has nothing in it! otherwise there will be an endless loop!
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object

        Return ColumnData
    End Function
#End Region
#Region "Event - Edit New Delete - SHOULD BE OVERRIDDEN BY THE DASHBOARD IMPLEMENTING THIS CONTROL"

    ''' <summary>
    ''' A new group is opened with 0 and False, where HandleUpdate passes the selected group's
    ''' number and True; Using disposes the dialog whatever result it returns.
    ''' </summary>
    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        Using UsrGrp As New UsersGroups(0, False)
            If UsrGrp.ShowDialog(Me) = DialogResult.OK Then
                ReloadData("")
                ' Only after OK are the grid and the users-and-groups names reloaded; Cancel
                ' leaves both untouched.
                Server.ReloadUsersAndGroupsNames(ParentForm)
            End If
        End Using
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using DbData As DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData()
                Dim DeleteIndexList As List(Of DeleteItem) = New List(Of DeleteItem)
                Dim DeleteItem As New DeleteItem
                ' Count starts at the number of selected rows and is lowered for each row that
                ' cannot be deleted, so it ends as the number offered as deletable; for example,
                ' three selected groups with one used by a workflow give 2.
                Dim Count As Integer = 0

                Dim Ver As New WorkflowVerifier.WorkflowVerifier(Public_Subs.connectionstring)
                For Each row As MyDataRow In GetSelectedRowsData()
                    Count += 1
                    Dim ItemToDelete As Integer = CInt(row.GetCellData("Ugnumber"))

                    Dim Items As List(Of String) = New List(Of String)

                    DeleteItem = New DeleteItem()
                    DeleteItem.Index = ItemToDelete
                    DeleteItem.Name = CStr(row.GetCellData("Ugname"))

                    ' CanGroupBeDeleted returns the referencing workflows: an empty list leaves
                    ' the row as it is, while any entry locks it unchecked and disabled and lists
                    ' each workflow in dark blue inside an HTML remark.
                    Items = Ver.CanGroupBeDeleted(ItemToDelete)
                    If Items.Count > 0 Then
                        DeleteItem.Checked = False
                        DeleteItem.Enabled = False
                        DeleteItem.WorkflowCount = Items.Count
                        Dim Str As String = ""
                        For Each Item In Items
                            Str += "<font color=""darkblue"">" & Item & "</font><BR/>"
                        Next Item
                        DeleteItem.Remark = "<font color=""darkred"">You may not delete this group. this group is being referenced by the following workflows: </font><BR/>" & Str
                        Count -= 1
                    End If

                    DeleteIndexList.Add(DeleteItem)
                Next

                Dim DeleteForm As New DeleteList
                ' The dialog receives every row, locked ones included, plus the deletable count,
                ' and returns the list whose Checked flags decide what is actually deleted.
                DeleteIndexList = DeleteForm.LoadDialog("Delete Groups", DeleteIndexList, Count, 0)


                For Each Dt As DeleteItem In DeleteIndexList
                    If CBool(Dt.Checked) = True Then

                        ' Single throws unless exactly one row has this number, and that exception
                        ' jumps to the Catch before SubmitChanges, so nothing from this pass is
                        ' sent.
                        Dim Delete_Item As Users_Group = (From Itemtodelete In DbData.Users_Groups Where Itemtodelete.Ugnumber = Dt.Index).Single()

                        DbData.Users_Groups.DeleteOnSubmit(Delete_Item)

                    End If
                Next

                ' All queued deletions go out together in this one call; if nothing was left
                ' checked, it submits nothing.
                DbData.SubmitChanges()

                ' Selection is cleared before reloading so it no longer points at removed rows;
                ' the names and the dashboard assignments are then reloaded as well.
                Me.ClearMultiSelection()
                ReloadData("")
                Server.ReloadUsersAndGroupsNames(ParentForm)
                Public_Subs.DashboardForm.DashboardGridControl.ReloadDashboardAssignments()
            End Using
        Catch
            ' Any failure, from the verifier, the dialog or the database, reloads the grid and
            ' writes the error description to the log at User_Errors level instead of showing it.
            ReloadData("")
            writelog(Public_Subs.Log_Level.User_Errors, "Users group delete error " + Err.Description)
        End Try

    End Sub
    'Handles when a user wants to edit a record.
    'SHOULD LAUNCH AN INFRAGISTICS GRID EDITOR
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Only the first selected row is edited; its Ugnumber is passed to the dialog together
            ' with True.
            Dim Data As List(Of MyDataRow) = GetSelectedRowsData()

            Using UsrGrp As New UsersGroups(CInt(Data(0).GetCellData("Ugnumber")), True)
                If UsrGrp.ShowDialog(Me) = DialogResult.OK Then
                    ReloadData("")
                    ' Selected rows are fetched again after ReloadData, and each is invalidated so
                    ' it redraws with the edited values.
                    For Each row As MyDataRow In GetSelectedRowsData()
                        row.InvalidateRow()
                    Next
                    Server.ReloadUsersAndGroupsNames(ParentForm)
                    Public_Subs.DashboardForm.DashboardGridControl.ReloadDashboardAssignments()
                End If
            End Using
        Catch
            ReloadData("")
            writelog(Public_Subs.Log_Level.User_Errors, "Users group update error " + Err.Description)
        End Try


    End Sub
#End Region
End Class
