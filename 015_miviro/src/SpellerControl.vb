' Shows pronunciation entries from the Speller table in a grid and lets the user add, edit and
' delete them. The overridden read-only properties give the Grid base its table, key column
' (Snumber), sort column and column list, and the Handle methods respond to the grid's commands.
' Add and edit open a Spellers dialog and reload the grid when it returns OK. Delete collects the
' selected rows, confirms them through a DeleteList dialog, and removes the checked ones through
' one data context before reloading and calling LoadSpeller.
Imports eyeShareDAL
Imports System.Data.Linq.SqlClient.SqlMethods
Imports System.Data.Linq
Imports eyeShareGrid
Imports System.Linq
Imports System.Linq.Expressions


Partial Public Class SpellerControl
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
            Return GetType(Speller)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Snumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Speller"
        End Get
    End Property


    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Pronunciation"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Source"
        End Get
    End Property

    Dim _ColumnsInfoList As List(Of ColumnInfo) = Nothing
    ''' <summary>
    ''' The column list is built on the first read and cached in _ColumnsInfoList, so every later
    ''' read returns that same list instance.
    ''' </summary>
    Public Overrides ReadOnly Property ColumnsInfoList() As List(Of eyeShareGrid.ColumnInfo)
        Get
            If (_ColumnsInfoList Is Nothing) Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

    ''' <summary>
    ''' The column names must match the Speller properties and the PrimaryColumnName and
    ''' ColumnToSortBy values above; Snumber gets zero for both numeric arguments and False for
    ''' every flag, unlike the two text columns.
    ''' </summary>
    Private Function GetGridColumns() As List(Of ColumnInfo)
        Dim ColumnsInfoList As New List(Of ColumnInfo)
        ColumnsInfoList.Add(SetColumn("Snumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        ColumnsInfoList.Add(SetColumn("Source", "Phrase", GetType(String), 180, System.Int32.MaxValue - 1, True, True, False, True))
        ColumnsInfoList.Add(SetColumn("Target", "Pronunciation", GetType(String), 200, System.Int32.MaxValue, True, True, False, True))
        Return ColumnsInfoList
    End Function

    ''' <summary>
    ''' Every cell value is shown unchanged; no column here is translated into display text.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Return ColumnData
    End Function

    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A zero number and False open the dialog for a new entry, whereas HandleUpdate passes the
        ' selected row's Snumber and True.
        Dim addSpeller As Spellers = New Spellers(0, False)

        If addSpeller.ShowDialog(Me) = DialogResult.OK Then
            ReloadData("")
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here on
        ' both the OK and the cancel path.
        addSpeller.Dispose()
    End Sub




    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using da As DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData
                Dim deletedItems As Boolean = False
                Dim deleteList As List(Of DeleteItem) = New List(Of DeleteItem)
                Dim newItem As DeleteItem = New DeleteItem

                Dim selectednumber As Integer = 0
                ' Each selected row becomes a DeleteItem carrying its Snumber key and Source
                ' phrase, so the dialog can list entries by phrase; selectednumber counts them, so
                ' three selected rows give 3.
                For Each row As MyDataRow In GetSelectedRowsData()
                    selectednumber += 1
                    Dim ItemtoDelete As Integer = row.GetCellData("Snumber")
                    newItem = New DeleteItem
                    newItem.Index = ItemtoDelete
                    newItem.Name = row.GetCellData("Source")
                    deleteList.Add(newItem)
                Next

                Dim deleteRuleDialog As DeleteList = New DeleteList
                deleteList = deleteRuleDialog.LoadDialog("Delete Pronunciations", deleteList, selectednumber, 0)
                For Each item In deleteList
                    If item.Checked Then
                        ' Single throws when no row has this key; the Catch then reloads and logs,
                        ' and because SubmitChanges is not reached, no deletion is sent.
                        Dim thisRule = (From Itemtodelete In da.Spellers Where Itemtodelete.Snumber = item.Index).Single()
                        da.Spellers.DeleteOnSubmit(thisRule)
                        deletedItems = True
                    End If
                Next
                ' All checked deletions go to the database together in this one call.
                da.SubmitChanges()

                ClearMultiSelection()
                ReloadData("")

                ' LoadSpeller runs only when at least one entry was actually checked and deleted.
                If deletedItems = True Then
                    LoadSpeller(Me.ParentForm)
                End If
            End Using

        Catch
            ReloadData("")
            writelog(2, "Speller delete error " + Err.Description)
        End Try


    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim SelectedRows As List(Of MyDataRow) = GetSelectedRowsData()
            ' Only the first selected row is edited; with no selection SelectedRows(0) throws and
            ' the Catch reloads and logs the error.
            Dim newupdateid As Integer = SelectedRows(0).GetCellData("Snumber")
            Dim EditSpeller As Spellers = New Spellers(newupdateid, True)

            If EditSpeller.ShowDialog(Me) = DialogResult.OK Then
                ReloadData("")
                ' The rows are invalidated after the reload so they repaint with the edited
                ' values.
                For Each row As MyDataRow In GetSelectedRowsData()
                    row.InvalidateRow()
                Next
            End If
            EditSpeller.Dispose()
        Catch
            ReloadData("")
            writelog(2, "Speller update error " + Err.Description)
        End Try

    End Sub
End Class
