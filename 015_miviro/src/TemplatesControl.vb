' Gives the grid base class the table, key column, sort column and column layout for a list of
' templates, and wires up the add, edit, copy and delete actions. Add and edit open a modal
' Templates form and reload the grid only when it returns OK. Delete asks a workflow verifier
' which workflows reference each selected template. It shows the selection in a confirmation
' dialog with referenced templates locked out, then removes the checked ones through a data
' context in one submit. Errors during edit and delete are logged and followed by a reload.
Imports eyeShareGrid
Imports eyeShareDAL
Public Class TemplatesControl
    Inherits Grid
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

#Region "Public Overrides"

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(Template)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Tnumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Templates"

        End Get
    End Property
    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Templates"
        End Get
    End Property


    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Tname"
        End Get
    End Property

    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "Tname"
        End Get
    End Property


    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of IPanelClickedButton)
        Get
            ' Keeps the base panels and appends a copy panel bound to this grid.
            Dim MyList As System.Collections.Generic.List(Of IPanelClickedButton) = MyBase.TopPanels
            MyList.Add(New GridCopyPanel(Me))
            Return (MyList)
        End Get

    End Property
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim MyMenuItems As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem) = MyBase.SingleRowMenuItems
            ' Added after the base single-row items; clicking it calls HandleCopy.
            Dim d As New System.Windows.Forms.ToolStripMenuItem("Copy", Nothing, AddressOf HandleCopy)
            d.Size = New System.Drawing.Size(100, 22)
            d.Image = My.Resources.copy_24.ToBitmap
            MyMenuItems.Add(d)
            Return MyMenuItems
        End Get

    End Property

    ''' <summary>
    ''' Filled on the first read of ColumnsInfoList and reused afterwards, so GetGridColumns runs
    ''' once per control.
    ''' </summary>
    Dim _ColumnsInfoList As Generic.List(Of ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As Generic.List(Of ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

    Private Function GetGridColumns() As System.Collections.Generic.List(Of ColumnInfo)
        Dim MyColumns As New System.Collections.Generic.List(Of ColumnInfo)

        ' The key column gets zeros for both numeric arguments and False for every flag, unlike
        ' the two text columns below it.
        MyColumns.Add(SetColumn("Tnumber", "Number", GetType(System.Int32), 0, 0, False, False, False, False))
        MyColumns.Add(SetColumn("Tname", "Name", GetType(System.String), 180, 2147483646, True, True, False, True))
        MyColumns.Add(SetColumn("Tdescription", "Description", GetType(System.String), 200, Integer.MaxValue, True, True, False, True))
        Return MyColumns
    End Function

    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        ' Cell data is passed through unchanged, so no column gets special formatting.
        Return ColumnData

    End Function

    Protected Overrides Sub HandleAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Arguments 0 and False open the form without an existing template, whereas HandleUpdate
        ' passes a real number and True.
        Dim myform As New Templates(0, False)

        If myform.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ReloadData("")
        End If
        ' ShowDialog does not dispose the form, so it is disposed here whatever the result.
        myform.Dispose()
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


            Using db As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
                Dim itemstodeletelist As New List(Of DeleteItem)
                Dim newitem As New DeleteItem

                ' Counts deletable rows: it goes up for every selected row and back down for each
                ' referenced one, so 3 selected with 1 referenced gives 2, which is passed to the
                ' dialog.
                Dim mycount As Integer = 0
                Dim wf As New WorkflowVerifier.WorkflowVerifier(connectionstring)
                For Each SelectedRow In GetSelectedRowsData()
                    mycount += 1
                    Dim tnumber As Integer = SelectedRow.GetCellData("Tnumber")
                    Dim RefList As New List(Of String)
                    newitem = New DeleteItem
                    newitem.Index = tnumber
                    newitem.Name = CStr(SelectedRow.GetCellData("Tname"))
                    ' A non-empty list means workflows still use the template, so the item is
                    ' unchecked and disabled, and each workflow name is added to an HTML remark.
                    RefList = wf.CanTemplateBeDeleted(tnumber)
                    If RefList.Count > 0 Then
                        newitem.Checked = False
                        newitem.Enabled = False
                        newitem.WorkflowCount = RefList.Count
                        Dim remarks As String = ""
                        For Each line As String In RefList
                            remarks &= "<font color=""darkblue"">" & line & "</font><BR/>"
                        Next
                        newitem.Remark = "<font color=""darkred"">You may not delete this template. this template is being referenced by the following workflows: </font><BR/>" & remarks
                        mycount -= 1
                    End If
                    itemstodeletelist.Add(newitem)
                Next

                Dim mylist As New DeleteList
                ' The list returned by the dialog decides what is removed; only items still
                ' Checked are deleted below.
                itemstodeletelist = mylist.LoadDialog("Delete Templates", itemstodeletelist, mycount, 0)

                For Each Itemtodelete As DeleteItem In itemstodeletelist
                    If Itemtodelete.Checked = True Then
                        ' Single throws if no row or more than one row matches, which jumps to the
                        ' Catch before anything is submitted.
                        Dim ItemtoDeleteinDB As Template = (From Itemtodelete1 In db.Templates _
                                                                Where Itemtodelete1.Tnumber = Itemtodelete.Index).Single
                        db.Templates.DeleteOnSubmit(ItemtoDeleteinDB)
                    End If
                Next
                ' All deletions go in one submit after the loop, so an exception earlier leaves
                ' the database untouched.
                db.SubmitChanges()
                ClearMultiSelection()
                ReloadData("")
            End Using
        Catch
            ' Reloads the grid so it reflects the database after a failed delete, then logs
            ' Err.Description.
            ReloadData("")
            writelog(LogType.errorType, "Template delete error " & Err.Description)
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim mylist = GetSelectedRowsData()
            ' Only the first selected row is edited; with no selection the index throws and the
            ' Catch logs it.
            Dim myform As New Templates(mylist(0).GetCellData("Tnumber"), True)

            If myform.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReloadData("")
                ' Rows that are still selected after the reload are invalidated so they repaint
                ' with the edited values.
                For Each r In GetSelectedRowsData()
                    r.InvalidateRow()
                Next
            End If
            myform.Dispose()
        Catch
            ReloadData("")
            writelog(LogType.errorType, "Template update error " & Err.Description)
        End Try

    End Sub
#End Region


End Class
