' Lets one user number's dashboard options be edited: two on/off settings held as name/value rows
' in TBL_Dashboard_Settings, and the dashboard's column list held in TBL_TableColumns. On load,
' the grid header is built first, then the checkboxes are read (default rows are seeded if none
' exist), then LoadTable fills one grid row per stored column or falls back to LoadInitialTable.
' All editing (reorder, add, remove, toggling the Hidden/Filter/Sort flags) happens only in
' GridControl1, whose cells and Tags are the shared state. Nothing is written until OK, which
' validates every row and then deletes and rewrites the user's whole column list.
Imports System.Data.SqlClient
Imports ActivityLibraryUserControls
Imports brilaVikDAL
Imports brilaVikGrid

Public Class Dashboard_settings
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every query and insert in the form is filtered by or keyed to this number; it is 0 when the
    ''' constructor is called without an argument.
    ''' </summary>
    Private SettingUserNumber As Integer
    Dim mode As Integer = 0
    Dim x As Integer
    Dim y As Integer
    Dim ResetSelected As Boolean

    Public Sub New(Optional ByVal SettingUserNumber As Integer = 0)
        MyBase.New()

        InitializeComponent()

        Me.SettingUserNumber = SettingUserNumber

        Me.BackPanel.Appearance.BackColor = FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal

        ' Remove stays disabled until CellClick or Addbtn finds a row whose column can be removed.
        Me.Removebtn.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs once when the form loads, before the user can touch the grid.
    ''' </summary>
    Private Sub Dashboard_settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SQLConnection As SqlClient.SqlConnection
        SQLConnection = New SqlClient.SqlConnection(connectionstring)
        Dim SQLCommand As SqlClient.SqlCommand
        Dim SQLDr As SqlClient.SqlDataReader
        ' The header and column count must exist before LoadTable inserts rows, because LoadTable
        ' fills cells by column index 1 to 7.
        LoadTableColumns()
        Dim value As Boolean

        If opendb(SQLConnection) = 1 Then

            ' Each matching row carries a setting Name and its string Value; names other than the
            ' two handled below are read and ignored.
            SQLCommand = New SqlClient.SqlCommand("SELECT * FROM TBL_Dashboard_Settings where UserNumber = " & SettingUserNumber, SQLConnection)
            SQLDr = SQLCommand.ExecuteReader
            Do While SQLDr.Read = True
                value = True
                mode = 1
                Select Case SQLDr.Item(("Name"))

                    Case "ButtonPanelView"
                        ' Any stored value other than "0" counts as checked, so "1", an empty
                        ' string or any other text all tick the box.
                        If SQLDr.Item(("Value")) = "0" Then
                            Me.ChkBottomPanelView.Checked = False
                        Else
                            Me.ChkBottomPanelView.Checked = True
                        End If

                    Case "ViewAllIncidents"
                        If SQLDr.Item(("Value")) = "0" Then
                            Me.ChkViewallIncidents.Checked = False
                        Else
                            Me.ChkViewallIncidents.Checked = True
                        End If

                End Select

            Loop
            SQLDr.Close()
            mode = 0
        End If

        ' value is set only inside the read loop, so it stays False both when the user has no rows
        ' and when opendb does not return 1; in either case the three default rows are inserted.
        If Not value Then


            Me.ChkBottomPanelView.Checked = True
            ' These inserts create the rows that UltraButton1_Click later changes with UPDATE
            ' statements, which only touch rows that already exist.
            ExecuteSQLStmt("insert into TBL_Dashboard_Settings (UserNumber,Name,Value) VALUES ( '" & SettingUserNumber & "','" & "DashboardSettings" & "','" & "" & "')")

            ExecuteSQLStmt("insert into TBL_Dashboard_Settings (UserNumber,Name,Value) VALUES ( '" & SettingUserNumber & "','" & "ButtonPanelView" & "','" & "1" & "')")
            ExecuteSQLStmt("insert into TBL_Dashboard_Settings (UserNumber,Name,Value) VALUES ( '" & SettingUserNumber & "','" & "ViewAllIncidents" & "','" & "0" & "')")


        End If

        SQLDr = Nothing
        SQLCommand = Nothing
        closedb(SQLConnection)
        SQLConnection = Nothing
        ' Runs after the connection is closed, because LoadTable opens its own connection.
        LoadTable()

    End Sub

    ''' <summary>
    ''' Defines the seven data columns and their header captions in row 0. Column 1 is the order
    ''' number, 2 the display name, 3 the size, 4 to 6 are image cells for the Hidden, Filter and
    ''' Sort flags, and 7 holds the database field with the custom field record number in its Tag.
    ''' </summary>
    Sub LoadTableColumns()
        Me.GridControl1.BeginUpdate()
        GridControl1.ColCount = 7
        GridControl1.RowCount = 0
        GridControl1.Cols.HeaderCount = -1


        ' Column 0 is the grid's row-header column; hiding it leaves only the seven data columns
        ' visible.
        Me.GridControl1.Model.Cols.Hidden(0) = True 'set method with no current row header
        Me.GridControl1.ListBoxSelectionMode = SelectionMode.One

        Me.GridControl1.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled


        ' Header cells are disabled so their captions cannot be edited; columns 1 to 6 are marked
        ' clickable and column 7 is not.
        GridControl1(0, 1).Text = "Order"
        GridControl1(0, 1).Clickable = True
        GridControl1(0, 1).Enabled = False
        Me.GridControl1.ColWidths(1) = 80

        GridControl1(0, 2).Text = "Column Name"
        GridControl1(0, 2).Clickable = True
        GridControl1(0, 2).Enabled = False
        Me.GridControl1.ColWidths(2) = 120

        GridControl1(0, 3).Text = "Size"
        GridControl1(0, 3).Clickable = True
        GridControl1(0, 3).Enabled = False
        Me.GridControl1.ColWidths(3) = 80

        GridControl1(0, 4).Text = "Hidden"
        GridControl1(0, 4).Clickable = True
        GridControl1(0, 4).Enabled = False
        Me.GridControl1.ColWidths(4) = 70

        GridControl1(0, 5).Text = "Filter"
        GridControl1(0, 5).Clickable = True
        GridControl1(0, 5).Enabled = False
        Me.GridControl1.ColWidths(5) = 70


        GridControl1(0, 6).Text = "Sort"
        GridControl1(0, 6).Clickable = True
        GridControl1(0, 6).Enabled = False
        Me.GridControl1.ColWidths(6) = 70


        GridControl1(0, 7).Text = "Value"
        GridControl1(0, 7).Clickable = False
        GridControl1(0, 7).Enabled = False
        Me.GridControl1.ColWidths(7) = 120

        Me.GridControl1.EndUpdate()

    End Sub

    ''' <summary>
    ''' Fills the grid from the user's stored columns, or loads the default set when the user has
    ''' none. Any exception is caught and logged, which leaves the grid with whatever rows were
    ''' already added.
    ''' </summary>
    Sub LoadTable()

        Try
            Dim value As Boolean
            Using sql As New SqlConnection(connectionstring)

                ' Rows arrive by descending position and each one is inserted at grid row 1, so
                ' the finished grid runs in ascending order. For example, positions 5, 4, 3 are
                ' read in that order and end as rows 1, 2, 3 holding positions 3, 4, 5.
                Using cmd As New SqlCommand("SELECT * FROM TBL_TableColumns where UserNumber = " & SettingUserNumber & " order by position DESC", sql)


                    sql.Open()
                    Using objReader As SqlDataReader = cmd.ExecuteReader
                        Do While objReader.Read = True

                            value = True

                            ' These two entries are the fixed rows that UltraButton1_Click always
                            ' writes at positions 1 and 2; they are never shown, so the user
                            ' cannot reorder or remove them.
                            If objReader("DisplayName") = "IncidentNumber" Or objReader("DisplayName") = "EventNumber" Then
                                ' pass

                            Else

                                ' Every cell of the new row is first disabled and given the same
                                ' font; only the name and size cells are then re-enabled for
                                ' editing.
                                Me.GridControl1.Rows.InsertRange(1, 1)


                                Me.GridControl1.RowHeights(1) = 20

                                For x = 1 To Me.GridControl1.ColCount

                                    Me.GridControl1(1, x).Enabled = False
                                    Me.GridControl1(1, x).Font.Facename = "Arial"
                                    Me.GridControl1(1, x).Font.Size = 9
                                Next

                                Me.GridControl1(1, 3).Enabled = True
                                Me.GridControl1(1, 2).Enabled = True

                                ' Stored positions start at 3 because positions 1 and 2 belong to
                                ' the hidden fixed rows, so subtracting 2 turns position 3 into
                                ' order 1. OK reverses this by saving grid row i as position i +
                                ' 2.
                                Me.GridControl1(1, 1).CellValue = Val(objReader("Position")) - 2
                                Me.GridControl1(1, 2).CellValue = objReader("DisplayName")

                                Me.GridControl1(1, 3).CellValue = objReader("Size")

                                Me.GridControl1(1, 4).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image

                                ' Only 0 and 1 get an image; any other stored value leaves the
                                ' cell without a picture, although the raw value is still kept in
                                ' the Tag below.
                                Select Case objReader("Hidden")

                                    Case 0

                                        Me.GridControl1(1, 4).CellValue = My.Resources.Clear24ico.ToBitmap

                                    Case 1

                                        Me.GridControl1(1, 4).CellValue = My.Resources.ok_24.ToBitmap

                                End Select

                                ' The Tag, not the picture, is the flag value that CellDoubleClick
                                ' toggles and OK saves. The same pattern is used for Filter in
                                ' column 5 and Sort in column 6.
                                Me.GridControl1(1, 4).Tag = objReader("Hidden")


                                Me.GridControl1(1, 5).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image

                                Select Case objReader("Filter")

                                    Case 0

                                        Me.GridControl1(1, 5).CellValue = My.Resources.Clear24ico.ToBitmap

                                    Case 1

                                        Me.GridControl1(1, 5).CellValue = My.Resources.ok_24.ToBitmap

                                End Select

                                Me.GridControl1(1, 5).Tag = objReader("Filter")

                                ' The database field name is shown in column 7; CellClick uses it
                                ' to decide whether the row can be removed, and OK saves it as
                                ' DBField.
                                Me.GridControl1(1, 7).CellValue = objReader("DBField")
                                Me.GridControl1(1, 7).Tag = objReader("CustomFieldRecordNumber")


                                Me.GridControl1(1, 6).Tag = objReader("Sort")
                                Me.GridControl1(1, 6).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image

                                Select Case objReader("Sort")

                                    Case 0

                                        Me.GridControl1(1, 6).CellValue = My.Resources.Clear24ico.ToBitmap

                                    Case 1

                                        Me.GridControl1(1, 6).CellValue = My.Resources.ok_24.ToBitmap

                                End Select

                            End If
                        Loop
                    End Using
                End Using
            End Using
            ' value is True as soon as any row was read, even if every row read was one of the two
            ' skipped fixed rows.
            If Not value Then
                LoadInitialTable()
            End If

        Catch

            ' Err.Description still holds the caught exception's message here, so it goes into the
            ' log text.
            writelog(2, "Unable to load settings table " & Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Sets the Remove, Up and Down buttons for the clicked row.
    ''' </summary>
    Private Sub GridControl1_CellClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellClick

        ' With one row or none there is nothing to swap, so both move buttons are disabled and the
        ' Remove button is left as it was.
        If GridControl1.RowCount < 2 Then
            Me.BtnDown.Enabled = False
            Me.BtnUP.Enabled = False
            Exit Sub
        End If

        If GridControl1.RowCount > 1 Then


            ' A row is removable only when its column 7 field is none of the built-in names: the
            ' thirteen that LoadInitialTable adds plus Number and Eventnumber. Every other field,
            ' such as one added through Addbtn, enables Remove and jumps straight to the
            ' move-button logic.
            If Me.GridControl1(e.RowIndex, 7).CellValue <> "Number" Then

                If Me.GridControl1(e.RowIndex, 7).CellValue <> "State1" Then
                    If Me.GridControl1(e.RowIndex, 7).CellValue <> "DateOpen" Then
                        If Me.GridControl1(e.RowIndex, 7).CellValue <> "Last_update_date" Then
                            If Me.GridControl1(e.RowIndex, 7).CellValue <> "Object_Type" Then
                                If Me.GridControl1(e.RowIndex, 7).CellValue <> "Object_Name" Then
                                    If Me.GridControl1(e.RowIndex, 7).CellValue <> "Class_Name" Then

                                        If Me.GridControl1(e.RowIndex, 7).CellValue <> "Theevent" Then
                                            If Me.GridControl1(e.RowIndex, 7).CellValue <> "WorkflowState" Then

                                                If Me.GridControl1(e.RowIndex, 7).CellValue <> "Assignment" Then
                                                    If Me.GridControl1(e.RowIndex, 7).CellValue <> "RemarkNumber" Then

                                                        If Me.GridControl1(e.RowIndex, 7).CellValue <> "TTRAVG" Then

                                                            If Me.GridControl1(e.RowIndex, 7).CellValue <> "Severity" Then

                                                                If Me.GridControl1(e.RowIndex, 7).CellValue <> "Site" Then
                                                                    If Me.GridControl1(e.RowIndex, 7).CellValue <> "Eventnumber" Then
                                                                        Me.Removebtn.Enabled = True
                                                                        GoTo checkname
                                                                    End If
                                                                End If

                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Reached only when the field matched one of the built-in names, so Remove is disabled
            ' for that row.
            Me.Removebtn.Enabled = False
        End If
