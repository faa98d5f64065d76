' Lists tag records from the Parameters table in a grid ordered by their CreateIncident value, and
' lets the user add, edit, delete, enable and disable them. The properties give the Grid base its
' table, key column pnumber, name column and columns, and add a column-order panel and
' Enable/Disable menu items. Adding is gated by Server.LicenseAddTag. Delete, enable and disable
' open a data context, change the matching Parameter records, submit once, reload the grid and
' then call LoadTags, with delete also calling Server.RecalcLicense. CheckColumn turns the Status
' value into text and greys out rows whose Enabled value is not 1.
Imports eyeShareDAL
Imports System.Data.Linq.SqlClient.SqlMethods
Imports System.Data.Linq
Imports eyeShareGrid
Imports System.Linq
Imports System.Linq.Expressions

Partial Public Class TagsControl
    Inherits Grid

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(Parameter)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "pnumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Parameters"
        End Get
    End Property


    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Tags"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "CreateIncident"
        End Get
    End Property

    ''' <summary>
    ''' Ordering uses the same CreateIncident column as ColumnToSortBy, which the grid shows under
    ''' the caption "Order".
    ''' </summary>
    Protected Overrides ReadOnly Property ColumnToOrderBy() As String
        Get
            Return "CreateIncident"
        End Get
    End Property

    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "Name"
        End Get
    End Property

    ''' <summary>
    ''' Each read builds two new items and appends them to the base list; their captions must stay
    ''' "Enable" and "Disable", because ContextMenuStrip1_ItemAdded decides by Text whether each is
    ''' clickable.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim list As List(Of ToolStripItem) = MyBase.SingleRowMenuItems
            Dim menu = New ToolStripMenuItem("Enable", Nothing, AddressOf HandleEnabled)
            menu.Size = New System.Drawing.Size(100, 22)
            menu.Image = My.Resources.ok_24.ToBitmap
            list.Add(menu)

            menu = New ToolStripMenuItem("Disable", Nothing, AddressOf HandleDisable)
            menu.Size = New System.Drawing.Size(100, 22)
            menu.Image = My.Resources.close_1_24.ToBitmap
            list.Add(menu)

            Return list
        End Get
    End Property

    ''' <summary>
    ''' Adds a GridColumnOrderPanel bound to this grid to the panels the base class supplies.
    ''' </summary>
    Protected Overrides ReadOnly Property TopPanels() As List(Of IPanelClickedButton)
        Get
            Dim ButtonsList As List(Of IPanelClickedButton) = MyBase.TopPanels
            ButtonsList.Add(New GridColumnOrderPanel(Me))
            Return ButtonsList
        End Get
    End Property


    Dim _ColumnsInfoList As List(Of ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As List(Of eyeShareGrid.ColumnInfo)
        Get
            If (_ColumnsInfoList Is Nothing) Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

    ''' <summary>
    ''' List positions matter: Status sits at index 4, which CheckColumn tests, and Enabled, though
    ''' given zero numeric arguments and all flags False, is still read by CheckColumn and the menu
    ''' handlers.
    ''' </summary>
    Private Function GetGridColumns() As List(Of ColumnInfo)
        Dim ColumnsInfoList As New List(Of ColumnInfo)
        ColumnsInfoList.Add(SetColumn("pnumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        ColumnsInfoList.Add(SetColumn("CreateIncident", "Order", GetType(Integer), 50, 50, True, False, False, False))
        ColumnsInfoList.Add(SetColumn("Name", "Name", GetType(String), 180, System.Int32.MaxValue - 1, True, False, False, False))
        ColumnsInfoList.Add(SetColumn("Description", "Description", GetType(String), 200, System.Int32.MaxValue, True, False, False, False))
        ColumnsInfoList.Add(SetColumn("Status", "Valid", GetType(String), 80, System.Int32.MaxValue - 1, True, True, True, False))
        ColumnsInfoList.Add(SetColumn("Enabled", "Enabled", GetType(Integer), 0, 0, False, False, False, False))
        Return ColumnsInfoList
    End Function

    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        ' Index 4 is the Status column in GetGridColumns, so inserting or moving a column there
        ' requires changing this number.
        If ColumnIndex = 4 Then 'check if status column
            ' The whole row is coloured from its Enabled value: 1 gives black and any other value
            ' dark grey.
            If GetCellValue(RowIndex, "Enabled") = 1 Then
                RowColor(RowIndex, System.Drawing.Color.Black)
            Else
                RowColor(RowIndex, System.Drawing.Color.DarkGray)
            End If

            ' A stored 0 shows as "Valid" and 1 as "Not Valid"; any other value matches neither
            ' case and is returned unchanged by the final Return.
            Select Case ColumnData
                Case 0
                    Return "Valid"
                Case 1
                    Return "Not Valid"
            End Select
        End If

        Return ColumnData
    End Function

    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The dialog is created before the license check, so it is disposed below whether or not
        ' it was shown.
        Dim addParam As Tags = New Tags(0, False)

        ' The add dialog appears only when LicenseAddTag returns True for the parent form.
        If Server.LicenseAddTag(Me.ParentForm) Then
            If addParam.ShowDialog(Me) = DialogResult.OK Then
                ReloadData("")
            End If
        End If
        addParam.Dispose()

    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using da As DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData
                Dim deletedItems As Boolean = False
                Dim deleteList As List(Of DeleteItem) = New List(Of DeleteItem)
                Dim newItem As DeleteItem = New DeleteItem

                Dim selectednumber As Integer = 0
                ' Each selected row becomes a DeleteItem holding its pnumber key and Name, and
                ' selectednumber counts the rows offered to the dialog.
                For Each row As MyDataRow In GetSelectedRowsData()
                    selectednumber += 1
                    Dim ItemtoDelete As Integer = row.GetCellData("pnumber")
                    newItem = New DeleteItem
                    newItem.Index = ItemtoDelete
                    newItem.Name = row.GetCellData("Name")
                    deleteList.Add(newItem)
                Next

                Dim deleteRuleDialog As DeleteList = New DeleteList
                deleteList = deleteRuleDialog.LoadDialog("Delete Tags", deleteList, selectednumber, 0)
                For Each item In deleteList
                    If item.Checked Then
                        ' Single throws when no Parameter has this key; the Catch reloads and
                        ' logs, and no deletion is submitted because SubmitChanges comes after the
                        ' loop.
                        Dim thisRule = (From Itemtodelete In da.Parameters Where Itemtodelete.pnumber = item.Index).Single()
                        da.Parameters.DeleteOnSubmit(thisRule)
                        deletedItems = True
                    End If
                Next
                da.SubmitChanges()

                ClearMultiSelection()
                ReloadData("")

                ' Tags are reloaded and the license recalculated only when at least one checked
                ' tag was deleted.
                If deletedItems = True Then
                    LoadTags(Me.ParentForm)
                    Server.RecalcLicense(Me.ParentForm)
                End If
            End Using

        Catch
            ReloadData("")
            writelog(2, "Tag delete error " + Err.Description)
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim SelectedRows As List(Of MyDataRow) = GetSelectedRowsData()
            Dim newupdateid As Integer = SelectedRows(0).GetCellData("pnumber")
            Dim EditTag As Tags = New Tags(newupdateid, True)

            If EditTag.ShowDialog(Me) = DialogResult.OK Then
                ReloadData("")
                For Each row As MyDataRow In GetSelectedRowsData()
                    row.InvalidateRow()
                Next
            End If
            EditTag.Dispose()
        Catch
            ReloadData("")
            writelog(2, "Tag update error " + Err.Description)
        End Try
    End Sub

    Protected Overrides Function HandleCopy(ByVal sender As Object, ByVal e As EventArgs) As Integer
    End Function

    ''' <summary>
    ''' Sets Enabled to 0 on the record behind each selected row and submits all changes in one
    ''' call; after two rows are disabled and the grid reloads, CheckColumn paints both dark grey.
    ''' </summary>
    Protected Sub HandleDisable()
        Try
            Using da As DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData
                Dim SelectedRows As List(Of MyDataRow) = GetSelectedRowsData()
                Dim newid As Integer
                Dim enabledVal As Integer
                For Each row As MyDataRow In SelectedRows
                    newid = row.GetCellData("pnumber")
                    enabledVal = row.GetCellData("Enabled")


                    ' A missing key makes Single throw, which skips SubmitChanges so none of the
                    ' selected rows are changed, and the Catch reloads and logs.
                    Dim thisItem = (From Itemtosearch In da.Parameters Where Itemtosearch.pnumber = newid).Single()
                    thisItem.Enabled = 0
                Next
                da.SubmitChanges()
                ReloadData("")
                For Each row As MyDataRow In GetSelectedRowsData()
                    row.InvalidateRow()
                Next
            End Using
            ' LoadTags runs after the data context is disposed and only when the update succeeded.
            LoadTags(Me.ParentForm)
        Catch
            ReloadData("")
            writelog(2, "Tag disalbe error " + Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors HandleDisable but sets Enabled to 1, so after the reload CheckColumn paints these
    ''' rows black again.
    ''' </summary>
    Protected Sub HandleEnabled()
        Try
            Using da As DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData
                Dim SelectedRows As List(Of MyDataRow) = GetSelectedRowsData()
                Dim newid As Integer
                Dim enabledVal As Integer
                For Each row As MyDataRow In SelectedRows
                    newid = row.GetCellData("pnumber")
                    enabledVal = row.GetCellData("Enabled")

                    Dim thisItem = (From Itemtosearch In da.Parameters Where Itemtosearch.pnumber = newid).Single()
                    thisItem.Enabled = 1
                Next
                da.SubmitChanges()
                ReloadData("")
                For Each row As MyDataRow In GetSelectedRowsData()
                    row.InvalidateRow()
                Next
            End Using
            LoadTags(Me.ParentForm)
        Catch
            ReloadData("")
            writelog(2, "Tag enable error " + Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Both Enable and Disable are first made unclickable, and one is turned back on only when
    ''' exactly one row is selected: Enabled 1 turns on Disable, any other value turns on Enable.
    ''' With two rows selected both stay off; items with other captions are left as they are.
    ''' </summary>
    Protected Overrides Sub ContextMenuStrip1_ItemAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
        Try
            If e.Item.Text = "Enable" Then
                e.Item.Enabled = False
            End If
            If e.Item.Text = "Disable" Then
                e.Item.Enabled = False
            End If

            Dim SelectedRows As List(Of MyDataRow) = GetSelectedRowsData()

            If SelectedRows.Count = 1 Then
                ' The Enabled cell value of the single selected row decides which of the two items
                ' becomes clickable.
                Dim enabledggrid As Integer = SelectedRows(0).GetCellData("Enabled")

                If enabledggrid = 1 Then
                    If e.Item.Text = "Disable" Then
                        e.Item.Enabled = True
                    End If
                Else
                    If e.Item.Text = "Enable" Then
                        e.Item.Enabled = True
                    End If
                End If

            End If
        Catch
            ' A failure here is only logged, so the menu keeps whatever Enabled states were set
            ' before the error.
            writelog(2, "Tags context menu opening error " + Err.Description)
        End Try
    End Sub
End Class
