' Presents TBL_Global_Parameters as a Variables grid keyed by Number and sorted by Name, with add,
' edit and delete handled through Variables and DeleteList dialogs. The base Grid reads the
' overridden properties for the table and columns and passes each cell through CheckColumn, which
' turns the numeric Type into readable text. Delete refuses internal variables and any variable
' whose name is used as a dashboard column by some user. It then removes the rows left checked and
' reloads the variable list only if something was deleted.
Imports System.Collections.Generic
Imports eyeShareGrid
Imports eyeShareDAL
Imports System.Linq.Expressions
Public Class VariablesControl
    Inherits eyeShareGrid.Grid

#Region "Constant Properties"


    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return Public_Subs.connectionstring
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(TBL_Global_Parameter)
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Number"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "TBL_Global_Parameters"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Variables"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Name"
        End Get
    End Property

#End Region

#Region "Data"


    ''' <summary>
    ''' Built on first access and cached for the life of the control.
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

        list.Add(SetColumn("Number", "Number", GetType(Integer), 0, 0, False, False, False, False))
        list.Add(SetColumn("Name", "Name", GetType(String), 180, Integer.MaxValue, True, True, False, True))
        ' Type is the third column, index 2, which is the index CheckColumn rewrites.
        list.Add(SetColumn("Type", "Type", GetType(String), 200, 2147483646, True, True, True, True))

        Return list
    End Function

    'This sub is called right before the cell data is going to be displayed. Here you can look whether the column index is the one you need to alter 
    'and override the data with your own. This function can also be implemented by classes that implement Dashboard.
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        ' Type values 0 and 1 become descriptions, and any other value, or any other column, is
        ' returned unchanged; for example, a Type of 1 is shown as the text about updating only
        ' when an incident is opened.
        If ColumnIndex = 2 Then
            Dim Data = ColumnData
            Select Case Data
                Case 0
                    Return "Update variable every new instance"
                Case 1
                    Return "Update variable only when incident is opened"
                Case Else
            End Select
        End If
        Return ColumnData
    End Function
#End Region
#Region "Event - Edit New Delete - SHOULD BE OVERRIDDEN BY THE DASHBOARD IMPLEMENTING THIS CONTROL"

    ''' <summary>
    ''' Opens the dialog with 0 and False, where HandleUpdate passes the selected Number and True,
    ''' and disposes it once the dialog closes.
    ''' </summary>
    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim VariablesAdd As New Variables(0, False)
        If VariablesAdd.ShowDialog(Me) = DialogResult.OK Then
            ReloadData("")
        End If
        VariablesAdd.Dispose()
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using DbData As DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData()
                Dim NeedToUpdateVariabeList As Boolean = False
                Dim DeleteNamesList As List(Of DeleteItem) = New List(Of DeleteItem)
                Dim DeleteItem As New DeleteItem

                ' Count ends as the number of selected rows that are not locked and is handed to
                ' the DeleteList dialog as the deletable count.
                Dim Count As Integer = 0
                For Each row As MyDataRow In GetSelectedRowsData()
                    Count += 1
                    Dim ItemToDelete As Integer = CInt(row.GetCellData("Number"))
                    DeleteItem = New DeleteItem()
                    DeleteItem.Index = ItemToDelete
                    DeleteItem.Name = CStr(row.GetCellData("Name"))

                    ' Finds dashboard column settings whose DisplayName equals this variable's
                    ' name; the query runs when it is counted and again when it is enumerated.
                    Dim RefColumns = From Itemtosearch In DbData.TBL_TableColumns Where Itemtosearch.DisplayName = DeleteItem.Name Select Itemtosearch
                    ' Numbers below 19 are checked first, so such a row gets the internal-variable
                    ' remark even if it is also used as a column.
                    If (ItemToDelete < 19) Then
                        DeleteItem.Checked = False
                        DeleteItem.Enabled = False
                        DeleteItem.Remark = "Delete internal variable is illegal"
                        Count -= 1
                    ElseIf (RefColumns.Count > 0) Then
                        DeleteItem.Checked = False
                        DeleteItem.Enabled = False
                        DeleteItem.WorkflowCount = RefColumns.Count
                        Dim Str As String = ""
                        For Each Col As TBL_TableColumn In RefColumns
                            Str += "<font color=""darkblue"">" & get_user_full_name(Col.UserNumber) & "</font><BR/>"
                        Next
                        DeleteItem.Remark = "<font color=""darkred"">You may not delete this variable. varialbe is being referenced as column in the following users dashboard settings: </font><BR/>" & Str
                        Count -= 1
                    End If

                    DeleteNamesList.Add(DeleteItem)

                Next

                Dim DeleteForm As New DeleteList
                DeleteNamesList = DeleteForm.LoadDialog("Delete Variables", DeleteNamesList, Count, 0)

                For Each Dt As DeleteItem In DeleteNamesList
                    If (CBool(Dt.Checked) = True) Then

                        ' Single throws unless exactly one parameter has this number, sending
                        ' control to the Catch before anything is submitted.
                        Dim Delete_Item As TBL_Global_Parameter = (From Itemtodelete In DbData.TBL_Global_Parameters Where Itemtodelete.Number = Dt.Index).Single()

                        DbData.TBL_Global_Parameters.DeleteOnSubmit(Delete_Item)
                        NeedToUpdateVariabeList = True

                    End If
                Next

                DbData.SubmitChanges()

                Me.ClearMultiSelection()
                ReloadData("")
                ' The variable list is reloaded through Server only when at least one deletion was
                ' queued and SubmitChanges returned without error.
                If NeedToUpdateVariabeList Then Server.LoadVariables(ParentForm)

            End Using
        Catch
            ' Any failure reloads the grid and logs the error description at User_Errors level.
            ReloadData("")
            writelog(Public_Subs.Log_Level.User_Errors, "Variable delete error " + Err.Description)
        End Try

    End Sub
    'Handles when a user wants to edit a record.
    'SHOULD LAUNCH AN INFRAGISTICS GRID EDITOR
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Data As List(Of MyDataRow) = GetSelectedRowsData()
            ' Only the first selected row is edited.
            Dim VariablesAdd As New Variables(CInt(Data(0).GetCellData("Number")), True)
            If VariablesAdd.ShowDialog(Me) = DialogResult.OK Then
                ReloadData("")
                ' Rows are fetched again after the reload and invalidated so they redraw with the
                ' new values.
                For Each row As MyDataRow In GetSelectedRowsData()
                    row.InvalidateRow()
                Next
            End If
            VariablesAdd.Dispose()
        Catch
            ReloadData("")
            writelog(Public_Subs.Log_Level.User_Errors, "Variable update error " + Err.Description)
        End Try
    End Sub
#End Region

End Class
