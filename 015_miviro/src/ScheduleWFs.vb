Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinExplorerBar
Imports brilavikDAL.ServerAgent
Imports Infragistics.Win.UltraWinTree
Imports RuleEvaluator
Imports WorkflowDesigner

''' <summary>
''' Dialog that creates a new schedule row in SchedulePlans or edits an existing one, and links the
''' schedule to log categories through TBL_ScheduleCategories_Relation. Load fills the controls from
''' server time or from the stored row. The radio buttons decide which settings panel is shown. The
''' OK handler checks the input, converts the picked times with the chosen time zone, writes the
''' row, and then replaces the schedule's category links.
''' </summary>
Public Class ScheduleWFs

    ''' <summary>
    ''' Number of the SchedulePlans row being edited. It stays 0 for a new schedule until the OK
    ''' handler reads back the number of the row it has just inserted. The duplicate-name check also
    ''' compares against this value.
    ''' </summary>
    Dim ScheduleNumber As Integer
    ''' <summary>
    ''' True when the dialog edits the row given by ScheduleNumber. This decides whether Load reads
    ''' that row and whether OK issues UPDATE or INSERT statements.
    ''' </summary>
    Dim UpdateData As Boolean
    Dim DateFormat As String
    ''' <summary>
    ''' Shared output buffer for the recursive GetSelectedNodesKey walk. Every caller must clear it
    ''' first, or keys from an earlier walk would still be in it.
    ''' </summary>
    Dim NodeSelectedKeyList As New List(Of String)

    ''' <summary>
    ''' Both arguments are optional, so a caller with no arguments gets a blank dialog for a new
    ''' schedule. Passing a record number with UpdateData True opens that record for editing.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        InitializeComponent()
        ScheduleNumber = RecordNumber
        Me.UpdateData = UpdateData
        ' Add any initialization after the InitializeComponent() call.
        BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        ' The second left-side button of the workflow combo starts disabled.
        ' WorkflowCB_ValueChange turns it on once the combo holds non-blank text.
        WorkflowCB.ButtonsLeft.Item(1).Enabled = False
    End Sub

    ''' <summary>
    ''' Sets defaults from server time first, then fills the workflow list. In edit mode it then
    ''' overwrites the defaults with the stored schedule. Any exception is logged and, in edit mode,
    ''' OK is disabled so a schedule that loaded only in part cannot be saved back. The connection
    ''' is closed in Finally on every path.
    ''' </summary>
    Private Sub ScheduleWFs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim con As New SqlConnection(connectionstring)
        Dim cmd, cmd2 As SqlCommand
        Dim datar, datar2 As SqlDataReader

        LogCategoryTree.Override.NodeStyle = NodeStyle.CheckBox
        ' Adds a clone of the "Active Logs" node from the shared Public_Subs.ActiveLogsTree, so
        ' the tree on this form can be checked on its own.
        Dim CLII = CType(Public_Subs.ActiveLogsTree.Nodes("Active Logs").Clone, UltraTreeNode)
        LogCategoryTree.Nodes.Add(CLII)
        ' Overrides the tree-wide CheckBox style set just above for the "Active Logs" node.
        LogCategoryTree.Nodes("Active Logs").Override.NodeStyle = NodeStyle.Default
        LogCategoryTB.Text = "Active Logs"

        ' Binds every system time zone, showing DisplayName and keeping Id as the value. The
        ' stored TimeZone column and UserTimeZoneID are matched against that Id.
        Me.TimeZoneCB.DataSource = TimeZoneInfo.GetSystemTimeZones
        Me.TimeZoneCB.SelectedIndex = 0
        Me.TimeZoneCB.DisplayMember = "DisplayName"
        Me.TimeZoneCB.ValueMember = "Id"
        Me.TimeZoneCB.DataBind()

        ' An empty user time zone falls back to the machine's local zone, chosen by its display
        ' text. Otherwise the item whose Id equals UserTimeZoneID is selected.
        If UserTimeZoneID = "" Then
            TimeZoneCB.Text = TimeZoneInfo.Local.DisplayName
        Else
            TimeZoneCB.SelectedItem = TimeZoneCB.Items.ValueList().FindByDataValue(UserTimeZoneID)
        End If

        LogCHB.Checked = True
        EnabledCHB.Checked = True
        RadioButton1.Checked = True
        NumericUpDown4.Enabled = False
        NumericUpDown5.Enabled = False
        Try

            ' Server time seeds all defaults. Validity runs from midnight of that day to 23:59:59
            ' ten years later, each date picker paired with a time picker. The weekly window
            ' starts at the current whole hour, so 14:25 gives a window from 14:00 to 15:00.
            Dim d As DateTime = GetInfo.GetServerTime
            SVDate.Value = d
            SVTime.Value = New Date(d.Year, d.Month, d.Day, 0, 0, 0)
            EVDate.Value = DateAdd(DateInterval.Year, 10, d)
            EVTime.Value = New Date(d.Year, d.Month, d.Day, 23, 59, 59)
            DateTimePicker4.Value = d

            WeeklyStartTime.Value = New Date(d.Year, d.Month, d.Day, d.Hour, 0, 0)
            WeeklyEndTime.Value = New Date(d.Year, d.Month, d.Day, d.AddHours(1).Hour, 0, 0)
            WeeklyMinutes.Value = 60
            RBTNRunAt.Checked = True

            ' opendb must return 1 before any query runs. Otherwise the workflow list stays empty
            ' and no stored schedule is loaded.
            If opendb(con) = 1 Then
                cmd = New SqlCommand("SELECT * FROM plans  where WorkflowType = 0 order by name", con)
                datar = cmd.ExecuteReader
                While datar.Read
                    ' Adds the second column of each plans row with WorkflowType 0, in name order.
                    WorkflowCB.Items.Add(datar.Item(1))
                End While
                datar.Close()
                ' The minimum is set only after the defaults above, so the seeded end date, ten
                ' years ahead, is never below it.
                EVDate.MinDate = DateTime.Today

                If UpdateData Then
                    ' Edit mode reads the stored schedule by number.
                    cmd = New SqlCommand("SELECT * FROM SchedulePlans where number = " & ScheduleNumber, con)
                    datar = cmd.ExecuteReader
                    If datar.Read Then
                        'Update Schedule timezone for current user
                        If Not datar.Item("TimeZone") Is DBNull.Value AndAlso datar.Item("TimeZone") <> "" Then
                            TimeZoneCB.SelectedItem = TimeZoneCB.Items.ValueList().FindByDataValue(datar.Item("TimeZone"))
                        Else
                            TimeZoneCB.Text = TimeZoneInfo.Local.DisplayName
                        End If

                        EnabledCHB.Checked = datar.Item("Enabled")
                        LogCHB.Checked = datar.Item("Log")

                        NameText.Text = datar.Item("name")
                        DescText.Text = datar.Item("Description")
                        WorkflowCB.Text = GetWorkflowName(datar.Item("Pnumber"))

                        SVDate.Value = GetTimeDateLocal(datar.Item("ValidityStartDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                        SVTime.Value = GetTimeDateLocal(datar.Item("ValidityStartDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))

                        EVDate.Value = GetTimeDateLocal(datar.Item("ValidityEndDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                        EVTime.Value = GetTimeDateLocal(datar.Item("ValidityEndDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                        ' Setting a radio button's Checked raises its CheckedChanged handler,
                        ' which calls groupbox to lay out the matching panel. A stored value that
                        ' matches no case leaves RadioButton1, set as the default above. ChkDelete
                        ' is enabled only for perform type 4.
                        Select Case datar.Item("performtype")
                            Case 1
                                RadioButton1.Checked = True
                            Case 2
                                RadioButton2.Checked = True
                            Case 3
                                RadioButton3.Checked = True
                            Case 4
                                RadioButton4.Checked = True
                                ChkDelete.Enabled = True
                            Case 6
                                RadioButton9.Checked = True
                            Case 7
                                RadioButton10.Checked = True
                        End Select

                        ' The same stored StartActionDateTime fills every run-at picker, so
                        ' whichever panel the perform type shows already holds the saved time.
                        DailyRunAtPicker.Value = GetTimeDateLocal(datar.Item("StartActionDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                        HourlyRuntAtPicker.Value = GetTimeDateLocal(datar.Item("StartActionDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                        STime.Value = GetTimeDateLocal(datar.Item("StartActionDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))

                        DateTimePicker4.Value = GetTimeDateLocal(datar.Item("StartActionDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                        DateTimePicker5.Value = GetTimeDateLocal(datar.Item("StartActionDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                        WeeklyMinutes.Value = datar.Item("WeeklyMinutes")

                        ' WeeklyType 2 selects the between-times mode. Any other value leaves
                        ' RBTNRunAt, checked as the default above.
                        If datar.Item("WeeklyType") = 2 Then
                            RBTNBetween.Checked = True
                        End If
                        WeeklyStartTime.Value = GetTimeDateLocal(datar.Item("StartActionDateTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))

                        ' A null WeeklyEndTime falls back to the same next-hour default used for a
                        ' new schedule.
                        If Not datar.Item("WeeklyEndTime") Is DBNull.Value Then
                            WeeklyEndTime.Value = GetTimeDateLocal(datar.Item("WeeklyEndTime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                        Else
                            WeeklyEndTime.Value = New Date(d.Year, d.Month, d.Day, d.AddHours(1).Hour, 0, 0)
                        End If

                        NumericUpDown1.Enabled = True
                        ' A stored Daily or Weeks value of 0 is shown as 1. Any other value is
                        ' shown unchanged.
                        If datar.Item("Daily") = 0 Then
                            NumericUpDown1.Value = 1
                        Else
                            NumericUpDown1.Value = datar.Item("Daily")
                        End If

                        If datar.Item("Weeks") = 0 Then
                            NumericUpDown2.Value = 1
                        Else
                            NumericUpDown2.Value = datar.Item("Weeks")
                        End If

                        ' Weekdays is stored as a comma-joined list of day names. InStr returns
                        ' the match position, and any non-zero position counts as true, so each
                        ' day is found by substring match.
                        If InStr(datar.Item("weekdays"), "Sunday") Then
                            isSun.Checked = True
                        End If
                        If InStr(datar.Item("weekdays"), "Monday") Then
                            isMon.Checked = True
                        End If
                        If InStr(datar.Item("weekdays"), "Tuesday") Then
                            isTue.Checked = True
                        End If
                        If InStr(datar.Item("weekdays"), "Wednesday") Then
                            isWed.Checked = True
                        End If
                        If InStr(datar.Item("weekdays"), "Thursday") Then
                            isThu.Checked = True
                        End If
                        If InStr(datar.Item("weekdays"), "Friday") Then
                            isFri.Checked = True
                        End If
                        If InStr(datar.Item("weekdays"), "Saturday") Then
                            isSat.Checked = True
                        End If

                        NumericUpDown6.Value = datar.Item("Hourly")

                        If datar.Item("DeleteSchedule") = 1 Then
                            ChkDelete.Checked = True
                        End If
                        If datar.Item("StopSchedule") = 1 Then
                            CheckBox14.Checked = True
                        End If
                        ' The stop hours and minutes are loaded even when CheckBox14 is off. Their
                        ' enabled state follows CheckBox14 through its CheckedChanged handler.
                        NumericUpDown4.Value = datar.Item("StopScheduleHours")
                        NumericUpDown5.Value = datar.Item("StopScheduleMinutes")

                        Dim CList As New ArrayList

                        ' The command text takes the schedule number while the first reader is
                        ' still open. That reader is then closed before the second reader runs on
                        ' the same connection, because a connection here serves one open reader at
                        ' a time.
                        cmd2 = New SqlCommand("SELECT * FROM TBL_ScheduleCategories_Relation where ScheduleNumber = " & datar.Item("Number"), con)
                        datar.Close()
                        datar2 = cmd2.ExecuteReader

                        While datar2.Read()
                            CList.Add(datar2.Item("CategoryID"))
                        End While
                        datar2.Close()


                        ' Checks the tree node for each stored category ID, mapping each ID to its
                        ' node key through Public_Subs.LogsCategories.
                        CheckTree(CList)

                        ' Builds the summary text. For IDs mapped to A and B it gives "A, B, ",
                        ' then "Active Logs, A, B, ", and cutting the last two characters leaves
                        ' "Active Logs, A, B". With no categories the result is just "Active
                        ' Logs".
                        Dim Units = ""
                        For Each item As Integer In CList
                            Units &= Public_Subs.LogsCategories(item) & ", "
                        Next
                        Units = "Active Logs, " & Units
                        If Len(Units) > 2 Then
                            Units = Mid(Units, 1, Len(Units) - 2)
                        End If
                        LogCategoryTB.Text = Units
                    End If

                    datar.Close()
                End If
            End If
        Catch

            writelog(LOG_LEVEL.MESSAGE_ERROR, "Unable to edit scheduler " & Err.Description)
            ' Only edit mode disables OK. A new schedule can still be saved after a failed load.
            If UpdateData Then
                OKBtn.Enabled = False
            End If
        Finally
            closedb(con)
        End Try

    End Sub

    ''' <summary>
    ''' Untyped parameter. A Nothing argument is ignored; any other value must be an ArrayList of
    ''' integer category IDs.
    ''' </summary>
    Sub CheckTree(ByVal CheckList)
        If Not CheckList Is Nothing Then
            Dim itemc As Integer
            CheckList = CType(CheckList, ArrayList)
            For Each itemc In CheckList
                ' Each ID is turned into a node key through Public_Subs.LogsCategories and that
                ' node is checked. The keys must match those in the cloned Active Logs tree.
                LogCategoryTree.GetNodeByKey(Public_Subs.LogsCategories(itemc)).CheckedState = CheckState.Checked
            Next
        End If

    End Sub


    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        groupbox(1)
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        groupbox(2)
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        groupbox(3)
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        groupbox(4)
    End Sub

    ''' <summary>
    ''' Lays out the panel for a perform type: 1 from RadioButton1, 2 from RadioButton2, 4 from
    ''' RadioButton4, 6 from RadioButton9, 7 from RadioButton10. The active panel is placed at
    ''' (26,345) and enabled. The others are moved to (797,26) and disabled. A value with no
    ''' matching case changes nothing.
    ''' </summary>
    Sub groupbox(ByVal tp As Integer)
        Select Case tp

            Case 1
                ' Perform type 1 uses GroupBox2 and keeps the validity range editable.
                GroupBox2.Location = New Point(26, 345)
                GroupBox4.Location = New Point(797, 26)
                GroupBox6.Location = New Point(797, 26)
                ActiveBox.Location = New Point(797, 26)
                GroupBox5.Enabled = True
                ActiveBox.Enabled = False
                GroupBox6.Enabled = False
                GroupBox4.Enabled = False
                GroupBox2.Enabled = True
                ValidityBox.Enabled = True
            Case 2
                ' Perform type 2 shows ActiveBox, which holds the weekly day checkboxes and
                ' run-time controls read by the OK handler.
                GroupBox2.Location = New Point(797, 26)
                GroupBox4.Location = New Point(797, 26)
                GroupBox6.Location = New Point(797, 26)
                ActiveBox.Location = New Point(26, 345)
                GroupBox5.Enabled = True
                ActiveBox.Enabled = True
                GroupBox6.Enabled = False
                GroupBox4.Enabled = False
                GroupBox2.Enabled = False
                ValidityBox.Enabled = True
            ' Perform types 4 and 7 share GroupBox4 and its DateTimePicker4/5 pair, retitled for
            ' each type. Only type 4 disables the validity box.
            Case 4
                GroupBox2.Location = New Point(797, 26)
                GroupBox4.Location = New Point(26, 345)
                GroupBox6.Location = New Point(797, 26)
                ActiveBox.Location = New Point(797, 26)
                GroupBox4.Text = "Once - Active on"
                GroupBox5.Enabled = True
                ActiveBox.Enabled = False
                GroupBox6.Enabled = False
                GroupBox4.Enabled = True
                GroupBox2.Enabled = False
                ValidityBox.Enabled = False
            Case 6
                ' Perform type 6 shows GroupBox6, whose HourlyRuntAtPicker supplies the start time
                ' on save.
                GroupBox2.Location = New Point(797, 26)
                GroupBox4.Location = New Point(797, 26)
                GroupBox6.Location = New Point(26, 345)
                ActiveBox.Location = New Point(797, 26)
                GroupBox5.Enabled = True
                ActiveBox.Enabled = False
                GroupBox6.Enabled = True
                GroupBox4.Enabled = False
                GroupBox2.Enabled = False
                ValidityBox.Enabled = True
            Case 7
                GroupBox2.Location = New Point(797, 26)
                GroupBox4.Location = New Point(26, 345)
                GroupBox6.Location = New Point(797, 26)
                ActiveBox.Location = New Point(797, 26)
                GroupBox4.Text = "Always - Starting at"

                ActiveBox.Enabled = False
                GroupBox6.Enabled = False
                GroupBox4.Enabled = True
                GroupBox2.Enabled = False
                ValidityBox.Enabled = True


        End Select
    End Sub


    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NumericUpDown1.Enabled = False

    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NumericUpDown1.Enabled = True
    End Sub

    ''' <summary>
    ''' The stop-after hour and minute boxes are editable only while CheckBox14 is checked. The OK
    ''' handler reads them either way.
    ''' </summary>
    Private Sub CheckBox14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox14.CheckedChanged
        If CheckBox14.Checked Then
            NumericUpDown4.Enabled = True
            NumericUpDown5.Enabled = True
        Else
            NumericUpDown4.Enabled = False
            NumericUpDown5.Enabled = False
        End If
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        groupbox(6)
    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        groupbox(7)
    End Sub

    ''' <summary>
    ''' Opens the designer for a new workflow. The designer is modal, and a non-empty FlowName after
    ''' it closes means a flow was saved. That flow is licensed by its ID. Only when licensing
    ''' succeeds is the combo refilled, with a leading blank entry, and the new flow selected. An
    ''' empty toolbox string from Server.GetToolBox stops before the designer opens.
    ''' </summary>
    Sub NewWorkflow()
        Dim ss As String = Server.GetToolBox(False, 0, Me)
        If ss <> "" Then
            Dim ads As New WorkflowDesigner.DesignerShell(connectionstring, ss, WorkflowDesigner.WorkflowType.WorkFlow, 0)
            ads.UserId = LoggedInUserNumber
            ads.Color = brilaVikSettings._ManagementRulePropertyColor

            ads.ShowDialog(Me)

            If ads.FlowName <> "" Then
                If Server.LicenseAWorkflow(GetInfo.GetWorkflowID(ads.FlowName), Me) Then
                    Dim con As New SqlConnection(connectionstring)
                    Dim cmd As SqlCommand
                    WorkflowCB.Items.Clear()
                    WorkflowCB.Items.Add("")
                    Dim datar As SqlDataReader
                    If opendb(con) = 1 Then
                        cmd = New SqlCommand("SELECT Name FROM plans where WorkflowType = 0 order by name", con)
                        datar = cmd.ExecuteReader
                        While datar.Read
                            WorkflowCB.Items.Add(datar.Item("Name"))
                        End While
                        datar.Close()
                    End If
                    datar = Nothing
                    cmd = Nothing
                    closedb(con)
                    con = Nothing
                    WorkflowCB.Text = ads.FlowName
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits the workflow named in the combo. Plan number 0 means the name was not found, and a
    ''' message is shown. The stored name, description and Xoml are passed to the designer, and the
    ''' plan is licensed again after it closes. The combo is then refilled, even when the designer
    ''' did not open.
    ''' </summary>
    Sub updateworkflow()
        If WorkflowCB.Text <> "" Then
            Dim flowname As String
            Dim con As New SqlConnection(connectionstring)
            Dim cmd As SqlCommand
            Dim datar As SqlDataReader
            Dim description As String = ""
            Dim name As String = ""
            Dim xmlString As String = ""
            Dim OldWorkflowName As String = ""
            Dim Pnumber As Integer = 0
            Dim UpdateFlow As Boolean = False

            ' The plan number is kept before the designer runs, so the refill below can find the
            ' flow again by number if it was renamed.
            Dim PlanNumber As Integer = GetInfo.get_plan_number(WorkflowCB.Text)
            flowname = WorkflowCB.Text
            If PlanNumber = 0 Then
                Dim msg As New Notification
                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Workflow doesn't exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If

            If opendb(con) = 1 Then
                cmd = New SqlCommand("select PNumber, Name, Description, Xoml from Plans where WorkflowType = 0 and Name = @Name", con)
                cmd.Parameters.AddWithValue("@Name", flowname)
                datar = cmd.ExecuteReader
                If datar.Read Then
                    Pnumber = datar.Item("PNumber")
                    name = datar.Item("Name")
                    description = datar.Item("Description")
                    xmlString = datar.Item("Xoml")
                    UpdateFlow = True
                End If
                datar.Close()
                If UpdateFlow Then
                    Try
                        Dim ss As String = Server.GetToolBox(True, Pnumber, Me)
                        If ss <> "" Then
                            Dim ads As New WorkflowDesigner.DesignerShell(name, description, xmlString, connectionstring, ss, WorkflowDesigner.WorkflowType.WorkFlow)
                            ads.UserId = LoggedInUserNumber
                            ads.Color = brilaVikSettings._ManagementRulePropertyColor
                            ads.ShowDialog(Me)
                            Server.LicenseAWorkflow(Pnumber, Me)
                        End If
                    Catch
                        writelog(LOG_LEVEL.MESSAGE_ERROR, "Unable to open workflow designer " & Err.Description)
                    End Try
                End If
                WorkflowCB.Items.Clear()
                WorkflowCB.Items.Add("")
                ' The selection is restored by PlanNumber, not by the old text. If the flow was
                ' renamed, the combo shows the new name. If the plan no longer exists,
                ' OldWorkflowName stays "" and the combo is left blank.
                cmd = New SqlCommand("SELECT PNumber, Name FROM plans where WorkflowType = 0 order by Name", con)
                datar = cmd.ExecuteReader()
                While datar.Read()
                    If datar.Item("PNumber") = PlanNumber Then
                        OldWorkflowName = datar.Item("Name")
                    End If
                    WorkflowCB.Items.Add(datar.Item("Name"))
                End While

                datar.Close()

                WorkflowCB.Text = OldWorkflowName
            End If

            datar = Nothing
            cmd = Nothing
            closedb(con)
            con = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Saves the dialog. The steps run in a fixed order: validation, workflow lookup, schedule
    ''' fields, duplicate-name check, then the INSERT or per-column UPDATEs, then category links
    ''' replaced from the tree, and finally the schedule list is refreshed and the dialog closed.
    ''' Each early exit shows a message and closes the connection.
    ''' </summary>
    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click

        Dim con As New SqlConnection(connectionstring)
        Try


            Dim tp As String = ""
            Dim perform As Integer = 0
            Dim dl As Integer = 0
            Dim wks As Integer = 0
            Dim att As Integer = 0
            Dim std As Integer = 0
            Dim stdh As Integer = 0
            Dim stdm As Integer = 0
            Dim hourlyTimes As Integer = 0
            Dim col As SqlClient.SqlCommand
            Dim datar As SqlDataReader
            ' Validity start and end join each date picker's date with its time picker's hour and
            ' minute, with seconds forced to 0. A 23:59:59 end time becomes 23:59:00.
            Dim starT As New DateTime(SVDate.Value.Year, SVDate.Value.Month, SVDate.Value.Day, SVTime.Value.Hour, SVTime.Value.Minute, 0)
            Dim endT As New DateTime(EVDate.Value.Year, EVDate.Value.Month, EVDate.Value.Day, EVTime.Value.Hour, EVTime.Value.Minute, 0)
            Dim expiredTime As DateTime = "01/01/2006 00:00:00"
            ' TimeZoneID is the zone Id saved with the schedule. TimeZoneLocal is the matching
            ' TimeZoneInfo, passed to GetInfo.GetTime for every stored time.
            Dim TimeZoneID As String = TimeZoneCB.SelectedItem.DataValue
            Dim TimeZoneLocal As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue)
            Dim NotificationMessage As New Notification

            If opendb(con) = 1 Then

                Dim action_dat0 As String = ""
                Dim action_dat As DateTime = New DateTime(DateTimePicker4.Value.Year, DateTimePicker4.Value.Month, DateTimePicker4.Value.Day, DateTimePicker5.Value.Hour, DateTimePicker5.Value.Minute, 0)

                ' The checks are an ElseIf chain, so only the first failing rule sets the message.
                ' The weekly time check runs only when every earlier rule has passed.
                If NameText.Text = "" Then
                    action_dat0 = "Schedule name is missing"
                ElseIf endT < DateTime.Today Then
                    action_dat0 = "Validity expiration date should be in the future"
                ElseIf starT > endT Then
                    action_dat0 = "Validity expiration should be larger than Validity start date"
                ElseIf WorkflowCB.Text = "" Then
                    action_dat0 = "Workflow name is missing"
                ElseIf (RadioButton4.Checked Or RadioButton10.Checked) And (action_dat < starT Or action_dat > endT) Then
                    action_dat0 = "Run at date should be between validations date"
                ElseIf RadioButton2.Checked Then
                    If RBTNBetween.Checked Then
                        Dim ss As DateTime = WeeklyStartTime.Value()

                        ' Only the time of day is compared. A start equal to the end is rejected
                        ' as well as one after it.
                        If ss.TimeOfDay >= WeeklyEndTime.Value.TimeOfDay Then
                            action_dat0 = "Start time should be larger than end time"
                        End If
                    End If
                End If

                ' The workflow existence check runs before the message from the checks above is
                ' shown, so a missing workflow is reported first.
                Dim Pnumber As Integer = GetInfo.get_plan_number(WorkflowCB.Text)
                If Pnumber = 0 Then
                    NotificationMessage.LoadNotification(NotificationMessage.IsOKCancelEnum.OKOnly, NotificationMessage.MessageTypeEnum.MessageError, "Workflow does not exist", NotificationMessage.DialogModeEnum.ShowDialog, Me)
                    closedb(con)
                    Exit Sub
                End If

                If action_dat0 <> "" Then
                    NotificationMessage.LoadNotification(NotificationMessage.IsOKCancelEnum.OKOnly, NotificationMessage.MessageTypeEnum.MessageError, action_dat0, NotificationMessage.DialogModeEnum.ShowDialog, Me)
                    datar = Nothing
                    col = Nothing
                    closedb(con)
                    con = Nothing
                    Exit Sub
                End If


                Dim startActionDT As DateTime
                ' For perform types 1, 2 and 6 the start is today's server date with the chosen
                ' picker time. Types 4 and 7 take the full date and time from DateTimePicker4/5.
                ' In weekly mode, RBTNRunAt uses STime and RBTNBetween uses WeeklyStartTime.
                If RadioButton1.Checked Then
                    perform = 1
                    startActionDT = New DateTime(ServerDateTime.Year, ServerDateTime.Month, ServerDateTime.Day, DailyRunAtPicker.Value.Hour, DailyRunAtPicker.Value.Minute, 0)
                ElseIf RadioButton2.Checked Then
                    perform = 2

                    If RBTNRunAt.Checked Then
                        startActionDT = New DateTime(ServerDateTime.Year, ServerDateTime.Month, ServerDateTime.Day, STime.Value.Hour, STime.Value.Minute, 0)
                    End If

                    If RBTNBetween.Checked Then
                        startActionDT = New DateTime(ServerDateTime.Year, ServerDateTime.Month, ServerDateTime.Day, WeeklyStartTime.Value.Hour, WeeklyStartTime.Value.Minute, 0)
                    End If

                ElseIf RadioButton4.Checked Then
                    perform = 4
                    startActionDT = New DateTime(DateTimePicker4.Value.Year, DateTimePicker4.Value.Month, DateTimePicker4.Value.Day, DateTimePicker5.Value.Hour, DateTimePicker5.Value.Minute, 0)
                ElseIf RadioButton9.Checked Then
                    perform = 6
                    startActionDT = New DateTime(ServerDateTime.Year, ServerDateTime.Month, ServerDateTime.Day, HourlyRuntAtPicker.Value.Hour, HourlyRuntAtPicker.Value.Minute, 0)
                ElseIf RadioButton10.Checked Then
                    perform = 7
                    startActionDT = New DateTime(DateTimePicker4.Value.Year, DateTimePicker4.Value.Month, DateTimePicker4.Value.Day, DateTimePicker5.Value.Hour, DateTimePicker5.Value.Minute, 0)
                End If

                dl = Convert.ToInt32(NumericUpDown1.Value)
                wks = Convert.ToInt32(NumericUpDown2.Value)
                ' Joins the checked days with commas and drops the trailing comma. Sunday and
                ' Friday give "Sunday,Friday,", which becomes "Sunday,Friday". No days checked
                ' leaves "".
                If isSun.Checked Then
                    tp &= "Sunday,"
                End If
                If isMon.Checked Then

                    tp &= "Monday,"
                End If
                If isTue.Checked Then
                    tp &= "Tuesday,"
                End If
                If isWed.Checked Then
                    tp &= "Wednesday,"
                End If
                If isThu.Checked Then
                    tp &= "Thursday,"
                End If
                If isFri.Checked Then
                    tp &= "Friday,"
                End If
                If isSat.Checked Then
                    tp &= "Saturday,"
                End If
                If InStr(tp, ",") Then
                    tp = Mid(tp, 1, Len(tp) - 1)
                End If

                hourlyTimes = Convert.ToInt32(NumericUpDown6.Value)

                ' Perform type 2 needs at least one weekday. The day list is built for every type,
                ' so other types save whatever days are checked.
                If perform = 2 And tp = "" Then
                    NotificationMessage.LoadNotification(NotificationMessage.IsOKCancelEnum.OKOnly, NotificationMessage.MessageTypeEnum.MessageError, "Day is missing", NotificationMessage.DialogModeEnum.ShowDialog, Me)
                    datar = Nothing
                    col = Nothing
                    closedb(con)
                    con = Nothing
                    Exit Sub
                End If


                stdh = Convert.ToInt32(NumericUpDown4.Value)
                stdm = Convert.ToInt32(NumericUpDown5.Value)

                If ChkDelete.Checked Then
                    att = 1
                End If

                If CheckBox14.Checked Then
                    std = 1
                    ' When stop-after is on, the later of the action start and the validity
                    ' start's date at the action time goes through GetInfo.GetTime with the chosen
                    ' zone and an empty format. The returned text is parsed back, and
                    ' hours*60+minutes is added to it. For example, 2 hours 30 minutes adds 150
                    ' minutes. Otherwise expiredTime keeps its initial fixed value.
                    expiredTime = DateAdd(DateInterval.Minute, NumericUpDown4.Value * 60 + NumericUpDown5.Value, DateTime.Parse(GetInfo.GetTime(If(startActionDT > starT, startActionDT, New DateTime(starT.Year, starT.Month, starT.Day, startActionDT.Hour, startActionDT.Minute, 0)), TimeZoneLocal, "")))
                End If

                col = New SqlCommand("SELECT * FROM SchedulePlans where name  =  '" & cont(NameText.Text) & "'", con)
                datar = col.ExecuteReader

                While datar.Read
                    ' The first column is read as the schedule number here and after the insert. A
                    ' row with the same name but another number blocks the save. Editing a
                    ' schedule without renaming it matches its own row and passes. For a new
                    ' schedule, ScheduleNumber is 0, so any same-name row blocks.
                    If datar.Item(0) <> ScheduleNumber Then
                        NotificationMessage.LoadNotification(NotificationMessage.IsOKCancelEnum.OKOnly, NotificationMessage.MessageTypeEnum.MessageError, "Schedule action already exists", NotificationMessage.DialogModeEnum.ShowDialog, Me)

                        datar.Close()
                        datar = Nothing
                        col = Nothing
                        closedb(con)
                        con = Nothing
                        Exit Sub
                    End If
                End While
                datar.Close()

                Dim lg As Integer = 0
                Dim enab As Integer = 0

                If LogCHB.Checked Then
                    lg = 1
                End If

                If EnabledCHB.Checked Then
                    enab = 1
                End If

                Dim StartActionTime As DateTime
                ' A start before the validity start is moved to the validity start's date, keeping
                ' its hour and minute. With validity starting on day 10 and a daily time of 06:30
                ' today, the stored start is day 10 at 06:30.
                If startActionDT > starT Then
                    StartActionTime = startActionDT
                Else
                    StartActionTime = New DateTime(starT.Year, starT.Month, starT.Day, startActionDT.Hour, startActionDT.Minute, 0)
                End If

                Dim WeeklyType As Integer
                If RBTNRunAt.Checked Then
                    WeeklyType = 1
                Else
                    WeeklyType = 2
                End If

                ' The INSERT writes fixed zeros for state, status and the month columns, and an
                ' empty EventNumber. Every time value except ExpiredTime goes through
                ' GetInfo.GetTime with the chosen zone and the yyyy-MM-dd HH:mm:ss format.
                If Not UpdateData Then
                    ExecuteSQLStmt("insert into SchedulePlans (name,description,pnumber,state,status,ValidityStartDateTime,ValidityEndDateTime,PerformType,StartActionDateTime,Daily,Weeks,Weekdays,Months,MonthDay,MonthType,MonthDayName,DeleteSchedule,StopSchedule,StopScheduleHours,StopScheduleMinutes,MonthRadio,hourly,eventnumber,ExpiredTime,timezone,enabled,log,WeeklyType,WeeklyEndTime,WeeklyMinutes) VALUES ( '" & cont(NameText.Text) & "','" & cont(DescText.Text) & "','" & GetInfo.get_plan_number(WorkflowCB.Text) & "','" & 0 & "','" & 0 & "','" & GetInfo.GetTime(starT, TimeZoneLocal, "yyyy-MM-dd HH:mm:ss") & "','" & GetInfo.GetTime(endT, TimeZoneLocal, "yyyy-MM-dd HH:mm:ss") & "','" & perform & "','" & GetInfo.GetTime(StartActionTime, TimeZoneLocal, "yyyy-MM-dd HH:mm:ss") & "','" & dl & "','" & wks & "' ,'" & tp & "','" & 0 & "','" & 0 & "','" & 0 & "' ,'" & 0 & "','" & att & "','" & std & "','" & stdh & "','" & stdm & "','" & 0 & "','" & hourlyTimes & "','','" & expiredTime.ToString("yyyy-MM-dd HH:mm:ss") & "','" & cont(TimeZoneID) & "','" & enab & "','" & lg & "','" & WeeklyType & "','" & GetInfo.GetTime(WeeklyEndTime.Value, TimeZoneLocal, "yyyy-MM-dd HH:mm:ss") & "','" & WeeklyMinutes.Value & "')")

                    ' The new row's number is read back by name. The duplicate check above allows
                    ' only one row with this name, so the lookup finds that row. The number is
                    ' then used for the category links.
                    col = New SqlCommand("SELECT * FROM SchedulePlans where name  =  '" & cont(NameText.Text) & "'", con)
                    datar = col.ExecuteReader
                    If datar.Read Then
                        ScheduleNumber = datar.Item(0)
                    End If
                    datar.Close()
                ElseIf UpdateData Then

                    ' Edit mode writes each column with its own statement, keyed by
                    ' ScheduleNumber, and applies the same time-zone formatting as the INSERT.
                    ExecuteSQLStmt("update SchedulePlans set name = '" & cont(NameText.Text) & "' , Log = " & lg & " , enabled  = " & enab & " where number= " & ScheduleNumber)

                    ExecuteSQLStmt("update SchedulePlans set description = '" & cont(DescText.Text) & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set pnumber = '" & GetInfo.get_plan_number(WorkflowCB.Text) & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set ValidityStartDateTime = '" & GetInfo.GetTime(starT, TimeZoneLocal, "yyyy-MM-dd HH:mm:ss") & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set ValidityEndDateTime = '" & GetInfo.GetTime(endT, TimeZoneLocal, "yyyy-MM-dd HH:mm:ss") & "' where number= " & ScheduleNumber)

                    ExecuteSQLStmt("update SchedulePlans set PerformType = '" & perform & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set StartActionDateTime = '" & GetInfo.GetTime(StartActionTime, TimeZoneLocal, "yyyy-MM-dd HH:mm:ss") & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set Daily = '" & dl & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set Weeks = '" & wks & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set Weekdays = '" & tp & "' where number= " & ScheduleNumber)

                    ExecuteSQLStmt("update SchedulePlans set DeleteSchedule = '" & att & "' where number= " & ScheduleNumber)

                    ExecuteSQLStmt("update SchedulePlans set StopSchedule = '" & std & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set StopScheduleHours = '" & stdh & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set StopScheduleMinutes = '" & stdm & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set hourly = '" & hourlyTimes & "' where number= " & ScheduleNumber)

                    ExecuteSQLStmt("update SchedulePlans set ExpiredTime = '" & expiredTime.ToString("yyyy-MM-dd HH:mm:ss") & "' where number= " & ScheduleNumber)

                    ExecuteSQLStmt("update SchedulePlans set EventNumber = '' where number= " & ScheduleNumber)

                    ExecuteSQLStmt("update SchedulePlans set timezone = '" & cont(TimeZoneID) & "' where number= " & ScheduleNumber)

                    ExecuteSQLStmt("update SchedulePlans set WeeklyType = '" & WeeklyType & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set WeeklyEndTime = '" & GetInfo.GetTime(WeeklyEndTime.Value, TimeZoneLocal, "yyyy-MM-dd HH:mm:ss") & "' where number= " & ScheduleNumber)
                    ExecuteSQLStmt("update SchedulePlans set WeeklyMinutes = '" & WeeklyMinutes.Value & "' where number= " & ScheduleNumber)
                End If

                ' Category links are fully replaced: every existing link for the schedule is
                ' deleted, then one row is inserted per checked node. Unchecking everything
                ' therefore leaves no links.
                Database.ExecuteSQLStmt2("delete from TBL_ScheduleCategories_Relation where ScheduleNumber = " & ScheduleNumber)

                'Get all categories selected...
                Dim Arr As New ArrayList
                ' The shared key list must be cleared before the walk starts at the root node.
                NodeSelectedKeyList.Clear()
                GetSelectedNodesKey(LogCategoryTree.Nodes(0))

                Dim Units As String = ""
                For Each itemc As String In NodeSelectedKeyList
                    Units &= itemc & ", "
                    ' Public_Subs.LogsCategoriesBack maps a node key back to its category ID, the
                    ' reverse of the lookup used in CheckTree. The Units text built alongside is
                    ' not used later in this handler.
                    Arr.Add(Public_Subs.LogsCategoriesBack(itemc))
                Next
                If Not Arr Is Nothing Then
                    For Each itemc As Integer In Arr

                        ExecuteSQLStmt("insert into TBL_ScheduleCategories_Relation (ScheduleNumber,CategoryID) VALUES ( '" & ScheduleNumber & "','" & CStr(itemc) & "')")

                    Next
                End If

                datar = Nothing
                col = Nothing
                closedb(con)
                con = Nothing

            End If

            ' Refreshes the parent form's schedule list before the dialog closes with an OK
            ' result.
            LoadSchedules(Me.ParentForm)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch
            writelog(LOG_LEVEL.MESSAGE_ERROR, "Unable to save schedule action " & Err.Description)
            Dim SaveErrorMessage As New Notification
            SaveErrorMessage.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save schedule action", Notification.DialogModeEnum.ShowDialog, Me)
            ' The success and early-exit paths set con to Nothing after closing it, so this closes
            ' the connection only when the exception came before those steps.
            If con IsNot Nothing Then
                closedb(con)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Depth-first, parent before children. It appends the key of every checked node at or under
    ''' Node to NodeSelectedKeyList, and callers read that field instead of a return value.
    ''' </summary>
    Function GetSelectedNodesKey(ByVal Node As Infragistics.Win.UltraWinTree.UltraTreeNode) As List(Of String)
        If Node.CheckedState = CheckState.Checked Then
            NodeSelectedKeyList.Add(Node.Key)
        End If

        For Each n As Infragistics.Win.UltraWinTree.UltraTreeNode In Node.Nodes
            GetSelectedNodesKey(n)
        Next

    End Function

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LogCategoryTB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LogCategoryTB.KeyPress
        ' Swallows every keystroke, so the category text changes only through the tree dropdown
        ' handler below.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' When the tree dropdown closes, rebuilds the summary text from the checked node keys. It uses
    ''' the same "Active Logs, " prefix and two-character trim as Load, so the text matches what
    ''' Load shows for the same selection.
    ''' </summary>
    Private Sub LogCategoryTB_EditorButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogCategoryTB.AfterEditorButtonCloseUp
        NodeSelectedKeyList.Clear()
        GetSelectedNodesKey(LogCategoryTree.Nodes(0))

        Dim Units = ""
        For Each itemc As String In NodeSelectedKeyList
            Units &= itemc & ", "
        Next
        Units = "Active Logs, " & Units
        If Len(Units) > 2 Then
            Units = Mid(Units, 1, Len(Units) - 2)
        End If
        LogCategoryTB.Text = Units
    End Sub

    ''' <summary>
    ''' Buttons are told apart by key. "New" always opens the designer, while "Edit" does nothing
    ''' when the combo text is blank or only spaces.
    ''' </summary>
    Private Sub WorkflowCB_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles WorkflowCB.EditorButtonClick
        If e.Button.Key = "New" Then
            NewWorkflow()
        End If
        If e.Button.Key = "Edit" Then
            If Trim(WorkflowCB.Text) <> "" Then
                updateworkflow()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the second left-side button only while the combo holds text that is not blank after
    ''' trimming.
    ''' </summary>
    Private Sub WorkflowCB_ValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorkflowCB.ValueChanged
        If Trim(WorkflowCB.Text) = "" Then
            WorkflowCB.ButtonsLeft.Item(1).Enabled = False
        Else
            WorkflowCB.ButtonsLeft.Item(1).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' RBTNRunAt and RBTNBetween set the same controls in opposite states. Whichever handler fires,
    ''' STime and NumericUpDown2 end up enabled only for run-at mode, and the weekly start, end and
    ''' minutes controls only for between mode.
    ''' </summary>
    Private Sub RBTNRunAt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBTNRunAt.CheckedChanged
        If RBTNRunAt.Checked Then
            STime.Enabled = True
            NumericUpDown2.Enabled = True
            WeeklyStartTime.Enabled = False
            WeeklyEndTime.Enabled = False
            WeeklyMinutes.Enabled = False
        Else
            STime.Enabled = False
            NumericUpDown2.Enabled = False
            WeeklyStartTime.Enabled = True
            WeeklyEndTime.Enabled = True
            WeeklyMinutes.Enabled = True
        End If
    End Sub

    Private Sub RBTNBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBTNBetween.CheckedChanged
        If RBTNBetween.Checked Then
            STime.Enabled = False
            NumericUpDown2.Enabled = False
            WeeklyStartTime.Enabled = True
            WeeklyEndTime.Enabled = True
            WeeklyMinutes.Enabled = True
        Else
            STime.Enabled = True
            NumericUpDown2.Enabled = True
            WeeklyStartTime.Enabled = False
            WeeklyEndTime.Enabled = False
            WeeklyMinutes.Enabled = False
        End If
    End Sub

End Class