checkname:
        ' Row 1 can only move down and the last row can only move up. For example, with 5 rows,
        ' clicking row 5 enables only Up and clicking row 3 enables both.
        If e.RowIndex = 1 And GridControl1.RowCount > 1 Then
            Me.BtnDown.Enabled = True
            Me.BtnUP.Enabled = False
        ElseIf e.RowIndex = GridControl1.RowCount Then
            Me.BtnDown.Enabled = False
            Me.BtnUP.Enabled = True
        Else
            Me.BtnDown.Enabled = True
            Me.BtnUP.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a Hidden, Filter or Sort cell flips its Tag between 0 and 1 and swaps the
    ''' image to match. A Tag holding any other value is left unchanged.
    ''' </summary>
    Private Sub GridControl1_CellDoubleClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellDoubleClick

        If e.ColIndex = 4 Or e.ColIndex = 5 Or e.ColIndex = 6 Then
            Dim notification As New Notification
            Select Case Me.GridControl1(e.RowIndex, e.ColIndex).Tag
                Case 0
                    Me.GridControl1(e.RowIndex, e.ColIndex).CellValue = My.Resources.ok_24.ToBitmap
                    Me.GridControl1(e.RowIndex, e.ColIndex).Tag = 1
                Case 1

                    Me.GridControl1(e.RowIndex, e.ColIndex).CellValue = My.Resources.Clear24ico.ToBitmap
                    Me.GridControl1(e.RowIndex, e.ColIndex).Tag = 0

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected row down one place.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDown.Click

        Dim currentrow As Integer = get_selected_row()

        ' The last row, where currentrow equals RowCount, cannot move down.
        If currentrow < GridControl1.RowCount Then
            Dim nextrow, order, nextorder As Integer
            order = GridControl1(currentrow, 1).CellValue
            nextrow = currentrow + 1
            nextorder = GridControl1(nextrow, 1).CellValue

            ' MoveRange swaps the two rows' contents, and then the order numbers are written back
            ' by position. The Order column therefore keeps its sequence: moving row 2 down leaves
            ' order 2 in row 2 and order 3 in row 3, and only the other cells trade places.
            GridControl1.Rows.MoveRange(currentrow, 1, nextrow)
            GridControl1(nextrow, 1).CellValue = nextorder
            GridControl1(currentrow, 1).CellValue = order
        End If

        ' The selection is read again after the move, and the buttons are set from whatever row is
        ' selected now.
        currentrow = Me.get_selected_row()

        If currentrow = 1 Then

            Me.BtnDown.Enabled = True
            Me.BtnUP.Enabled = False
        ElseIf currentrow = Me.GridControl1.RowCount Then

            Me.BtnDown.Enabled = False
            Me.BtnUP.Enabled = True
        Else

            Me.BtnDown.Enabled = True
            Me.BtnUP.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Returns the row number of the first selected range, or 0 when nothing is selected or the
    ''' conversion fails. Callers compare the result with 1 and with RowCount.
    ''' </summary>
    Function get_selected_row() As Integer
        Dim itema
        Try
            Dim cell As Syncfusion.Windows.Forms.Grid.GridRangeInfo
            Dim selections As Syncfusion.Windows.Forms.Grid.GridRangeInfoList
            ' Passing True asks the grid to include the current cell when it builds the list of
            ' selected ranges.
            GridControl1.Selections.GetSelectedRanges(selections, True)
            For Each cell In selections
                ' Drops the first character of the range's text and keeps the rest. Converting
                ' that to an Integer on Return works only when the remainder is a plain row
                ' number; otherwise the Catch swallows the error and the function falls through to
                ' its default of 0.
                itema = Mid(cell.ToString(), 2, Len(cell.ToString))

                Return itema
            Next
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Moves the selected row up one place, mirroring the Down button: the rows swap, and the order
    ''' numbers stay with their positions.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUP.Click

        Dim currentrow As Integer = get_selected_row()

        ' Row 1 cannot move up, and a result of 0 from get_selected_row also skips the move.
        If currentrow > 1 Then
            Dim previousrow, order, previousorder As Integer
            order = GridControl1(currentrow, 1).CellValue
            previousrow = currentrow - 1
            previousorder = GridControl1(previousrow, 1).CellValue

            GridControl1.Rows.MoveRange(currentrow, 1, previousrow)
            GridControl1(previousrow, 1).CellValue = previousorder
            GridControl1(currentrow, 1).CellValue = order
        End If

        currentrow = Me.get_selected_row()

        If currentrow = 1 Then

            Me.BtnDown.Enabled = True
            Me.BtnUP.Enabled = False
        ElseIf currentrow = Me.GridControl1.RowCount Then

            Me.BtnDown.Enabled = False
            Me.BtnUP.Enabled = True
        Else

            Me.BtnDown.Enabled = True
            Me.BtnUP.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Gives focus back to the owning form and closes without saving anything.
    ''' </summary>
    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Owner.Focus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the checkboxes and the whole column list. Validation runs over every row before any
    ''' database write, so a rejected row leaves the stored settings untouched.
    ''' </summary>
    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click


        Try
            Dim notification As New Notification

            ' Check display names
            For i As Integer = 1 To Me.GridControl1.RowCount
                ' A display name that is empty or only spaces is refused, and the handler stops at
                ' the first such row.
                If Trim(Me.GridControl1(i, 2).CellValue) = "" Then

                    notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Empty display names are not allowed", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                End If
                Try
                    ' Accepted sizes are -1 or 1 to 500. For example, "0" or "abc" fail because
                    ' Val gives 0, "-5" fails the < -1 test and "600" fails the > 500 test. A
                    ' value that cannot be compared as a number throws, and the Catch shows the
                    ' same message.
                    If Val(Me.GridControl1(i, 3).CellValue) = 0 Or Me.GridControl1(i, 3).CellValue < -1 Or Me.GridControl1(i, 3).CellValue = 0 Or Me.GridControl1(i, 3).CellValue > 500 Then
                        notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Size limit is 1 to 500 or -1 for dynamic", Notification.DialogModeEnum.ShowDialog, Me)
                        Exit Sub
                    End If
                Catch
                    notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Size limit is 1 to 500 or -1 for dynamic", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                End Try

            Next

            ' Writes "1" or "0", matching what the Load handler reads back, where anything other
            ' than "0" means checked.
            If ChkBottomPanelView.Checked = True Then

                ExecuteSQLStmt("update TBL_Dashboard_Settings set Value = '" & "1" & "' where Name = '" & "ButtonPanelView" & "' and UserNumber = " & SettingUserNumber)

            Else

                ExecuteSQLStmt("update TBL_Dashboard_Settings set Value = '" & "0" & "'  where Name = '" & "ButtonPanelView" & "' and UserNumber = " & SettingUserNumber)
            End If

            If ChkViewallIncidents.Checked = True Then

                ExecuteSQLStmt("update TBL_Dashboard_Settings set Value = '" & "1" & "' where Name = '" & "ViewAllIncidents" & "' and UserNumber = " & SettingUserNumber)

            Else

                ExecuteSQLStmt("update TBL_Dashboard_Settings set Value = '" & "0" & "'  where Name = '" & "ViewAllIncidents" & "' and UserNumber = " & SettingUserNumber)
            End If

            ' The DashboardSettings row is always reset to an empty value on save.
            ExecuteSQLStmt("update TBL_Dashboard_Settings set Value = '" & "" & "'  where Name = '" & "DashboardSettings" & "' and UserNumber = " & SettingUserNumber)
            ' The user's column list is replaced, not merged: every existing row is deleted, then
            ' the two fixed rows and every grid row are inserted again.
            ExecuteSQLStmt("Delete from TBL_TableColumns where UserNumber = " & SettingUserNumber)

            ' Positions 1 and 2 are reserved for these fixed rows, each stored with size 0 and the
            ' Hidden and Sort flags set to 1. LoadTable skips them by DisplayName.
            ExecuteSQLStmt("insert into TBL_TableColumns  (UserNumber,DisplayName,Position,Size,Hidden,Filter,DBField,Sort,CustomFieldRecordNumber) VALUES ( '" & SettingUserNumber & "','" & "IncidentNumber" & "','" & 1 & "','" & 0 &
                           "','" & 1 &
                           "','" & 0 & "','" & "Number" & "','" & 1 & "','" & 0 & "')")


            ExecuteSQLStmt("insert into TBL_TableColumns  (UserNumber,DisplayName,Position,Size,Hidden,Filter,DBField,Sort,CustomFieldRecordNumber) VALUES ( '" & SettingUserNumber & "','" & "EventNumber" & "','" & 2 & "','" & 0 &
                           "','" & 1 &
                           "','" & 0 & "','" & "Eventnumber" & "','" & 1 & "','" & 0 & "')")

            Using sql As New SqlConnection(connectionstring)
                sql.Open()
                ' Grid row i is saved as position i + 2, so the visible order is what gets stored;
                ' the values in the Order column are not used here.
                For i As Integer = 1 To Me.GridControl1.RowCount

                    Using cmd As New SqlCommand("insert into TBL_TableColumns  (UserNumber,DisplayName,Position,Size,Hidden,Filter,DBField,Sort,CustomFieldRecordNumber) VALUES ( @UserNumber, @DisplayName, @Position, @Size, @Hidden, @Filter, @DBField, @Sort, @CustomFieldRecordNumber)", sql)
                        cmd.Parameters.AddWithValue("@UserNumber", SettingUserNumber)
                        cmd.Parameters.AddWithValue("@DisplayName", Convert.ToString(Me.GridControl1(i, 2).CellValue))
                        cmd.Parameters.AddWithValue("@Position", i + 2)
                        cmd.Parameters.AddWithValue("@Size", Convert.ToString(Me.GridControl1(i, 3).CellValue))
                        ' The flags are saved from the cell Tags, which CellDoubleClick keeps in
                        ' step with the images.
                        cmd.Parameters.AddWithValue("@Hidden", Convert.ToString(Me.GridControl1(i, 4).Tag))
                        cmd.Parameters.AddWithValue("@Filter", Convert.ToString(Me.GridControl1(i, 5).Tag))
                        cmd.Parameters.AddWithValue("@DBField", Convert.ToString(Me.GridControl1(i, 7).CellValue))
                        cmd.Parameters.AddWithValue("@Sort", Convert.ToString(Me.GridControl1(i, 6).Tag))
                        cmd.Parameters.AddWithValue("@CustomFieldRecordNumber", Convert.ToString(Me.GridControl1(i, 7).Tag))
                        cmd.ExecuteNonQuery()
                    End Using

                Next
            End Using

            ' The restart notice is shown only when the edited settings belong to the logged-in
            ' user.
            If LoggedInUserNumber = SettingUserNumber Then
                notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, "In order for the changes to take affect, Please restart your dashboard.", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            End If


            Me.Close()
        Catch
            ' Any failure during the saving steps is logged and the form stays open; rows deleted
            ' or inserted before the failure are not restored.
            writelog(2, "Unable to save dashboard settings " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then replaces the grid with the default columns. Nothing is saved
    ''' until OK is pressed.
    ''' </summary>
    Private Sub UltraButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton3.Click

        ' Cleared first so that a value left over from an earlier dialog cannot trigger the reset;
        ' LoadInitialTable runs only if the dialog leaves NotificationResult at 2.
        NotificationResult = 0
        Dim notification As New Notification

        notification.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Restore default columns settings?", Notification.DialogModeEnum.ShowDialog, Me)
        If NotificationResult = 2 Then
            LoadInitialTable()
        End If

    End Sub

    ''' <summary>
    ''' Empties the grid and fills it with the thirteen default columns.
    ''' </summary>
    Sub LoadInitialTable()

        ResetSelected = True

        Me.GridControl1.BeginUpdate()

        ' RemoveRange is given a first and last row here, so this removes rows 1 through RowCount.
        Me.GridControl1.Rows.RemoveRange(1, Me.GridControl1.RowCount)


        ' Each call inserts at row 1, so the calls go from Number 13 down to 1 and the grid ends
        ' with State (order 1) at the top and Site (order 13) at the bottom.
        AddLine(13, "Site", 120, 1, 1, "Site", 1)
        AddLine(12, "Severity", 120, 1, 1, "Severity", 1)
        AddLine(11, "MTTR", 120, 0, 1, "TTRAVG", 1)
        AddLine(10, "RK", 37, 0, 0, "RemarkNumber", 1)
        AddLine(9, "Assign", 130, 0, 1, "Assignment", 1)
        AddLine(8, "WF", 37, 0, 0, "WorkflowState", 1)
        AddLine(7, "Event", -1, 0, 1, "Theevent", 1)
        AddLine(6, "Classification", 120, 0, 1, "Class_Name", 1)
        AddLine(5, "Name", 120, 0, 1, "Object_Name", 1)
        AddLine(4, "Type", 37, 0, 1, "Object_Type", 1)
        AddLine(3, "Last Update", 160, 0, 1, "Last_update_date", 1)
        AddLine(2, "Opened", 160, 1, 1, "DateOpen", 1)
        AddLine(1, "State", 37, 0, 1, "State1", 1)

        Me.GridControl1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Inserts one fully formatted grid row. Number becomes the Order value and, when EndTable is
    ''' True, also the row index where the row is inserted. CustomVariableRecordNumber is stored in
    ''' the Tag of column 7 and defaults to 0 for the built-in columns.
    ''' </summary>
    Sub AddLine(ByVal Number As Integer, ByVal DisplayName As String, ByVal Size As Integer, ByVal Hidden As Integer, ByVal Filter As Integer, ByVal DBField As String, ByVal Sort As Integer, Optional ByVal EndTable As Boolean = False, Optional ByVal CustomVariableRecordNumber As Integer = 0)


        Dim rowid As Integer = 0

        ' Without EndTable the row always goes to the top, which the descending call order in
        ' LoadInitialTable depends on.
        If Not EndTable Then

            rowid = 1
            Me.GridControl1.Rows.InsertRange(rowid, 1)
        Else

            ' With EndTable, Addbtn passes the next free order number. When the order numbers are
            ' 1 to n, that number is n + 1, so the new row is appended at the end.
            rowid = Number
            Me.GridControl1.Rows.InsertRange(rowid, 1)
        End If

        Me.GridControl1.RowHeights(rowid) = 20
        For x = 1 To Me.GridControl1.ColCount
            Me.GridControl1(rowid, x).Enabled = False
            Me.GridControl1(rowid, x).Font.Facename = "Arial"
            Me.GridControl1(rowid, x).Font.Size = 9
        Next

        ' Only the display name and size cells stay editable; the flag cells change only through
        ' double-click.
        Me.GridControl1(rowid, 3).Enabled = True
        Me.GridControl1(rowid, 2).Enabled = True

        Me.GridControl1(rowid, 1).CellValue = Number
        Me.GridControl1(rowid, 2).CellValue = DisplayName
        Me.GridControl1(rowid, 3).CellValue = Size
        Me.GridControl1(rowid, 4).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image

        Select Case Hidden

            Case 0

                Me.GridControl1(rowid, 4).CellValue = My.Resources.Clear24ico.ToBitmap()

            Case 1

                Me.GridControl1(rowid, 4).CellValue = My.Resources.ok_24.ToBitmap

        End Select


        ' Hidden, Filter and Sort each keep their 0/1 value in the Tag, the same way LoadTable
        ' sets them.
        Me.GridControl1(rowid, 4).Tag = Hidden

        Me.GridControl1(rowid, 5).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image

        Select Case Filter

            Case 0

                Me.GridControl1(rowid, 5).CellValue = My.Resources.Clear24ico.ToBitmap()

            Case 1

                Me.GridControl1(rowid, 5).CellValue = My.Resources.ok_24.ToBitmap

        End Select

        Me.GridControl1(rowid, 5).Tag = Filter


        ' The field name in column 7 decides in CellClick whether the row can be removed, and the
        ' value passed in from Addbtn is a name that CellClick does not block.
        Me.GridControl1(rowid, 7).CellValue = DBField
        Me.GridControl1(rowid, 7).Tag = CustomVariableRecordNumber

        Me.GridControl1(rowid, 6).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image
        Select Case Sort
            Case 0

                Me.GridControl1(rowid, 6).CellValue = My.Resources.Clear24ico.ToBitmap()

            Case 1

                Me.GridControl1(rowid, 6).CellValue = My.Resources.ok_24.ToBitmap
        End Select


        Me.GridControl1(rowid, 6).Tag = Sort


    End Sub
    ''' <summary>
    ''' Opens the add-column dialog, passing the field names already in the grid, and appends the
    ''' column the user picks.
    ''' </summary>
    Private Sub Addbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Addbtn.Click

        ' The column 7 field names of all current rows are passed to DashboardColumnAdd.
        Dim items As New List(Of String)

        For i As Integer = 1 To Me.GridControl1.RowCount
            items.Add(Me.GridControl1(i, 7).CellValue)
        Next

        Dim Form As DashboardColumnAdd = New DashboardColumnAdd(SettingUserNumber, items)
        If Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            Dim DBFIeld As String
            DBFIeld = Form.ParameterCmb.Text

            ' Maps the combo's display text to the stored field name; any text not listed here is
            ' used unchanged as the field name.
            Select Case Form.ParameterCmb.Text

                Case "State"

                    DBFIeld = "State1"

                Case "Opened"

                    DBFIeld = "DateOpen"

                Case "Last Update"

                    DBFIeld = "Last_update_date"

                Case "Type"

                    DBFIeld = "Object_Type"

                Case "EventName"

                    DBFIeld = "Object_Name"

                Case "Classification"

                    DBFIeld = "Class_Name"

                Case "Information"

                    DBFIeld = "Theevent"

                Case "Remark"

                    DBFIeld = "RemarkNumber"

                Case "MTTR"

                    DBFIeld = "TTRAVG"

                Case "Workflow"

                    DBFIeld = "WorkflowState"

            End Select

            ' Spot is 0 when order numbers 1 to 20 are all taken, and then nothing is added.
            Dim Spot As Integer = GetNextAvailableSpot()
            If Spot > 0 Then
                ' New columns start 120 wide, not hidden, filterable and sortable, and can be
                ' removed at once.
                AddLine(Spot, Form.NameTxt.Text, 120, 0, 1, DBFIeld, 1, True, Form.CustomRecordNumber)
                Me.Removebtn.Enabled = True
            End If

        End If
        Form.Dispose()

        ' Twenty rows is the cap, matching the 1 to 20 range searched by GetNextAvailableSpot;
        ' Removebtn_Click turns Add back on below that.
        If Me.GridControl1.RowCount > 19 Then
            Me.Addbtn.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Returns the smallest order number from 1 to 20 not present in column 1, or 0 when all are
    ''' used. For example, orders 1, 2 and 4 give 3, and orders 1 to 13 give 14.
    ''' </summary>
    Function GetNextAvailableSpot() As Integer
        Dim found As Boolean = False
        Dim i As Integer = 1

        Do
            found = False
            For A As Integer = 1 To Me.GridControl1.RowCount
                ' Each candidate is checked against every row's order value.
                If Me.GridControl1(A, 1).CellValue = i Then
                    found = True
                    Exit For

                End If

            Next

            If Not found Then
                Return i
            End If
            i = i + 1
        Loop Until i > 20
    End Function
    ''' <summary>
    ''' Removes the selected row, then renumbers the Order column so it runs 1 to n again.
    ''' </summary>
    Private Sub Removebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Removebtn.Click

        Dim selectedRow As Integer = get_selected_row()

        If selectedRow > 0 Then
            ' The grid's RemoveRange takes a first and last row, so passing the same row twice
            ' removes just that row.
            GridControl1.Rows.RemoveRange(selectedRow, selectedRow)
        End If

        If Me.GridControl1.RowCount = 0 Then
            Me.Removebtn.Enabled = False
            Me.BtnUP.Enabled = False
            Me.BtnDown.Enabled = False
        Else
            Me.Removebtn.Enabled = True
        End If

        If Me.GridControl1.RowCount < 20 Then
            Me.Addbtn.Enabled = True
        End If

        Dim i As Integer
        ' Renumbering keeps the order numbers contiguous, which lets GetNextAvailableSpot hand the
        ' next added row the position right after the last one.
        For i = 1 To Me.GridControl1.RowCount
            Me.GridControl1(i, 1).CellValue = i
        Next
    End Sub

    ''' <summary>
    ''' Marks the Delete key as handled so the grid does not act on it; rows are removed only
    ''' through the Remove button.
    ''' </summary>
    Private Sub GridControl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridControl1.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then clears the sorting on the dashboard's grid right away, without
    ''' waiting for OK.
    ''' </summary>
    Private Sub UltraButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton1.Click


        NotificationResult = 0
        Dim notification As New Notification

        notification.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Restore default columns sorting?", Notification.DialogModeEnum.ShowDialog, Me)
        If NotificationResult = 2 Then
            ' Like the column reset, this runs only when the dialog leaves NotificationResult at 2
            ' after it was cleared to 0.
            DashboardForm.DashboardGridControl.ClearGridSorting()

        End If

    End Sub
End Class
