''' <summary>
''' Shows user accounts from the Accounts table in the shared eyeShareGrid grid. It supplies the key
''' column "Unumber", the sort column, a filter that hides soft-deleted rows and the column list.
''' CheckColumn turns raw role and site values into display values. The add, update, copy and delete
''' handlers open account dialogs or change the data context. After a change they reload this grid,
''' the shared user and group name lists, license counts and, on update and delete, the dashboard
''' views. Delete is soft: the account row is flagged and its password replaced. The same
''' SubmitChanges also removes the user's settings, group memberships and duty rows.
''' </summary>
Public Class AccountsControl
    Inherits eyeShareGrid.Grid

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return CType(connectionstring, String)
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            ' The base grid is told rows are eyeShareDAL.Account entities, the same type
            ' HandleDelete loads and flags through ctx.Accounts.
            Return GetType(eyeShareDAL.Account)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            ' HandleCopy reads the source account's id through this name, and it matches the first
            ' column built in GetGridColumns.
            Return "Unumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Accounts"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return (("Users"))
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "UName"
        End Get
    End Property

    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "Uname"
        End Get
    End Property

    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            ' Hides rows whose Deleted flag is set, which is how accounts removed by HandleDelete
            ' vanish from the list while their rows stay in the table.
            Return "Deleted = 0"
        End Get
    End Property

    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            ' Appends Copy and Dashboard settings to whatever items the base grid returns for a
            ' single selected row.
            Dim m_items = MyBase.SingleRowMenuItems
            Dim cpy As New ToolStripMenuItem("Copy", Nothing, AddressOf HandleCopy) With {.Size = New Size(100, 22), .Image = My.Resources.copy_24.ToBitmap}
            m_items.Add(cpy)
            ' The dashboard settings dialog gets the Unumber of the first selected row and opens
            ' modally over this control.
            m_items.Add(New ToolStripMenuItem("Dashboard settings", Nothing, Sub() Call New Dashboard_settings(CInt(GetSelectedRowsData()(0).GetCellData("Unumber"))).ShowDialog(Me)) With {.Size = New Size(100, 22)})
            Return m_items
        End Get
    End Property

    ''' <summary>
    ''' Cache for the column definitions, filled on the first read of ColumnsInfoList so
    ''' GetGridColumns runs once per control instance.
    ''' </summary>
    Private _ColumnsInfoList As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo) = Nothing

    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then _ColumnsInfoList = GetGridColumns()
            Return _ColumnsInfoList
        End Get
    End Property

    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            Dim m_panels = MyBase.TopPanels
            m_panels.Add(New eyeShareGrid.GridCopyPanel(Me))
            Return m_panels
        End Get
    End Property

    ''' <summary>
    ''' Order matters: CheckColumn picks conversions by position, so Role must stay at index 1 and
    ''' Site at index 6; inserting a column before them shifts those cases.
    ''' </summary>
    Private Function GetGridColumns() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Dim lst = New List(Of eyeShareGrid.ColumnInfo)
        lst.Add(SetColumn("Unumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        lst.Add(SetColumn("Role", "Role", GetType(Bitmap), 55, 55, False, True, True, True))
        lst.Add(SetColumn("Uname", "Name", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        lst.Add(SetColumn("Descp", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        lst.Add(SetColumn("Fname", "First Name", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        lst.Add(SetColumn("Lname", "Last Name", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        lst.Add(SetColumn("Site", "Site", GetType(String), 80, Integer.MaxValue - 1, True, True, True, True))
        lst.Add(SetColumn("Email", "Email Address", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        lst.Add(SetColumn("Pnumber1", "Phone Numbe", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        lst.Add(SetColumn("Pnumber2", "Mobile Numbe", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        lst.Add(SetColumn("ListenerClientIP", "Listener Client", GetType(String), 80, Integer.MaxValue - 1, True, True, False, True))
        Return lst
    End Function


    ''' <summary>
    ''' Converts a cell value by column index before display. Example: a Role value of 2 becomes the
    ''' Operator icon with Tag "Operator". Any value other than 1, 2 or 3 falls to the plain User
    ''' icon.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Select Case ColumnIndex
            Case 1
                Dim r As Bitmap
                Dim rolename = ColumnData
                Select Case rolename
                    Case 1
                        r = My.Resources.Admin_24.ToBitmap
                        ' The role name is stored in the bitmap's Tag, so the icon cell still
                        ' carries a text label.
                        r.Tag = "Admin"
                    Case 2
                        r = My.Resources.Operator_24.ToBitmap
                        r.Tag = "Operator"
                    Case 3
                        r = My.Resources.AdvancedUser_24.ToBitmap
                        r.Tag = "Advanced User"
                    Case Else
                        r = My.Resources.user_24.ToBitmap
                        r.Tag = "User"
                End Select
                Return r

            Case 2
                Return ColumnData
            Case 6 ' Site Name
                ' Site cells hold a numeric site id that is converted with CInt and replaced by
                ' the name from GetInfo.GetSiteName.
                Return GetInfo.GetSiteName(CInt(ColumnData))
            Case Else
                Return ColumnData
        End Select
    End Function

    ''' <summary>
    ''' New-account flow: the license check runs before the dialog opens. The Using block disposes
    ''' the dialog even when the license refuses another user.
    ''' </summary>
    Protected Overrides Sub HandleAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Using p As New Accounts(0, False)
        If LicenseAddUser(Me.ParentForm) Then
            Dim res = p.ShowDialog(Me)


            If res = System.Windows.Forms.DialogResult.OK Then

                ' Refreshes happen only when the dialog returns OK, so a cancelled add leaves the
                ' grid and name lists as they were.
                Me.ReloadData("")
                ReloadUsersAndGroupsNames(Me.ParentForm)
            End If
        End If
        End Using

    End Sub

    ''' <summary>
    ''' Works in two phases. First it builds a DeleteItem for each selected row, with blocked rows
    ''' unchecked, disabled and given a remark. After the user confirms in the DeleteList dialog it
    ''' applies all changes in one SubmitChanges.
    ''' </summary>
    Protected Overrides Sub HandleDelete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Using ctx = eyeShareDAL.DashboardDataProvider.GetDashBoardData()
                Dim selrecCnt As Integer
                Dim DeleteList As New List(Of DeleteItem)
                Dim del As DeleteList

                Dim di As New DeleteItem
                ' Counts the rows that can actually be deleted: each selected row adds one and
                ' each blocked row takes it back. Example: three rows selected, one of them
                ' account 1, gives 2.
                selrecCnt = 0
                With New WorkflowVerifier.WorkflowVerifier(CType(connectionstring, String))
                    For Each row In GetSelectedRowsData()
                        selrecCnt += 1
                        Dim usernum As Integer
                        Dim rule As Integer = CType(row.GetCellData("Role"), Integer)
                        usernum = CType(row.GetCellData("Unumber"), Integer)
                        Dim workflowrefs As New List(Of String)
                        di = New DeleteItem
                        di.Index = usernum
                        di.Name = (row.GetCellData("Uname") + " - " + row.GetCellData("Fname") + row.GetCellData("Lname"))
                        ' Returns the names of workflows that reference this user; a non-empty
                        ' list blocks deletion in the last branch below.
                        workflowrefs = .CanUserBeDeleted(usernum)

                        ' Only the first matching rule applies. Account 1 is always protected. The
                        ' two role comparisons apply only when LoggedInUserNumber is below 1.
                        ' Example: logged-in number 0, rule 2, and a target with role 2 gets the
                        ' same-privileges remark.
                        If usernum = 1 Then
                            di.Checked = False
                            di.Enabled = False
                            di.Remark = ("Delete primary administrator account is illegal")
                            selrecCnt -= 1
                        ElseIf Public_Subs.LoggedInUserNumber < 1 And rule > Public_Subs.LoggedInUserRule Then
                            di.Checked = False
                            di.Enabled = False
                            di.Remark = ("You may not delete this user which is more privilaged then your self")
                            selrecCnt -= 1
                        ElseIf Public_Subs.LoggedInUserNumber < 1 And rule = Public_Subs.LoggedInUserRule Then
                            di.Checked = False
                            di.Enabled = False
                            di.Remark = ("You may not delete this user with the same privilages as yours")
                            selrecCnt -= 1
                        ElseIf usernum = Public_Subs.LoggedInUserNumber Then
                            di.Checked = False
                            di.Enabled = False
                            di.Remark = ("Delete your account is illegal")
                            selrecCnt -= 1
                        ElseIf workflowrefs.Count > 0 Then
                            di.Checked = False
                            di.Enabled = False
                            di.WorkflowCount = workflowrefs.Count
                            Dim strWorkflow As String = ""

                            ' Builds an HTML remark with one dark-blue line per referencing
                            ' workflow name, placed under the dark-red heading.
                            For Each s In workflowrefs
                                strWorkflow = strWorkflow & "<font color=""darkblue"">" & s & "</font><BR/>"
                            Next

                            di.Remark = "<font color=""darkred"">" & "You may not delete this user. user is being referenced by the following workflows: </font><BR/>" & strWorkflow

                            selrecCnt -= 1

                        End If
                        ' Blocked rows are still added, so the dialog can show them disabled with
                        ' their reason.
                        DeleteList.Add(di)

                    Next
                End With

                del = New DeleteList
                ' The dialog returns the list after user interaction; only items still Checked are
                ' processed below.
                DeleteList = del.LoadDialog("Delete Users", DeleteList, selrecCnt, 0)

                For Each i In DeleteList
                    If i.Checked Then
                        ' Single throws if no account or more than one account has this number.
                        ' That exception ends in the Catch, which reloads and logs, and nothing is
                        ' submitted.
                        Dim UserToDelete As eyeShareDAL.Account = ctx.Accounts.Single(Function(account) account.Unumber = i.Index)

                        ' Soft delete: the row stays in Accounts and the InitialSearchQuery filter
                        ' hides it.
                        UserToDelete.Deleted = 1
                        UserToDelete.Password1 = Public_Subs.Recover_ENCR.ComputeHash("thisuserwasdeletedandcannotusepassword", "SHA512", Nothing) ' if user was deleted change his password to prevent user from loging

                        ' Per-user column layouts, dashboard settings, group memberships and duty
                        ' rows are queued for deletion. Nothing is written until SubmitChanges
                        ' below.
                        Dim TblColumns = From Itemtodelete In ctx.TBL_TableColumns Where (Itemtodelete.UserNumber = i.Index)
                        ctx.TBL_TableColumns.DeleteAllOnSubmit(TblColumns)

                        Dim setting = From Itemtodelete In ctx.TBL_Dashboard_Settings Where (Itemtodelete.UserNumber = i.Index)
                        ctx.TBL_Dashboard_Settings.DeleteAllOnSubmit(setting)

                        Dim GroupArray = From Itemtodelete In ctx.Users_Groups_Arrays Where (Itemtodelete.Unumber = i.Index)
                        ctx.Users_Groups_Arrays.DeleteAllOnSubmit(GroupArray)

                        Dim duties = From Itemtodelete In ctx.Duty_Users Where (Itemtodelete.UserId = i.Index)
                        ctx.Duty_Users.DeleteAllOnSubmit(duties)

                        Dim assignaddees = From Itemtodelete In ctx.DutyDetails Where (Itemtodelete.UserId = i.Index)
                        ctx.DutyDetails.DeleteAllOnSubmit(assignaddees)


                    End If

                Next

                Me.ClearMultiSelection()
                ' All flags and queued deletions for every checked user are sent to the database
                ' in this one call.
                ctx.SubmitChanges()
                Public_Subs.DashboardForm.ReloadDashboardData()

                Me.ReloadData("")
                ReloadUsersAndGroupsNames(Me.ParentForm)

                ' The license count is recalculated because the number of active accounts changed.
                RecalcLicense(Me.ParentForm)
                Public_Subs.DashboardForm.DashboardGridControl.ReloadDashboardAssignments()
                Public_Subs.DashboardForm.UpdateCharts()
            End Using

        Catch
            ' Any failure reloads the grid to drop stale state and writes a level 2 log entry with
            ' the error text.
            Me.ReloadData("")
            writelog(2, "Account delete error " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the account dialog for the first selected row's Unumber. The dashboard, grid and name
    ''' lists refresh only when it returns OK.
    ''' </summary>
    Protected Overrides Sub HandleUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim selrows = GetSelectedRowsData()
            Dim acc = New Accounts(CInt(selrows(0).GetCellData("Unumber")), True)


            Dim result = acc.ShowDialog(Me)

            If result = System.Windows.Forms.DialogResult.OK Then
                Public_Subs.DashboardForm.ReloadDashboardData()
                Me.ReloadData("")
                ReloadUsersAndGroupsNames(Me.ParentForm)
                Public_Subs.DashboardForm.DashboardGridControl.ReloadDashboardAssignments()
                Public_Subs.DashboardForm.UpdateCharts()
            End If
            acc.Dispose()

        Catch
            Me.ReloadData("")
            writelog(2, ("Account update error " & Err.Description))
        End Try
    End Sub

    ''' <summary>
    ''' Copies an account. The base grid's copy creates the new row and returns its id. The source
    ''' account's dashboard settings and table-column layouts are then cloned onto that id.
    ''' </summary>
    Protected Overrides Function HandleCopy(ByVal sender As System.Object, ByVal e As System.EventArgs) As Integer
        Dim id As Integer
        Try

            If LicenseAddUser(Me.ParentForm) Then
                Using ctx = eyeShareDAL.DashboardDataProvider.GetDashBoardData()
                    ' The source id is taken from the first selected row before the base copy
                    ' runs.
                    Dim uid As Integer = CType(GetSelectedRowsData(0).GetCellData(Me.PrimaryColumnName), Integer)

                    id = MyBase.HandleCopy(sender, e)

                    ' Both queries are deferred and run when enumerated in the loops below,
                    ' against the same context that receives the inserts.
                    Dim dbsets = From setting In ctx.TBL_Dashboard_Settings Where setting.UserNumber = uid
                    Dim tdbsets = From setting In ctx.TBL_TableColumns Where setting.UserNumber = uid

                    For Each [set] In dbsets
                        ' Each cloned setting is moved to the new account's id and queued for
                        ' insert, so the copy starts with the source user's layout.
                        Dim nset = CType(Clone([set]), eyeShareDAL.TBL_Dashboard_Setting)
                        nset.UserNumber = id
                        ctx.TBL_Dashboard_Settings.InsertOnSubmit(nset)
                    Next

                    For Each [set] In tdbsets
                        Dim nset = CType(Clone([set]), eyeShareDAL.TBL_TableColumn)
                        nset.UserNumber = id

                        ctx.TBL_TableColumns.InsertOnSubmit(nset)
                    Next


                    ' The cloned settings are saved together. Then name lists and the license
                    ' count are refreshed, because a new account now exists.
                    ctx.SubmitChanges()
                    ReloadUsersAndGroupsNames(Me.ParentForm)
                    RecalcLicense(Me.ParentForm)
                End Using
            End If

        Catch
            Me.ReloadData("")
            writelog(2, "Account copy error " & Err.Description)
        End Try
        ' Returns the new account id, or 0 when the license check refuses or a failure happens
        ' before the base copy sets it.
        Return id

    End Function


End Class
