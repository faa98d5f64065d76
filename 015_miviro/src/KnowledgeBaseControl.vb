' Shows the Solutions table as a knowledge base grid built on the Grid base class. The overridden
' properties give Grid the connection, the LINQ type, the table, the Snumber key column and the
' Sname sort column it uses to load rows. The column layout is built once and cached, and
' CheckColumn turns stored dates and user numbers into display text cell by cell. Add and update
' open the KnowledgeBase dialog and reload only when it returns OK. Delete checks each selected
' solution against workflows, lets the user confirm in a DeleteList dialog, and commits the
' checked removals in one SubmitChanges.
Imports ActivityLibraryUserControls
Imports eyeShareGrid
Imports eyeShareDAL
Imports System.Data.Linq.SqlClient
Public Class KnowledgeBaseControl
    Inherits Grid

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Column cache, left Nothing until ColumnsInfoList is first read.
    ''' </summary>
    Private _ColumnsInfoList As List(Of ColumnInfo) = Nothing

    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(Solution)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Snumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Solutions"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Knoweldge Base"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Sname"
        End Get
    End Property

    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "Sname"
        End Get
    End Property

    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of IPanelClickedButton)
        Get
            ' Keeps the base panels and appends a copy panel bound to this grid.
            Dim tp = MyBase.TopPanels()
            tp.Add(New GridCopyPanel(Me))
            Return tp
        End Get
    End Property

    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            ' Builds a new Copy item wired to HandleCopy on every read and appends it to the base
            ' single-row menu.
            Dim toolstuff = MyBase.SingleRowMenuItems
            Dim CopyButton As New ToolStripMenuItem("Copy", Nothing, AddressOf HandleCopy)
            CopyButton.Size = New Drawing.Size(100, 22)
            CopyButton.Image = My.Resources.copy_24.ToBitmap
            toolstuff.Add(CopyButton)
            Return toolstuff
        End Get
    End Property


    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            ' The first read builds the list, and later reads return that same list instance.
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()

            End If
            Return _ColumnsInfoList
        End Get
    End Property

    ''' <summary>
    ''' CheckColumn converts cells by position, so Date_Open and Date_Modify must stay at indexes 3
    ''' and 4, and the two user-number columns at 5 and 6. Reordering these calls needs a matching
    ''' change there. The Snumber key column gets zero sizes and all flags False.
    ''' </summary>
    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)
        Dim cols As New List(Of eyeShareGrid.ColumnInfo)
        cols.Add(SetColumn("Snumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        cols.Add(SetColumn("Sname", "Name", GetType(String), 180, Integer.MaxValue - 1, True, True, False, True))
        cols.Add(SetColumn("Shortdesc", "Short Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        cols.Add(SetColumn("Date_Open", "Date Open", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        cols.Add(SetColumn("Date_Modify", "Date Modify", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        cols.Add(SetColumn("Unumber_Author", "Author", GetType(String), 80, Integer.MaxValue - 1, True, True, True, True))
        cols.Add(SetColumn("Unumber_Modify", "Modify", GetType(String), 80, Integer.MaxValue - 1, True, True, True, True))
        Return cols
    End Function

    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        ' Columns 3 and 4 hold dates that DisplayTime formats. Columns 5 and 6 hold user numbers
        ' that get_user_name turns into names. Any other column is returned unchanged.
        Select Case ColumnIndex
            Case 3
                Return GetInfo.DisplayTime(CDate(ColumnData), "")
            Case 4
                Return GetInfo.DisplayTime(CDate(ColumnData), "")
            Case 5
                Return GetInfo.get_user_name(CInt(ColumnData), False)
            Case 6
                Return GetInfo.get_user_name(CInt(ColumnData), False)
        End Select
        Return ColumnData
    End Function

    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Passes 0 and False, where HandleUpdate passes the row's Snumber and True. The grid
        ' reloads only if the dialog ends with OK.
        Using foo As New KnowledgeBase(0, False)
            If foo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReloadData("")
            End If
        End Using
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using smartdc As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
                Dim itemstodelete As New List(Of DeleteItem)
                Dim delitem As New DeleteItem
                ' Counts the rows that can be deleted. It goes up by one for each selected row and
                ' back down for each blocked row. For example, with 3 rows selected and one of
                ' them used by workflows, LoadDialog receives 2.
                Dim numtodelete As Integer = 0
                Dim wfv As New WorkflowVerifier.WorkflowVerifier(connectionstring)
                For Each r In GetSelectedRowsData()
                    numtodelete += 1 ' for handling if verify finds ok
                    Dim sNumber = CType(r.GetCellData("Snumber"), Integer)
                    Dim workflows As New List(Of String)
                    delitem = New DeleteItem
                    delitem.Index = sNumber
                    delitem.Name = CType(r.GetCellData("Sname"), String)
                    ' A non-empty list of workflow names blocks the item. It is shown unchecked
                    ' and disabled, and its HTML remark lists each referencing workflow on its own
                    ' line.
                    workflows = wfv.CanSolutionBeDeleted(sNumber)
                    If workflows.Count > 0 Then
                        delitem.Checked = False
                        delitem.Enabled = False
                        delitem.WorkflowCount = workflows.Count
                        Dim reference As String = ""
                        For Each workflow As String In workflows
                            reference += "<font color=""darkblue"">" & workflow & "</font><BR/>"
                        Next
                        delitem.Remark = "<font color=""darkred"">You may not delete this knowledge base. this knowledge base is being referenced by the following workflows: </font><BR/>" & reference
                        numtodelete -= 1
                    End If
                    itemstodelete.Add(delitem)

                Next
                Dim ShowDeletion As New DeleteList
                Dim cleared = ShowDeletion.LoadDialog("Delete Knowledge Base", itemstodelete, numtodelete, 0)
                ' Only items the dialog returns with Checked set are queued for deletion.
                For Each clearit In cleared
                    If clearit.Checked Then
                        ' Single throws if the row is gone. Control then jumps to Catch before
                        ' SubmitChanges, so none of the queued deletions are saved.
                        Dim itemtodelete = (From itemtosearch In smartdc.Solutions Where itemtosearch.Snumber = clearit.Index).Single
                        smartdc.Solutions.DeleteOnSubmit(itemtodelete)
                    End If
                Next
                ' All queued deletions are committed together after the loop.
                smartdc.SubmitChanges()
                ClearMultiSelection()
                ReloadData("")
            End Using
        Catch
            ReloadData("")
            writelog(2, "Knowledgebase delete error " & Err.Description)
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Grows = GetSelectedRowsData()
            ' Only the first selected row is edited. An empty selection throws here and is handled
            ' by Catch.
            Using foo As New KnowledgeBase(CType(Grows(0).GetCellData("Snumber"), Integer), True)
                If foo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    ReloadData("")
                    ' After the reload, the rows still reported as selected are invalidated so
                    ' they repaint with fresh data.
                    For Each r In GetSelectedRowsData()
                        r.InvalidateRow()
                    Next
                End If
            End Using
        Catch
            ReloadData("")
            writelog(2, "Knowledgebase update error " & Err.Description)
        End Try

    End Sub

End Class
