' Shows message objects from the Objects table in a grid built on Grid, keyed by Onumber and
' sorted by Tname. The column list is built once and cached. CheckColumn replaces the numeric
' Otype with an icon bitmap whose Tag carries a text label. Add opens the Objects dialog as a
' message object, and update picks the dialog's Objecttype from the row's Otype. Delete flags
' objects that conditions reference and lets the user confirm. Checked objects are removed
' together with their condition rows in one commit, and the server's conditions are reloaded when
' anything was deleted.
Imports ActivityLibraryUserControls
Imports eyeShareGrid
Imports eyeShareDAL

Public Class MessageObjectsControl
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
            Return GetType(eyeShareDAL.[Object])
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Onumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Objects"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Message Objects"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Tname"
        End Get
    End Property
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            ' The first read builds the list, and later reads return that same instance.
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property
    ''' <summary>
    ''' Otype must stay at index 1, because that is the only index CheckColumn converts into an
    ''' icon. The Onumber key column gets zero sizes and all flags False.
    ''' </summary>
    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)
        Dim cols As New List(Of eyeShareGrid.ColumnInfo)
        cols.Add(SetColumn("Onumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        cols.Add(SetColumn("Otype", "Type", GetType(Bitmap), 65, 65, False, True, True, True))
        cols.Add(SetColumn("Tname", "Name", GetType(String), 180, Integer.MaxValue, True, True, False, True))
        cols.Add(SetColumn("Tobject", "Value", GetType(String), 200, Integer.MaxValue - 1, True, True, False, True))
        cols.Add(SetColumn("Odescp", "Description", GetType(String), 200, Integer.MaxValue - 1, True, True, False, True))
        Return cols
    End Function

    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Dim bit As Bitmap = Nothing
        ' Type codes map to icons: 1 is source, 6 is target address, 2 is subject and 3 is body.
        ' For example, Otype 2 gives the header_mail icon tagged "Subject". Any other code returns
        ' Nothing, so that cell shows no image.
        If ColumnIndex = 1 Then
            Select Case ColumnData
                Case 1
                    bit = My.Resources.mail_box_back_24.ToBitmap
                    bit.Tag = "Source"
                Case 6
                    bit = My.Resources.mail_box_next_24.ToBitmap
                    bit.Tag = "Destinaton"
                Case 2
                    bit = My.Resources.header_mail_24.ToBitmap
                    bit.Tag = "Subject"
                Case 3
                    bit = My.Resources.mail_body_24.ToBitmap
                    bit.Tag = "Body"
            End Select

            Return bit
        End If

        Return ColumnData
    End Function

    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Opens the dialog with number 0 and False, typed as a message object. The grid reloads
        ' only on OK.
        Using foo As New Objects(0, False, Objecttype.Messageobject)
            If foo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReloadData("")
            End If
        End Using
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using smartdc As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
                Dim reloadconditions As Boolean = False
                Dim itemstodelete As New List(Of DeleteItem)
                Dim delitem As New DeleteItem
                ' Ends as the count of unreferenced rows, incremented per row and decremented for
                ' each referenced one. LoadDialog receives this count.
                Dim numtodelete As Integer = 0
                For Each r In GetSelectedRowsData()
                    Dim iNumber = CType(r.GetCellData("Onumber"), Integer)
                    ' Each row is looked up with its stored Otype, the type code conditions use
                    ' for it, so only conditions of that type count as references.
                    Dim iType As Integer = r.GetCellData("Otype")
                    numtodelete += 1
                    delitem = New DeleteItem
                    delitem.Index = iNumber
                    delitem.Name = CType(r.GetCellData("Tname"), String)
                    ' The query is deferred, so Count runs one database query and the For Each
                    ' below runs it again.
                    Dim conditions = From itemtosearch In smartdc.Conditions_Arrays Where itemtosearch.Object = iNumber And itemtosearch.Type = iType Select itemtosearch
                    If conditions.Count > 0 Then
                        ' A referenced object starts unchecked but stays enabled, so the user can
                        ' still tick it. Its conditions are then deleted along with it further
                        ' down. The remark names each referencing condition on its own line.
                        delitem.Checked = False
                        delitem.Enabled = True
                        Dim reference As String = ""
                        For Each condition In conditions
                            reference += "<font color=""darkblue"">" & GetInfo.get_condition_name(condition.CCNumber) & "</font><BR/>"
                        Next
                        delitem.Remark = "Message object is being referenced by the following conditions: <BR/>" & reference
                        numtodelete -= 1
                    End If
                    itemstodelete.Add(delitem)
                Next

                Dim ShowDeletion As New DeleteList
                Dim cleared = ShowDeletion.LoadDialog("Delete Message Objects", itemstodelete, numtodelete, 0)
                For Each clearit In cleared
                    If clearit.Checked Then
                        ' Before an object is removed, the condition rows that point at its number
                        ' with a Type below Objectseq.ruletype are queued for deletion.
                        Dim conditionsToDelete = From itemtosearch In smartdc.Conditions_Arrays Where itemtosearch.Object = clearit.Index And itemtosearch.Type < Objectseq.ruletype Select itemtosearch
                        If conditionsToDelete.Count > 0 Then
                            smartdc.Conditions_Arrays.DeleteAllOnSubmit(conditionsToDelete)
                        End If
                        ' Single throws if the object row is gone. Catch then runs before
                        ' SubmitChanges, so nothing queued is saved.
                        Dim itemtodelete = (From itemtosearch In smartdc.Objects Where itemtosearch.onumber = clearit.Index).Single
                        smartdc.Objects.DeleteOnSubmit(itemtodelete)
                        reloadconditions = True

                    End If
                Next
                smartdc.SubmitChanges()
                ClearMultiSelection()
                ReloadData("")
                ' Server conditions are reloaded only after a commit that removed at least one
                ' object.
                If reloadconditions Then
                    Server.LoadConditions(Me.ParentForm)
                End If
            End Using
        Catch

            ' Any failure reloads the grid and logs Err.Description at level 2.
            ReloadData("")
            writelog(2, "Objects delete error " & Err.Description)
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim updateSuccess As Boolean = False
            Dim Grows = GetSelectedRowsData()
            ' The first selected row's Otype picks the dialog's Objecttype. An Otype matching no
            ' case opens no dialog, updateSuccess stays False, and nothing reloads.
            Select Case Grows(0).GetCellData("Otype")
                Case OBJECTSEQ.messagesource
                    Using foo As New Objects(CType(Grows(0).GetCellData("Onumber"), Integer), True, Objecttype.Messageobject)
                        If foo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            updateSuccess = True
                        End If
                    End Using
                Case OBJECTSEQ.targetaddress
                    Using foo As New Objects(CType(Grows(0).GetCellData("Onumber"), Integer), True, Objecttype.targetaddress)
                        If foo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            updateSuccess = True
                        End If
                    End Using
                Case OBJECTSEQ.messagesubject
                    Using foo As New Objects(CType(Grows(0).GetCellData("Onumber"), Integer), True, Objecttype.Subject)
                        If foo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            updateSuccess = True
                        End If
                    End Using
                Case OBJECTSEQ.messagebody
                    Using foo As New Objects(CType(Grows(0).GetCellData("Onumber"), Integer), True, Objecttype.Body)
                        If foo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            updateSuccess = True
                        End If
                    End Using
            End Select

            ' The grid reloads and the selected rows repaint only after a dialog returned OK.
            If updateSuccess Then
                ReloadData("")
                For Each r In GetSelectedRowsData()
                    r.InvalidateRow()
                Next
            End If
        Catch
            ReloadData("")
            writelog(2, "object update error " & Err.Description)
        End Try
    End Sub


End Class
