' Lists sites in a grid built on the shared Grid base class, which reads the table, key column,
' sort column, initial filter and column layout through the overridden properties here. Add and
' update open the Sites dialog and reload the grid only when it returns OK. Delete builds one
' entry per selected row, blocks site 0, lets the user confirm in a DeleteList dialog, then sets
' Status to 1 on each confirmed site and moves duties, accounts, user groups, hosts, incidents and
' logs that point at it to site 0 in a single SubmitChanges. After a delete, the grid, the
' server's site list, the site dictionary and the dashboard are reloaded in that order.
Imports brilaVikGrid
Imports brilaVikDAL
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Forms
Imports System.Linq.Expressions
Imports brilaVikDAL.DashboardDataProvider
Imports brilaVikDAL.Extensions
Imports System.Drawing
Imports System.TimeZoneInfo
Imports WorkflowVerifier

Public Class SitesControl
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
            Return GetType(Site)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Number"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Sites"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Sites"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Name"
        End Get
    End Property

    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            ' The grid first shows only rows with Status 0, and delete sets Status to 1, so
            ' deleted sites drop out of this initial view.
            Return "Status = 0"
        End Get
    End Property

    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "Name"
        End Get
    End Property

    Protected Overrides ReadOnly Property TopPanels() As List(Of brilaVikGrid.IPanelClickedButton)
        Get
            ' The base panels are kept and a copy panel is appended after them.
            Dim res As List(Of IPanelClickedButton) = MyBase.TopPanels
            res.Add(New brilaVikGrid.GridCopyPanel(Me))
            Return res
        End Get
    End Property

    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim res As List(Of ToolStripItem) = MyBase.SingleRowMenuItems

            ' A Copy entry wired to HandleCopy is added after the base class's single-row items.
            Dim itemCopy As New ToolStripMenuItem("Copy", Nothing, New System.EventHandler(AddressOf Me.HandleCopy))
            itemCopy.Size = New Size(100, 22)
            itemCopy.Image = My.Resources.copy_24.ToBitmap
            res.Add(itemCopy)

            Return res
        End Get
    End Property

    Private _ColumnsInfoList As System.Collections.Generic.List(Of brilaVikGrid.ColumnInfo) = Nothing

    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of brilaVikGrid.ColumnInfo)
        Get
            ' Column definitions are built on the first read and then cached for the life of the
            ' control.
            If (_ColumnsInfoList Is Nothing) Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

    Private Function GetGridColumns() As System.Collections.Generic.List(Of brilaVikGrid.ColumnInfo)
        Dim res As New List(Of brilaVikGrid.ColumnInfo)
        ' The order here is Number, Name, Description, TimeZone, which puts TimeZone at index 3;
        ' CheckColumn depends on that index.
        res.Add(SetColumn("Number", "Number", GetType(Integer), 0, 0, False, False, False, False))
        res.Add(SetColumn("Name", "Name", GetType(String), 180, Integer.MaxValue - 1, True, True, False, True))
        res.Add(SetColumn("Description", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        res.Add(SetColumn("TimeZone", "Time Zone", GetType(String), 80, Integer.MaxValue - 1, True, True, True, True))
        Return res
    End Function


    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        ' Index 3 is TimeZone as ordered in GetGridColumns, so reordering the columns there breaks
        ' this check. The stored time zone id is shown as its display name, and
        ' FindSystemTimeZoneById throws if the id is not found.
        If ColumnIndex = 3 Then ' Time Zone
            Return FindSystemTimeZoneById(CStr(ColumnData)).DisplayName
        End If
        Return ColumnData
    End Function

#Region "MenuHandler"

    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Number 0 with False opens the dialog for a new site, while HandleUpdate passes an
        ' existing number with True.
        Dim MyDialog As New Sites(0, False)
        If (MyDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            ' The grid reloads only on OK, and the dialog is disposed in either case.
            ReloadData("")
        Else
            'nothing
        End If
        MyDialog.Dispose()
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' One data context spans the whole delete, so every status change and reassignment is
            ' written in the single SubmitChanges below.
            Using data As DashboardDataAccessContext = brilaVikDAL.DashboardDataProvider.GetDashBoardData()

                Dim NeedsReload As Boolean = False
                Dim DeleteItems As New List(Of DeleteItem)
                Dim Item As New DeleteItem
                ' Deletedcount counts up once per selected row and back down once per blocked row,
                ' giving the number of rows that can be deleted; it is passed to the dialog.
                Dim Deletedcount As Integer = 0

                Dim verifier As New WorkflowVerifier.WorkflowVerifier(CStr(connectionstring))
                For Each DashboardDataRow As brilaVikGrid.MyDataRow In GetSelectedRowsData()
                    Deletedcount += 1
                    ' The site Number is the key used later to find the site and to re-point its
                    ' references.
                    Dim cell As Integer = CInt(DashboardDataRow.GetCellData("Number"))
                    Dim WFlist As New List(Of String)

                    Item = New DeleteItem()
                    Item.Index = cell
                    Item.Name = CStr(DashboardDataRow.GetCellData("Name"))
                    ' Site 0 is the default that references are moved to, so it cannot be deleted
                    ' itself; its entry is still listed, but unchecked and disabled. For example,
                    ' selecting sites 0, 4 and 7 leaves Deletedcount at 2.
                    If cell = 0 Then
                        Item.Checked = False
                        Item.Enabled = False
                        Item.Remark = "Delete default site is illegal"
                        Deletedcount -= 1
                    ElseIf WFlist.Count > 0 Then
                        Item.Checked = False
                        Item.Enabled = False
                        Item.WorkflowCount = WFlist.Count

                        Dim WFStr As String = ""
                        For Each workflowitem As String In WFlist
                            WFStr &= "<font color=""darkblue"">" & workflowitem & "</font><BR/>"
                        Next

                        Item.Remark = "<font color=""darkred"">You may not delete this site. this site is being referenced by the following workflows: </font><BR/>" & WFStr

                        Deletedcount -= 1

                    End If
                    ' Blocked rows are added as well, so the dialog can show each one with its
                    ' remark.
                    DeleteItems.Add(Item)

                Next

                Dim MyDeleteList As New DeleteList
                ' The list returned by the dialog replaces the built one, and only items it
                ' returns as Checked are processed.
                DeleteItems = MyDeleteList.LoadDialog("Delete Sites", DeleteItems, Deletedcount, 0)

                For Each selectedItem As DeleteItem In DeleteItems
                    If selectedItem.Checked Then
                        'Mark the site as deleted
                        Dim main As Site = data.Sites.Single(Function(Itemtodelete) Itemtodelete.Number = selectedItem.Index)
                        ' The site row is kept and only marked with Status 1, which hides it from
                        ' the Status = 0 query.
                        main.Status = 1

                        'Update Duty
                        For Each dut As Duty In data.Duties.Where(Function(Itemtoupdate) Itemtoupdate.Site = selectedItem.Index)
                            ' Dependent rows are reassigned to the default site 0 rather than
                            ' deleted.
                            dut.Site = 0
                        Next
                        'update account
                        For Each agentuser As Account In data.Accounts.Where(Function(Itemtoupdate) Itemtoupdate.Site = selectedItem.Index)
                            agentuser.Site = 0
                        Next

                        For Each usuaro As Users_Group In data.Users_Groups.Where(Function(Itemtoupdate) Itemtoupdate.Site = selectedItem.Index)
                            usuaro.Site = 0
                        Next

                        'update host
                        For Each h As Host In data.Hosts.Where(Function(Itemtoupdate) Itemtoupdate.Site = selectedItem.Index)
                            h.Site = 0
                        Next

                        For Each inci As Incident In data.Incidents.Where(Function(Itemtoupdate) Itemtoupdate.Site = selectedItem.Index)
                            inci.Site = 0
                        Next

                        For Each lo As log In data.logs.Where(Function(Itemtoupdate) Itemtoupdate.Site = selectedItem.Index)
                            lo.Site = 0
                        Next

                        NeedsReload = True
                    End If
                Next

                ' This runs even when no item was checked, since it sits outside the loop.
                data.SubmitChanges()

                If NeedsReload Then
                    ' The multi-selection is cleared before reloading, because the deleted rows
                    ' leave the view.
                    ClearMultiSelection()
                    ReloadData("")
                    ' The server's site list and the site dictionary are refreshed so other views
                    ' stop offering the deleted sites.
                    Server.LoadSites(Me.ParentForm)
                    ' force a reload of the sites dictionary on delete
                    SiteDictionary = GetInfo.Load_Sites()
                    DashboardForm.ReloadDashboardData()
                End If

            End Using
        Catch
            ' Any exception in the delete, including from Single or SubmitChanges, ends here: the
            ' grid is reloaded and the error is logged at level 2, without being rethrown.
            ReloadData("")
            writelog(2, "Site delete error " & Err.Description)
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim SelectedRowsData As List(Of brilaVikGrid.MyDataRow) = GetSelectedRowsData()
            ' Only the first selected row is edited, and True opens the existing site by its
            ' number; an empty selection throws here and is handled by the Catch block.
            Dim MyDialog As New Sites(CInt(SelectedRowsData(0).GetCellData("Number")), True)

            If (MyDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                ReloadData("")
                ' Unlike add, a confirmed update also reloads the dashboard data.
                DashboardForm.ReloadDashboardData()
            Else
                'nothing
            End If
            MyDialog.Dispose()
        Catch
            ' A failure in the update is handled the same way as in delete: the grid is reloaded
            ' and the error is logged at level 2.
            ReloadData("")
            writelog(2, "site update error " & Err.Description)
        End Try

    End Sub

#End Region
End Class
