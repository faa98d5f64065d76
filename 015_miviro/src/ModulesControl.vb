''' <summary>
''' Shows the rows of the "Modules" table (typed as brilaVikDAL.Module) in a brilaVikGrid.Grid by
''' overriding the properties that tell the base grid which connection, table, key column, sort
''' column, columns and context-menu items to use. As each cell is drawn, CheckColumn turns raw
''' stored values into icons, colored status text, device names and queue counts fetched from
''' Server. The add, update, delete, enable and disable handlers open the Modules dialog or change
''' rows through a brilaVikDAL data context. They then reload the grid and, for delete, enable and
''' disable, call Server.ReLoadAllModules so the running modules follow the database. Most handlers
''' pause tmrMain while they work and restore it in a Finally block.
''' </summary>
Public Class ModulesControl
    Inherits brilaVikGrid.Grid

    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(brilaVikDAL.Module)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Mnumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Modules"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Modules"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Mname"
        End Get
    End Property

    ''' <summary>
    ''' Starts from the base class's single-row items and adds Enable and Disable. Each read builds
    ''' new menu items and bitmaps. ContextMenuStrip1_ItemAdded finds these two items by their
    ''' caption text, so renaming them here also means changing it there.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim MenuItems As List(Of ToolStripItem) = MyBase.SingleRowMenuItems

            MenuItems.Add(New ToolStripMenuItem("Enable", Nothing, AddressOf HandleEnabled) With {.Size = New Drawing.Size(100, 22), .Image = My.Resources.ok_24.ToBitmap})
            MenuItems.Add(New ToolStripMenuItem("Disable", Nothing, AddressOf HandleDisable) With {.Size = New Drawing.Size(100, 22), .Image = My.Resources.close_1_24.ToBitmap})

            Return MenuItems
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list instead of extending the base list, so with several rows selected the menu
    ''' holds only Delete, Enable and Disable.
    ''' </summary>
    Public Overrides ReadOnly Property MultiRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim MenuItems As New List(Of ToolStripItem)

            MenuItems.Add(New ToolStripMenuItem("Delete", Nothing, AddressOf HandleDelete) With {.Size = New Drawing.Size(100, 22), .Image = My.Resources.Delete24.ToBitmap})
            MenuItems.Add(New ToolStripMenuItem("Enable", Nothing, AddressOf HandleEnabled) With {.Size = New Drawing.Size(100, 22), .Image = My.Resources.ok_24.ToBitmap})
            MenuItems.Add(New ToolStripMenuItem("Disable", Nothing, AddressOf HandleDisable) With {.Size = New Drawing.Size(100, 22), .Image = My.Resources.close_1_24.ToBitmap})

            Return MenuItems
        End Get
    End Property
    ''' <summary>
    ''' Holds the column list after it is first built, so GetGridColumns runs at most once per
    ''' control instance.
    ''' </summary>
    Dim _ColumnsInfoList As List(Of brilaVikGrid.ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of brilaVikGrid.ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

    Private Function GetGridColumns() As List(Of brilaVikGrid.ColumnInfo)
        ' The order of entries matters: CheckColumn switches on column index, and its cases 2, 5,
        ' 7, 8, 9 and 10 match the positions of MType, MIP, Isavailable, Monitored, Outcom and
        ' incom here. Adding or reordering columns means renumbering those cases.
        Dim columns As New List(Of brilaVikGrid.ColumnInfo)

        ' Mnumber and Enabled are the two entries given 0 and 0 for the width arguments. Their
        ' values are still read by name through GetCellValue and GetCellData elsewhere in this
        ' class.
        columns.Add(SetColumn("Mnumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        columns.Add(SetColumn("Enabled", "Enable", GetType(Integer), 0, 0, False, False, False, False))
        columns.Add(SetColumn("MType", "Type", GetType(Bitmap), 55, 55, False, True, True, True))
        columns.Add(SetColumn("Mname", "Name", GetType(String), 180, System.Int32.MaxValue - 1, True, True, False, True))
        columns.Add(SetColumn("Mdescp", "Description", GetType(String), 200, System.Int32.MaxValue, True, True, False, True))
        columns.Add(SetColumn("MIP", "Device", GetType(String), 80, System.Int32.MaxValue - 1, True, True, True, True))
        columns.Add(SetColumn("MPort", "Port", GetType(String), 80, System.Int32.MaxValue - 1, True, True, True, True))
        columns.Add(SetColumn("Isavailable", "Status", GetType(String), 80, 80, True, True, True, True))
        columns.Add(SetColumn("Monitored", "Monitor", GetType(Bitmap), 100, 100, False, True, False, True))
        columns.Add(SetColumn("Outcom", "Out Queue", GetType(String), 80, System.Int32.MaxValue - 1, False, True, False, True))
        columns.Add(SetColumn("incom", "In Queue", GetType(String), 80, System.Int32.MaxValue - 1, False, True, False, True))


        Return columns
    End Function


    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        ' Any column index without a case, and any case that falls out of its inner Select without
        ' returning, reaches the final Return and shows the stored value unchanged.
        Select Case ColumnIndex
            Case 2
                ' The row's Enabled value picks between the colored icon (1) and a grayscale copy
                ' (any other value). It also sets the text color for the whole row below.
                Dim Menabled As Integer = GetCellValue(RowIndex, "Enabled")
                Dim rv As Bitmap

                Select Case ColumnData
                    Case 1
                        If Menabled = 1 Then
                            rv = My.Resources.inbox_24.ToBitmap
                        Else
                            rv = ControlHelper.ConvertToGrayscale(My.Resources.inbox_24.ToBitmap)
                        End If

                        ' The Tag puts a text label on the returned bitmap next to the image.
                        rv.Tag = "Email"
                    Case 2
                        If Menabled = 1 Then
                            rv = My.Resources.sms_24.ToBitmap
                        Else
                            rv = ControlHelper.ConvertToGrayscale(My.Resources.sms_24.ToBitmap)
                        End If

                        rv.Tag = "SMS"
                    Case 3
                        If Menabled = 1 Then
                            rv = My.Resources.hang_up_24.ToBitmap
                        Else
                            rv = ControlHelper.ConvertToGrayscale(My.Resources.hang_up_24.ToBitmap)
                        End If

                        rv.Tag = "Phone"
                    Case 10
                        If Menabled = 1 Then
                            rv = My.Resources.executable_24.ToBitmap
                        Else
                            rv = ControlHelper.ConvertToGrayscale(My.Resources.executable_24.ToBitmap)
                        End If

                        rv.Tag = "Executor"
                    Case 12
                        If Menabled = 1 Then
                            rv = My.Resources.Microsoft.ToBitmap
                        Else
                            rv = ControlHelper.ConvertToGrayscale(My.Resources.Microsoft.ToBitmap)
                        End If

                        rv.Tag = "SCOM"
                    Case 13
                        If Menabled = 1 Then
                            rv = My.Resources.white_list_24.ToBitmap
                        Else
                            rv = ControlHelper.ConvertToGrayscale(My.Resources.white_list_24.ToBitmap)
                        End If

                        rv.Tag = "Queue"
                    ' MType values other than 1, 2, 3, 10, 12 and 13 get the inbox icon with the
                    ' "Email" tag. They never get a grayscale copy, even when the row is disabled.
                    Case Else
                        rv = My.Resources.inbox_24.ToBitmap
                        rv.Tag = "Email"

                End Select


                ' Colors the whole row while the Type cell is formatted, so a disabled module is
                ' shown dark gray across all its cells.
                If Menabled = 1 Then
                    RowColor(RowIndex, Color.Black)
                Else
                    RowColor(RowIndex, Color.DarkGray)
                End If
                Return rv
            Case 5
                ' Shows the name GetInfo.GetDeviceName gives for the stored MIP value instead of
                ' the raw value.
                Return GetInfo.GetDeviceName(ColumnData)
            Case 7

                Dim Menabled As Integer = GetCellValue(RowIndex, "Enabled")
                ' The status comes from Server at draw time, not from the stored Isavailable
                ' value. For example, Enabled=1 with status 0 shows a red "Down", and Enabled=0
                ' with status 0 shows a gray "Disabled".
                Dim stats As Integer = Server.GetModuleStatus(GetCellValue(RowIndex, "Mnumber"), ParentForm)
                Select Case stats
                    Case 0
                        If Menabled = 0 Then
                            RowColumnColor(RowIndex, ColumnIndex, Color.DarkGray)
                            Return "Disabled"
                        Else
                            RowColumnColor(RowIndex, ColumnIndex, Color.Red)
                            Return "Down"
                        End If
                    ' Status 1 shows a green "UP" whatever the Enabled value is. Any status other
                    ' than 0 or 1 falls through and returns the stored Isavailable value with no
                    ' color change.
                    Case 1
                        RowColumnColor(RowIndex, ColumnIndex, Color.Green)
                        Return "UP"
                End Select

            Case 8
                Dim rv As Bitmap

                ' Monitored 0 and 1 map to their own icons, and 2 is tagged "Bidirectional". Any
                ' other value is shown the same way as 0.
                Select Case ColumnData
                    Case 0
                        rv = My.Resources.Clear24ico.ToBitmap

                        rv.Tag = "Disabled"
                    Case 1
                        rv = My.Resources.network_monitor_24.ToBitmap

                        rv.Tag = "Enabled"
                    Case 2
                        rv = My.Resources.network_monitor_refresh_24.ToBitmap

                        rv.Tag = "Bidirectional"
                    Case Else
                        rv = My.Resources.Clear24ico.ToBitmap

                        rv.Tag = "Disabled"
                End Select


                Return rv
            Case 9
                ' Both queue columns ignore the stored value and ask Server for the live figure
                ' for this row's Mnumber each time the cell is formatted.
                Return Server.GetModuleOutcom(GetCellValue(RowIndex, "Mnumber"), ParentForm)
            Case 10
                Return Server.GetModuleIncom(GetCellValue(RowIndex, "Mnumber"), ParentForm)


        End Select

        Return ColumnData
    End Function


    Protected Overrides Sub HandleAdd(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The timer is paused while the modal dialog is open, and the Finally block turns it
            ' back on even if the dialog throws.
            tmrMain.Enabled = False

            ' Opens the same Modules dialog as HandleUpdate, here with 0 and False rather than a
            ' selected row's Mnumber and True. The grid reloads only when the dialog returns OK.
            Using addmodule As New Modules(0, False)

                If addmodule.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ReloadData()
                End If
            End Using
        Finally
            tmrMain.Enabled = True
        End Try
    End Sub

    Protected Overrides Sub HandleDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            tmrMain.Enabled = False

            Using dbs As brilaVikDAL.DashboardDataAccessContext = brilaVikDAL.DashboardDataProvider.GetDashBoardData
                Dim oList1 As New List(Of DeleteItem)
                Dim dataitem As New DeleteItem
                Dim itemCount = 0
                ' Builds one DeleteItem per selected row for the confirmation dialog. Rows other
                ' modules depend on are added unchecked and disabled, with a remark explaining
                ' why.
                For Each row In GetSelectedRowsData()
                    Dim isReferenced As Boolean = False
                    itemCount += 1
                    Dim Mindex As Integer = row.GetCellData("Mnumber")

                    dataitem = New DeleteItem
                    dataitem.Index = Mindex
                    dataitem.Name = row.GetCellData("Mname")
                    oList1.Add(dataitem)

                    Dim rmm As String = ""
                    ' Finds modules with Mtype 2 and Voicerepeat 2 whose Voicespeed equals this
                    ' row's Mnumber. These are the modules the remark text calls SMS modules
                    ' referencing this one.
                    Dim m1 = From mm As brilaVikDAL.Module In dbs.Modules Where (mm.Voicespeed = dataitem.Index And mm.Mtype = 2 And mm.Voicerepeat = 2) Select mm
                    If m1.Count > 0 Then
                        dataitem.Checked = False
                        dataitem.Enabled = False
                        For Each p In m1
                            Dim mdl = (From md In dbs.Modules Where md.Mnumber = p.Mnumber).Single
                            ' Each referencing module's name is added as a dark-blue markup line
                            ' followed by a line break, for display in the dialog.
                            rmm = rmm & "<" & "font color=" & """" & "darkblue" & """" & ">" & "Module " & mdl.Mname & "</font>" & "<" & "BR/" & ">"
                        Next
                        ' isReferenced is reset for every row, so this lowers itemCount once per
                        ' referenced row. For example, with 3 rows selected and 1 referenced,
                        ' LoadDialog receives 2.
                        If isReferenced = False Then
                            itemCount -= 1
                        End If
                        isReferenced = True
                        dataitem.Remark = rmm
                    End If

                    If m1.Count > 0 Then
                        dataitem.Remark = "You may not delete this module. This module is being referenced by the following SMS modules: " & "<" & "BR/" & ">" & dataitem.Remark
                    End If
                Next

                Dim combers As New DeleteList()
                ' LoadDialog returns the list that the loop below uses, and only items still
                ' Checked after the dialog are deleted.
                oList1 = combers.LoadDialog("Delete Modules", oList1, itemCount)
                For Each itemtobedeleted In oList1

                    If itemtobedeleted.Checked = True Then
                        ' Single throws unless exactly one module has this Mnumber. The Catch then
                        ' reloads the grid and logs the error, and nothing queued so far is
                        ' written.
                        Dim modtodelete = (From mm As brilaVikDAL.Module In dbs.Modules Where mm.Mnumber = itemtobedeleted.Index).Single
                        dbs.Modules.DeleteOnSubmit(modtodelete)

                        ' Removes the Objects row whose Monitort equals the deleted module's
                        ' Mnumber, if there is one. SingleOrDefault throws if there is more than
                        ' one.
                        Dim tbd = (From to1 In dbs.Objects Where to1.Monitort = itemtobedeleted.Index).SingleOrDefault

                        If tbd IsNot Nothing Then
                            dbs.Objects.DeleteOnSubmit(tbd)
                        End If
                    End If
                Next itemtobedeleted

                ' All queued deletions are written in this one SubmitChanges call after the loop,
                ' not one at a time.
                dbs.SubmitChanges()
                ClearMultiSelection
                ReloadData()

                ' Runs after the database write, so Server reloads from the updated Modules table.
                ' SearchExitingModules then refreshes module names elsewhere.
                Server.ReLoadAllModules(ParentForm)

                'Reload Module Names in subs
                Call SearchExitingModules()
            End Using
        Catch
            ReloadData()
            writelog(2, "Module delete error " & Err.Description)
        Finally
            tmrMain.Enabled = True
        End Try
    End Sub

    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            tmrMain.Enabled = False


            Dim lst = GetSelectedRowsData()
            ' Edits only the first selected row. If nothing is selected, lst(0) throws, and the
            ' Catch reloads the grid and logs the error.
            Using module_form As Modules = New Modules(CInt(lst(0).GetCellData("Mnumber")), True)

                If module_form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ReloadData()

                    ' Invalidates the rows selected after the reload so they redraw through
                    ' CheckColumn with the new values.
                    For Each row In GetSelectedRowsData()
                        row.InvalidateRow()
                    Next
                End If
            End Using
        Catch
            ReloadData()
            writelog(2, "Module update error " & Err.Description)
        Finally
            tmrMain.Enabled = True
        End Try
    End Sub

    Protected Overrides Sub HandelRefresh(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Reloads with the current SearchText only while the control is on a form. Otherwise it
        ' turns tmrMain off and leaves it off.
        If Me.ParentForm IsNot Nothing Then
            Try
                tmrMain.Enabled = False
                ReloadData(SearchText)
            Finally
                tmrMain.Enabled = True
            End Try
        Else
            tmrMain.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Hooked to the menus with AddressOf, which VB allows for an EventHandler even though this Sub
    ''' takes no parameters. Unlike the other handlers, it does not pause tmrMain.
    ''' </summary>
    Protected Sub HandleDisable()
        Try
            Using odb As brilaVikDAL.DashboardDataAccessContext = brilaVikDAL.DashboardDataProvider.GetDashBoardData
                For Each row In GetSelectedRowsData()
                    Dim MmppNum As Integer = row.GetCellData("Mnumber")
                    Dim Mstatus As Integer = row.GetCellData("Enabled")
                    ' Single throws if the row's Mnumber matches no module or more than one. The
                    ' Catch then reloads and logs, and no Enabled change is saved.
                    Dim mm = (From mp As brilaVikDAL.Module In odb.Modules Where mp.Mnumber = MmppNum).Single
                    mm.Enabled = 0
                Next
                ' Saves every selected row's change in one SubmitChanges call, then reloads the
                ' grid and repaints the selected rows.
                odb.SubmitChanges()
                ReloadData()
                For Each row In GetSelectedRowsData()
                    row.InvalidateRow()
                Next
            End Using


            'Reload Modules:
            Server.ReLoadAllModules(ParentForm)
        Catch
            ReloadData()
            writelog(2, "module disalbe error " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors HandleDisable but sets Enabled to 1. Server.ReLoadAllModules runs after the Using
    ''' block, once the changes are saved and the context is disposed.
    ''' </summary>
    Protected Sub HandleEnabled()
        Try
            Using odb As brilaVikDAL.DashboardDataAccessContext = brilaVikDAL.DashboardDataProvider.GetDashBoardData
                For Each row In GetSelectedRowsData()
                    Dim MmppNum As Integer = row.GetCellData("Mnumber")
                    Dim Mstatus As Integer = row.GetCellData("Enabled")
                    Dim mm = (From mp As brilaVikDAL.Module In odb.Modules Where mp.Mnumber = MmppNum).Single
                    mm.Enabled = 1
                Next
                odb.SubmitChanges()

                ReloadData()

                For Each row In GetSelectedRowsData()
                    row.InvalidateRow()
                Next

            End Using

            'Reload Modules:
            Server.ReLoadAllModules(ParentForm)
        Catch
            ReloadData()
            writelog(2, "Module enable error " & Err.Description)
        End Try
    End Sub

    Protected Overrides Sub ContextMenuStrip1_ItemAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
        Try
            ' Enable and Disable start disabled and are turned back on below depending on the
            ' selection. Items are matched by their caption text from the menu properties.
            If e.Item.Text = "Enable" Then
                e.Item.Enabled = False
            End If

            If e.Item.Text = "Disable" Then
                e.Item.Enabled = False
            End If


            Dim lst = GetSelectedRowsData()
            ' With exactly one row selected, only the action opposite to its state is offered. For
            ' example, Enabled=1 enables Disable and leaves Enable off, and Enabled=0 does the
            ' reverse.
            If lst.Count = 1 Then
                'Single mod
                Dim mIntEnabled As Integer = lst(0).GetCellData("Enabled")
                If mIntEnabled = 1 Then
                    If e.Item.Text = "Disable" Then
                        e.Item.Enabled = True

                    End If
                Else
                    If e.Item.Text = "Enable" Then
                        e.Item.Enabled = True

                    End If
                End If
            Else
                'Multiselect
                If e.Item.Text = "Enable" Then
                    ' With zero rows or several rows selected, both Enable and Disable are
                    ' enabled, since the selected rows can be in different states.
                    e.Item.Enabled = True
                End If
                If e.Item.Text = "Disable" Then
                    e.Item.Enabled = True
                End If
            End If
        Catch
            writelog(2, "Module context menu opening error " & Err.Description)
        End Try
    End Sub


End Class
