' Configures a grid of Host records that are not deleted and have DeviceType 1, shown under the
' name "Services", and handles adding, editing and deleting them. The read-only overrides name the
' connection, data type, table, key column, sort column and row filter. ColumnsInfoList builds the
' column definitions once, and CheckColumn turns the stored site number into a display name. Add
' and update open the Services dialog, then reload the server caches, the incidents and the grid.
' Delete marks hosts that incidents or conditions still reference, lets the user confirm in a
' DeleteList dialog, and removes the chosen hosts and their conditions in one SubmitChanges.
Imports System.Data.Linq
Imports System.Data.Linq.SqlClient
Imports brilaVikDAL
Imports brilaVikGrid
Imports WorkflowVerifier
Imports System.Windows.Forms

Partial Public Class ServicesControl
    Inherits Grid

    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(Host)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Hnumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Hosts"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Services"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Hname"
        End Get
    End Property

    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            ' Rows match only when Deleted is 0 and DeviceType is 1.
            Return " Deleted = 0 and DeviceType = 1 "
        End Get
    End Property


    ''' <summary>
    ''' The columns are built on the first read of ColumnsInfoList, and each later read returns the
    ''' same list.
    ''' </summary>
    Private _ColumnsInfoList As List(Of ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of brilaVikGrid.ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then _ColumnsInfoList = GetGridColumns()
            Return _ColumnsInfoList
        End Get
    End Property

    Private Function GetGridColumns() As List(Of ColumnInfo)
        Dim MyColumns As New List(Of ColumnInfo)

        ' The order of these columns matters: CheckColumn treats index 3 as the Site column.
        MyColumns.Add(SetColumn("Hnumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        MyColumns.Add(SetColumn("Hname", "Name", GetType(String), 180, 2147483646, True, True, False, True))
        MyColumns.Add(SetColumn("Hdescription", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        ' Site holds a site number, which CheckColumn converts to a name for display.
        MyColumns.Add(SetColumn("Site", "Site", GetType(String), 80, 2147483646, True, True, True, True))

        Return MyColumns
    End Function

    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        ' CInt fails on non-numeric data here; every other column is returned unchanged.
        If ColumnIndex = 3 Then
            Return GetInfo.GetSiteName(CInt(ColumnData))
        End If
        Return ColumnData
    End Function


    Protected Overrides Sub HandleAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' A new record passes number 0 and False, while HandleUpdate passes the selected Hnumber
        ' and True.
        Dim MyServices As New Services(0, False)
        Dim S As DialogResult = MyServices.ShowDialog(Me)
        If (S = Windows.Forms.DialogResult.OK) Then
            ' Reload Alert objects cache
            Server.ReloadIncidents(Me.ParentForm)
            ' Reload Alert objects cache
            ReloadIncidents()
            ReloadData("")
        End If
        ' The dialog is disposed whether or not the user confirmed it.
        MyServices.Dispose()
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' The Using block disposes the data context, including when an exception reaches the
            ' Catch.
            Using db As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()

                ' hosts can not be deleted if it is referenced in services, devices or incidents. 

                Dim itemstobedeletedlist As New List(Of DeleteItem)
                Dim deleteitem As New DeleteItem

                ' Servic.Hnumber is the primary key
                Dim index As Integer = 0

                ' index counts selected rows that are free to delete. It rises once per row and
                ' falls once if the row is referenced. For example, with three rows selected and
                ' one referenced by both an incident and a condition, index ends at 2, because
                ' deletedcheck stops a second decrement.
                For Each row As MyDataRow In GetSelectedRowsData()
                    Dim deletedcheck As Boolean = False
                    index = index + 1
                    Dim Devicekey As Integer = row.GetCellData("Hnumber")
                    Dim listofcriticalfields As New List(Of String)
                    deleteitem = New DeleteItem
                    deleteitem.Index = DirectCast(Devicekey, Integer)
                    deleteitem.Name = CStr(row.GetCellData("Hname"))
                    Dim remarksstring As String = ""
                    ' check if an incident references this one
                    Dim Incidents As IEnumerable(Of Incident) = From Itemtosearch As Incident In db.Incidents Where Itemtosearch.Host_number = deleteitem.Index And Itemtosearch.Object_Type = 1

                    ' These queries are deferred, so each Count and For Each runs them against the
                    ' database again.
                    Dim conditions As IEnumerable(Of Conditions_Array) = From Itemtosearch As Conditions_Array In db.Conditions_Arrays Where Itemtosearch.Object = deleteitem.Index And Itemtosearch.Type = 9
                    ' An incident reference unchecks and disables the item. A condition reference
                    ' (below) only unchecks it and leaves it enabled.
                    If Incidents.Count > 0 Then
                        deleteitem.Checked = False
                        deleteitem.Enabled = False
                        For Each Incidento As Incident In Incidents
                            ' Each incident is fetched again by its Number; Single throws if that
                            ' number is missing or not unique.
                            Dim IncidentItem As Incident = db.Incidents.Single(Function(Itemtosearch As Incident) Itemtosearch.Number = Incidento.Number)
                            remarksstring = remarksstring & "<font color=""darkblue"">Incident " & IncidentItem.Object_Name & " - " & IncidentItem.Class_Name & "</font><BR/>"
                        Next

                        If Not deletedcheck Then index = index - 1
                        deletedcheck = True
                        deleteitem.Remark = remarksstring

                    End If

                    If conditions.Count > 0 Then
                        deleteitem.Checked = False
                        For Each conditiono As Conditions_Array In conditions
                            remarksstring = remarksstring & "<font color=""darkblue"">Condition " & GetInfo.get_condition_name(conditiono.CCNumber) & "</font><BR/>"
                        Next
                        If Not deletedcheck Then index = index - 1
                        deletedcheck = True
                        deleteitem.Remark = remarksstring
                    End If

                    ' Remark builds up the incident lines first, then the condition lines, and
                    ' this prefix goes in front of them.
                    If Incidents.Count > 0 Or conditions.Count > 0 Then
                        deleteitem.Remark = "You may not delete this service. This service is being referenced by the following objects: <BR/>" & deleteitem.Remark
                    End If

                    itemstobedeletedlist.Add(deleteitem)
                Next
                Dim deletedg As New DeleteList
                ' The list returned from the dialog decides the deletions; only items left Checked
                ' are removed.
                itemstobedeletedlist = deletedg.LoadDialog("Delete Services", itemstobedeletedlist, index, 0)

                ' find out if any objects were deleted
                Dim deleteexecuted As Boolean = False

                For Each deleteitemo As DeleteItem In itemstobedeletedlist
                    If deleteitemo.Checked Then

                        ' delete list of conditions
                        Dim itemconditions = From Itemtosearch As Conditions_Array In db.Conditions_Arrays Where Itemtosearch.Object = deleteitemo.Index And Itemtosearch.Type = 9
                        ' The host's Type 9 conditions are queued for deletion together with the
                        ' host, so both go in the same SubmitChanges.
                        db.Conditions_Arrays.DeleteAllOnSubmit(itemconditions)

                        ' if deleted delete rows from array
                        Dim U = From Itemtodelete As Host In db.Hosts Where Itemtodelete.Hnumber = deleteitemo.Index

                        ' Single throws if no host, or more than one, has this number; the Catch
                        ' below then reloads the grid and logs the error.
                        Dim item2delete As Host = DirectCast(U.Single, Host)
                        db.Hosts.DeleteOnSubmit(item2delete)
                        deleteexecuted = True
                    End If
                Next

                ' If nothing was checked, no changes are pending and the submit writes nothing.
                db.SubmitChanges()
                ClearMultiSelection()
                ' if records were deleted reload
                If deleteexecuted Then
                    ' load incidents
                    Server.ReloadIncidents(Me.ParentForm)
                    ' reload all incidents
                    ReloadIncidents()
                    ReloadData("")
                    DashboardForm.ReloadDashboardData()
                End If

            End Using
        Catch expc As Exception
            ' On any failure the grid is reloaded from the database and the error is logged at
            ' level 2.
            ReloadData("")
            writelog(2, "Service delete error " & Err.Description)
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim MySelectedRecord = GetSelectedRowsData()

            ' Only the first selected row is edited. With nothing selected, indexing element 0
            ' throws and the Catch handles it.
            Dim MyServices As New Services(CInt(MySelectedRecord(0).GetCellData("Hnumber")), True)
            Dim S As DialogResult = MyServices.ShowDialog(Me)
            If (S = Windows.Forms.DialogResult.OK) Then
                ReloadData("")
                ' Rows from GetSelectedRowsData are invalidated after the reload so that they
                ' redraw.
                For Each row As MyDataRow In GetSelectedRowsData()
                    row.InvalidateRow()
                Next
            End If
            MyServices.Dispose()

            ' Reload Alert objects cache
            Server.ReloadDevicesServices(Me.ParentForm, "devices")
            ' Reload Alert objects cache
            Server.ReloadIncidents(Me.ParentForm)
            ' reload all incidents
            ReloadIncidents()
            ReloadData("")
            DashboardForm.ReloadDashboardData()

        Catch expc As Exception
            ReloadData("")
            writelog(2, "Service update error " & Err.Description)
        End Try

    End Sub


End Class
