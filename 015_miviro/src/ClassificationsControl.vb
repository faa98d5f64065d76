' Lists classification records from Classifications_Type in a grid and handles adding, editing and
' deleting them. Add and edit open the classifications dialog. Deletion first checks which
' incidents and type-8 condition entries still refer to each selected classification and reports
' those references through a DeleteList dialog. After any change, the code reloads cached
' classifications and incidents through Server and Public_Subs, the grid and, for edits and
' deletes, the dashboard.
Imports eyeShareGrid
Imports eyeShareDAL
Imports System.Data.Linq
Public Class ClassificationsControl
    Inherits Grid
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return eyeShare.Classes.Public_Subs.connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(eyeShareDAL.Classifications_type)
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Cnumber"
        End Get
    End Property
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Classifications_Type"
        End Get
    End Property
    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Classifications"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Cname"
        End Get
    End Property
    ''' <summary>
    ''' Lazily built column list, created once on first access.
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
    Private Function GetGridColumns() As List(Of ColumnInfo)
        Dim Columns As New List(Of ColumnInfo)
        ' Cnumber is the key used by HandleDelete and HandleUpdate. It gets width 0 and all flags
        ' False, unlike Name and Description.
        Columns.Add(SetColumn("Cnumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        Columns.Add(SetColumn("Cname", "Name", GetType(String), 180, Integer.MaxValue - 1, True, True, False, True))
        Columns.Add(SetColumn("Description", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        Return Columns
    End Function
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Return ColumnData
    End Function
    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The arguments 0 and False open the dialog for a new record, in contrast to
        ' HandleUpdate's existing number and True.
        Dim NewClassification As New classifications(0, False)
        If NewClassification.ShowDialog(Me) = DialogResult.OK Then
            ' Classification and incident data are reloaded only when the dialog returns OK. The
            ' dialog is disposed in either case.
            Server.ReloadClassifications(Me.ParentForm)
            Server.ReloadIncidents(Me.ParentForm)
            eyeShare.Classes.Public_Subs.ReloadIncidents()
            ReloadData("")
        End If
        NewClassification.Dispose()
    End Sub
    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using DashboardContext As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData

                Dim DeleteItems As New List(Of DeleteItem)
                Dim CurrentItem As New DeleteItem

                Dim Counter As Integer = 0
                For Each DataRow In GetSelectedRowsData()
                    Dim ShowItem As Boolean = False
                    Counter += 1
                    ' Counter counts selected rows and ends as the number with no references. For
                    ' example, with three rows selected and one referenced by both an incident and
                    ' a condition, Counter ends at 2. That total is passed to LoadDialog.
                    Dim ClassificationNumber As Integer = DataRow.GetCellData("Cnumber")

                    'Delete Item: one entry per selected classification
                    CurrentItem = New DeleteItem
                    CurrentItem.Index = ClassificationNumber
                    CurrentItem.Name = DataRow.GetCellData("Cname")
                    Dim IncidentRule As String = ""

                    ' Both queries are deferred, so each Count and For Each below runs the query
                    ' again against the context.
                    Dim RefrencedIncidents = From Itemtosearch As Incident In DashboardContext.Incidents Where Itemtosearch.Class_number = CurrentItem.Index
                    Dim RefrencedConditions = From Itemtosearch As Conditions_Array In DashboardContext.Conditions_Arrays Where Itemtosearch.Object = CurrentItem.Index And Itemtosearch.Type = 8

                    ' Only incident references disable the item. Condition-only references just
                    ' uncheck it.
                    If RefrencedIncidents.Count > 0 Then
                        'classification is referenced by incidents: it can not be selected
                        CurrentItem.Checked = False
                        CurrentItem.Enabled = False


                        For Each RefrencedIncident In RefrencedIncidents
                            ' Each incident is looked up again by its Number with Single, to build
                            ' an HTML line with its object and class names.
                            Dim _Incident = (From Itemtosearch As Incident In DashboardContext.Incidents Where Itemtosearch.Number = RefrencedIncident.Number).Single
                            IncidentRule &= "<font color=""darkblue"">Incident " & _Incident.Object_Name & " - " & _Incident.Class_Name & "</font><BR/>"
                        Next
                        ' The ShowItem flag makes the Counter decrement happen once per row, even
                        ' when both incidents and conditions refer to it.
                        If ShowItem = False Then
                            Counter -= 1
                        End If
                        ShowItem = True
                        CurrentItem.Remark = IncidentRule
                    End If



                    If RefrencedConditions.Count > 0 Then
                        CurrentItem.Checked = False


                        For Each RefrencedCondition In RefrencedConditions
                            IncidentRule &= "<font color=""darkblue"">Condition " & GetInfo.get_condition_name(RefrencedCondition.CCNumber) & "</font><BR/>"
                        Next
                        If ShowItem = False Then
                            Counter -= 1
                        End If
                        ShowItem = True
                        ' IncidentRule accumulates across both blocks, so the remark lists
                        ' incident lines first and condition lines after them.
                        CurrentItem.Remark = IncidentRule
                    End If
                    If RefrencedIncidents.Count > 0 Or RefrencedConditions.Count > 0 Then
                        'you can not delete this classification 
                        CurrentItem.Remark = "You may not delete this Classification. This Classification is being referenced by the following objects: <BR/>" & CurrentItem.Remark


                    End If

                    DeleteItems.Add(CurrentItem)

                Next
                Dim DeleteWaveList As New DeleteList
                ' The dialog returns the list with each item's Checked state as the user left it.
                ' Only checked items are deleted below.
                DeleteItems = DeleteWaveList.LoadDialog("Delete Classifications", DeleteItems, Counter, 0)

                Dim DidDelete As Boolean = False
                For Each Delitem In DeleteItems
                    If Delitem.Checked = True Then
                        'delete here.
                        Dim ItemConditions = From Itemtosearch As Conditions_Array In DashboardContext.Conditions_Arrays Where Itemtosearch.Object = Delitem.Index And Itemtosearch.Type = 8
                        DashboardContext.Conditions_Arrays.DeleteAllOnSubmit(ItemConditions)
                        ' Single expects exactly one matching classification. Any exception here
                        ' skips SubmitChanges, so none of the queued deletions are sent.
                        Dim DeleteResult = (From Itemtodelete As Classifications_type In DashboardContext.Classifications_types Where Itemtodelete.Cnumber = Delitem.Index).Single
                        DashboardContext.Classifications_types.DeleteOnSubmit(DeleteResult)
                        DidDelete = True

                    End If
                Next
                'delete classifications:
                DashboardContext.SubmitChanges()
                If DidDelete Then
                    ' The refresh chain runs only when at least one item was deleted. The
                    ' selection is cleared first because the deleted rows are gone.
                    ClearMultiSelection()
                    Server.ReloadClassifications(Me.ParentForm)
                    Server.ReloadIncidents(Me.ParentForm)
                    eyeShare.Classes.Public_Subs.ReloadIncidents()
                    ReloadData("")
                    eyeShare.Classes.Public_Subs.DashboardForm.ReloadDashboardData()
                End If

            End Using

        Catch ex As Exception
            ReloadData("")
            eyeShare.Classes.Public_Subs.writelog(2, "Classification delete error " & Err.Description)

        End Try


    End Sub

    ''' <summary>
    ''' Edits the first selected row. With no selection, VisibleRows(0) throws and the catch reloads
    ''' the grid and logs the error.
    ''' </summary>
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim VisibleRows As List(Of MyDataRow) = GetSelectedRowsData()

            Dim NewClassification As New classifications(VisibleRows(0).GetCellData("Cnumber"), True)
            If NewClassification.ShowDialog(Me) = DialogResult.OK Then
                ' On OK the grid is reloaded and the selected rows are invalidated so they repaint
                ' with the edited values.
                ReloadData("")
                For Each DataRow In GetSelectedRowsData()
                    DataRow.InvalidateRow()
                Next
            End If
            NewClassification.Dispose()
            ' These reloads run whatever the dialog returned, including Cancel. On OK the grid is
            ' therefore reloaded twice.
            Server.ReloadClassifications(Me.ParentForm)
            Server.ReloadIncidents(Me.ParentForm)
            eyeShare.Classes.Public_Subs.ReloadIncidents()
            ReloadData("")
            eyeShare.Classes.Public_Subs.DashboardForm.ReloadDashboardData()
        Catch ex As Exception
            ReloadData("")
            eyeShare.Classes.Public_Subs.writelog(2, "Classification update error " & Err.Description)

        End Try
    End Sub
End Class
