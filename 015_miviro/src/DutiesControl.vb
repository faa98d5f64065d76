' Lists the Duty table in a grid built on eyeShareGrid.Grid, sorted by Dname, with Copy available
' from a top panel and from the single-row menu. Adding and editing open the Duties dialog and
' reload the grid only when it returns OK. Deleting first asks WorkflowVerifier which workflows
' reference each selected duty, then lists every selected duty in a DeleteList dialog where
' referenced ones are unchecked and disabled. Only the items still checked when the dialog returns
' are removed through one data context and a single SubmitChanges call.
Imports System.Drawing
Public Class DutiesControl
    Inherits eyeShareGrid.Grid

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub


    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return Public_Subs.connectionstring
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(eyeShareDAL.Duty)
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Dnumber"
        End Get
    End Property
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Duty"
        End Get
    End Property
    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Duties"
        End Get
    End Property
    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Dname"
        End Get
    End Property

    ''' <summary>
    ''' Column 1 of the grid is treated as the name column, so this name must match the second entry
    ''' in GetGridColumns.
    ''' </summary>
    Protected Overrides ReadOnly Property Name_ColumnName() As String
        'to change the name column name change here (column 1)
        Get
            Return "Dname"
        End Get
    End Property


    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            ' Keeps the base panels and appends a copy panel bound to this grid.
            Dim Result As List(Of eyeShareGrid.IPanelClickedButton) = MyBase.TopPanels
            Result.Add(New eyeShareGrid.GridCopyPanel(Me))
            Return Result
        End Get
    End Property
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim list As List(Of System.Windows.Forms.ToolStripItem) = MyBase.SingleRowMenuItems
            ' A new Copy item wired to HandleCopy is created each time the menu list is read.
            Dim itm As New Windows.Forms.ToolStripMenuItem("Copy", Nothing, AddressOf Me.HandleCopy) With {.Size = New Size(100, 22)}
            itm.Image = My.Resources.copy_24.ToBitmap
            list.Add(itm)
            Return list
        End Get
    End Property
    Private _ColumnsInfoList As List(Of eyeShareGrid.ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            ' Built on first use and reused for the lifetime of the control.
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)
        Dim Result As New List(Of eyeShareGrid.ColumnInfo)
        Result.Add(SetColumn("Dnumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        '1 is the name column
        Result.Add(SetColumn("Dname", "Name", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        ' Dnumber is the key used by delete and update, and its position 0 comes before the name
        ' column at index 1.
        Result.Add(SetColumn("ddescp", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        Return Result
    End Function

    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Return ColumnData
    End Function

    Protected Overrides Sub HandleAdd(sender As Object, e As System.EventArgs)

        ' The dialog is opened with 0 and False, where HandleUpdate passes the row's Dnumber and
        ' True; Using disposes it whichever button closes it.
        Using CFD As New Duties(0, False)
            If CFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReloadData("")
            End If
        End Using
    End Sub

    Protected Overrides Sub HandleDelete(sender As Object, e As System.EventArgs)
        Try
            Using DC As eyeShareDAL.DashboardDataAccessContext = eyeShareDAL.DashboardDataProvider.GetDashBoardData()
                ' Counts the selected duties that may be deleted; it is passed to the delete
                ' dialog.
                Dim ralaCount As Integer = 0
                Dim theItemsList As New List(Of DeleteItem)

                Dim ralaItem As New DeleteItem
                Dim theItemIndex As Integer
                Dim theMyDataRows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()

                ralaCount = 0
                Dim WFV As New WorkflowVerifier.WorkflowVerifier(connectionstring)
                For Each theMyDataRow As eyeShareGrid.MyDataRow In theMyDataRows
                    ralaCount += 1
                    theItemIndex = theMyDataRow.GetCellData("Dnumber")
                    Dim wflist As New List(Of String)
                    ralaItem = New DeleteItem
                    ralaItem.Index = theItemIndex
                    ralaItem.Name = theMyDataRow.GetCellData("Dname")

                    ' A non-empty list means workflows still reference the duty, e.g. two names
                    ' give WorkflowCount 2, a disabled unchecked item, one fewer in ralaCount, and
                    ' a remark listing both names in dark blue.
                    wflist = WFV.CanShiftBeDeleted(theItemIndex)
                    If wflist.Count > 0 Then
                        ralaItem.Checked = False
                        ralaItem.Enabled = False
                        ralaItem.WorkflowCount = wflist.Count
                        Dim str As String = ""
                        For Each wf As String In wflist
                            str = String.Concat(str, "<font color=""darkblue"">", wf, "</font><BR/>")
                        Next
                        ralaItem.Remark = "<font color=""darkred"">You may not delete this duty. this duty is being referenced by the following workflows: </font><BR/>" & str
                        ralaCount -= 1
                    End If
                    theItemsList.Add(ralaItem)
                Next

                Dim y As New DeleteList
                ' The dialog returns the list with the user's choices; only items left Checked are
                ' deleted below.
                theItemsList = y.LoadDialog("Delete Duties", theItemsList, ralaCount, 0)

                For Each d As DeleteItem In theItemsList
                    If d.Checked = True Then
                        ' Single throws unless exactly one Duty has that Dnumber, and the
                        ' exception goes to the Catch before SubmitChanges, so none of the queued
                        ' deletions are saved.
                        Dim Itemtodelete = (From dutyItem In DC.Duties Where dutyItem.Dnumber = d.Index).Single
                        DC.Duties.DeleteOnSubmit(Itemtodelete)
                    End If
                Next
                ' All deletions are sent to the database together in this one call.
                DC.SubmitChanges()

                ClearMultiSelection()
                ReloadData("")
            End Using
        Catch
            ' On any failure the grid is reloaded to show the stored state and the error is logged
            ' at level 2.
            ReloadData("")
            writelog(2, "Duty delete error " & Err.Description)
        End Try

    End Sub

    Protected Overrides Sub HandleUpdate(sender As Object, e As System.EventArgs)
        Try
            Dim theMyDataRows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            ' The dialog edits the duty in the first selected row.
            Using cfu As New Duties(theMyDataRows(0).GetCellData("Dnumber"), True)
                If cfu.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ReloadData("")
                    ' After a successful save, the selected rows are redrawn so they show the
                    ' reloaded values.
                    For Each theMyDataRow As eyeShareGrid.MyDataRow In GetSelectedRowsData()
                        theMyDataRow.InvalidateRow()
                    Next

                End If
            End Using
        Catch
            ReloadData("")
            writelog(2, "Duty update error " & Err.Description)
        End Try

    End Sub


End Class
