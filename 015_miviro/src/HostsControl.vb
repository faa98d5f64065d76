' Shows non-deleted hosts of device type 0 from the Hosts table in a grid, keyed by Hnumber and
' sorted by Hname, by overriding the settings of the eyeShareGrid.Grid base class. The column list
' is built once on first use, and CheckColumn turns the stored Platform and Site values into
' display names by column position. Add and update open the Hosts dialog. On OK they call
' Server.ReloadDevicesServices and Server.ReloadIncidents, then refresh incidents and the grid.
' Delete gathers the objects that still reference each selected host and shows them in a
' DeleteList dialog. It then removes the checked hosts, with their type-7 conditions, in one
' SubmitChanges.
Imports System.Collections.Generic
Imports System.Linq
Imports Infragistics.Win.UltraWinGrid
Imports System.Linq.Expressions
Imports eyeShareDAL
Imports System.Windows.Forms

Public Class HostsControl
    Inherits eyeShareGrid.Grid


    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Columns "

    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As Type
        Get
            Return GetType(eyeShareDAL.Host)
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
            Return "Devices"
        End Get
    End Property
    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Hname"
        End Get
    End Property
    ''' <summary>
    ''' This is the initial search condition; it limits the grid to rows whose Deleted and
    ''' DeviceType columns are both 0.
    ''' </summary>
    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            Return " Deleted = 0 and DeviceType = 0 "
        End Get
    End Property
    ''' <summary>
    ''' Holds the column definitions; it stays Nothing until ColumnsInfoList is first read.
    ''' </summary>
    Dim _ColumnsInfoList As List(Of eyeShareGrid.ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            ' The list is built on the first read only, so every later read returns the same list
            ' instance.
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

#Region " Fill Columns"
    ''' <summary>
    ''' Position in this list matters: CheckColumn picks columns by index, with Platform at 4 and
    ''' Site at 5, so inserting or reordering entries shifts that mapping.
    ''' </summary>
    Private Function GetGridColumns() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Dim l As New List(Of eyeShareGrid.ColumnInfo)
        l.Add(SetColumn("Hnumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        l.Add(SetColumn("Hname", "Name", GetType(String), 180, 2147483646, True, True, False, True))
        l.Add(SetColumn("Hdescription", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        l.Add(SetColumn("IPAddress", "IP Address", GetType(String), 80, 2147483646, True, True, False, True))
        l.Add(SetColumn("Platform", "Platform", GetType(String), 80, 2147483646, True, True, True, True))
        l.Add(SetColumn("Site", "Site", GetType(String), 80, 2147483646, True, True, True, True))
        Return l
    End Function
#End Region

    ''' <summary>
    ''' Converts raw cell values for display by column index: Platform codes go through
    ''' GetInfo.GetOSName and Site codes through GetInfo.GetSiteName, and every other column is
    ''' returned unchanged.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Select Case ColumnIndex
            Case 5
                Return GetInfo.GetSiteName(ColumnData)
            Case 4
                Return GetInfo.GetOSName(ColumnData)
            Case Else
                Return ColumnData
        End Select

    End Function

#End Region


    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Passing 0 and False opens the dialog for a new host, whereas HandleUpdate passes the
        ' selected Hnumber and True.
        Using objForm As Hosts = New Hosts(0, False)
            If objForm.ShowDialog(Me) = DialogResult.OK Then
                Server.ReloadDevicesServices(ParentForm, "devices")
                Server.ReloadIncidents(ParentForm)
                ReloadIncidents()
                ReloadData("")
            End If
        End Using
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Using datacontext As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData

                Dim removed_list_of_incids As IEnumerable(Of eyeShareDAL.Incident)
                Dim removed_list_of_conds As IEnumerable(Of Conditions_Array)
                Dim removed_list_of_modules As IEnumerable(Of eyeShareDAL.Module)

                Dim d As New List(Of DeleteItem)
                Dim itm As New DeleteItem
                ' Starts as the number of selected rows and loses one for each row that turns out
                ' to be blocked, so it reaches LoadDialog as the number of deletable rows; for
                ' example, 3 selected rows with one referenced by both an incident and a module
                ' give 2.
                Dim count_to_remove As Integer = 0
                Dim devices_to_delete As Boolean = False

                Dim myverifier As New WorkflowVerifier.WorkflowVerifier(connectionstring)

                For Each r As eyeShareGrid.MyDataRow In GetSelectedRowsData()

                    ' Makes sure a row lowers count_to_remove only once, even when several kinds
                    ' of reference match it.
                    Dim found_item_to_remove_checked_status As Boolean = False
                    count_to_remove += 1
                    Dim _Hnumber As Integer = r.GetCellData("Hnumber")
                    Dim workflows As New List(Of String)
                    itm = New DeleteItem
                    itm.Index = _Hnumber
                    itm.Name = CType(r.GetCellData("Hname"), String)
                    ' A non-empty result lists the workflows that reference this host and blocks
                    ' the row.
                    workflows = myverifier.CanHostBeDeleted(_Hnumber)
                    Dim remark As String = ""

                    ' These LINQ queries are deferred, so each .Count below, including those in
                    ' the ElseIf, runs them against the data context again.
                    removed_list_of_incids = (From Itemtosearch As eyeShareDAL.Incident In datacontext.Incidents
                   Where Itemtosearch.Host_number = itm.Index _
                   And Itemtosearch.Object_Type = 0)

                    removed_list_of_conds = (From Itemtosearch As Conditions_Array In datacontext.Conditions_Arrays
                       Where Itemtosearch.Object = itm.Index _
                       And Itemtosearch.Type = 7)

                    removed_list_of_modules = (From Itemtosearch As eyeShareDAL.Module In datacontext.Modules
                       Where Itemtosearch.Mip = itm.Index)

                    If removed_list_of_incids.Count > 0 Then
                        itm.Checked = False
                        itm.Enabled = False
                        For Each incid As eyeShareDAL.Incident In removed_list_of_incids
                            remark = remark & "<font color=""darkblue"">Incident " & incid.Object_Name & " - " & incid.Class_Name & "</font><BR/>"
                        Next
                        If Not found_item_to_remove_checked_status Then
                            count_to_remove = count_to_remove - 1
                        End If
                        found_item_to_remove_checked_status = True
                        itm.Remark = remark
                    End If
                    ' Conditions uncheck the row but leave it enabled, so the user can still
                    ' choose to delete the host; the loop after the dialog then removes those
                    ' conditions with it.
                    If removed_list_of_conds.Count > 0 Then
                        itm.Checked = False
                        For Each citizencond As Conditions_Array In removed_list_of_conds
                            remark = remark & "<font color=""darkblue"">Condition " & GetInfo.get_condition_name(citizencond.CCNumber) & "</font><BR/>"
                        Next
                        If Not found_item_to_remove_checked_status Then
                            count_to_remove = count_to_remove - 1
                        End If
                        found_item_to_remove_checked_status = True
                        itm.Remark = remark
                    End If
                    If removed_list_of_modules.Count > 0 Then
                        itm.Checked = False
                        itm.Enabled = False
                        For Each citymod As eyeShareDAL.Module In removed_list_of_modules

                            ' Looks the module up again by Mnumber; Single throws unless exactly
                            ' one row matches, and that exception ends up in the Catch block.
                            Dim citizenmod As eyeShareDAL.Module = (From Itemtosearch As eyeShareDAL.Module In datacontext.Modules _
                            Where Itemtosearch.Mnumber = citymod.Mnumber).Single

                            remark = remark & "<font color=""darkblue"">Module " & citizenmod.Mname & "</font><BR/>"
                        Next
                        If Not found_item_to_remove_checked_status Then
                            count_to_remove = count_to_remove - 1
                        End If
                        found_item_to_remove_checked_status = True
                        itm.Remark = remark
                    End If

                    If workflows.Count > 0 Then
                        itm.Checked = False
                        itm.Enabled = False
                        itm.WorkflowCount = workflows.Count
                        ' The remark is reset here, so a workflow list replaces any incident,
                        ' condition or module text already gathered for this row.
                        remark = ""
                        For Each workflow As String In workflows
                            remark = remark & "<font color=""darkblue"">Workflow " & workflow & "</font><BR/>"
                        Next
                        itm.Remark = remark
                        If Not found_item_to_remove_checked_status Then
                            count_to_remove = count_to_remove - 1
                        End If
                        found_item_to_remove_checked_status = True
                    End If
                    ' Workflows take precedence when choosing the heading, so the remark gets
                    ' exactly one of the two prefixes, or none when nothing references the host.
                    If workflows.Count > 0 Then
                        itm.Remark = "You may not delete this device. This device is being referenced by the following workflows: <BR/>" & itm.Remark
                    ElseIf removed_list_of_incids.Count > 0 Or _
                            removed_list_of_conds.Count > 0 Or _
                            removed_list_of_modules.Count > 0 Then
                        itm.Remark = "You may not delete this device. This device is being referenced by the following objects: <BR/>" & itm.Remark
                    End If

                    d.Add(itm)
                Next

                'end of loop
                'now I show the dialog...
                Dim dlg As New DeleteList
                ' LoadDialog returns the list after the user's choices, and only entries with
                ' Checked set are deleted below.
                d = dlg.LoadDialog("Delete Devices", d, count_to_remove, 0)
                'here is where I delete everything 
                For Each dr In d
                    If dr.Checked Then
                        ' This uses the same filter as the earlier condition query; the host's
                        ' conditions are queued for deletion together with the host, and both are
                        ' committed by one SubmitChanges.
                        Dim device_conds As IEnumerable(Of Conditions_Array) = (From Itemtosearch As Conditions_Array In datacontext.Conditions_Arrays
                           Where Itemtosearch.Object = dr.Index _
                           And Itemtosearch.Type = 7)
                        datacontext.Conditions_Arrays.DeleteAllOnSubmit(device_conds)
                        ' Single throws if the host row no longer exists, which sends control to
                        ' the Catch block before anything is submitted.
                        Dim dr_device As eyeShareDAL.Host = (From Itemtodelete As eyeShareDAL.Host In datacontext.Hosts _
                        Where Itemtodelete.Hnumber = dr.Index).Single
                        datacontext.Hosts.DeleteOnSubmit(dr_device)
                        devices_to_delete = True
                    End If
                Next

                ' This runs even when no row was checked, and the early return that follows then
                ' skips the reloads.
                datacontext.SubmitChanges()

                If Not devices_to_delete Then
                    Return ' No need to reload since nothing was actually deleted.
                End If

                ' These reloads run in the same order as after an add:
                ' Server.ReloadDevicesServices and Server.ReloadIncidents, then local incidents,
                ' selection clearing, the grid and the dashboard data.
                Server.ReloadDevicesServices(ParentForm, "devices")
                Server.ReloadIncidents(ParentForm)
                ReloadIncidents()
                ClearMultiSelection()
                ReloadData("")

                DashboardForm.ReloadDashboardData()

            End Using

        Catch exp As Exception
            ' Any failure in the queries, the dialog or the submit lands here; the grid is
            ' reloaded and Err.Description is logged at level 2.
            ReloadData("")
            writelog(2, "Device delete error " & Err.Description)
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Only the first selected row is edited; with no selection, rows(0) throws and the
            ' Catch block handles it.
            Dim rows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            Using objForm As Hosts = New Hosts(rows(0).GetCellData("Hnumber"), True)
                If objForm.ShowDialog(Me) = DialogResult.OK Then
                    ReloadData("")

                    ' Each selected row is invalidated after the reload so that it repaints with
                    ' the edited values.
                    For Each r As eyeShareGrid.MyDataRow In GetSelectedRowsData()
                        r.InvalidateRow()
                    Next


                End If
            End Using
            ' These reloads run whether or not the dialog returned OK, so cancelling still
            ' refreshes devices, incidents, the grid and the dashboard.
            Server.ReloadDevicesServices(ParentForm, "devices")
            Server.ReloadIncidents(ParentForm)
            ReloadIncidents()
            ReloadData("")

            DashboardForm.ReloadDashboardData()
        Catch
            ReloadData("")
            writelog(2, "Device update error " & Err.Description)
        End Try
    End Sub
End Class
