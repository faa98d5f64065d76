' A dialog for creating or editing one rule. A rule has a name, a description, an order number,
' enabled/last-rule/log flags, a rule-level time frame, and an ordered list of lines. Each line
' pairs a condition, a workflow, a line time frame, a set of log categories and a terminate flag.
' Load fills the pick lists from the Conditions, plans and TimeFrames tables; when editing, it
' also reads the rule row and its rulesc lines into the grid through AddLine. The grid is the
' working copy: cell text shows names, while each cell's Tag holds the id, category list or
' terminate flag that the OK handler writes back. The editing buttons change only the grid and the
' lists, and nothing reaches the rule tables until OK, which saves the rule row and rewrites all
' of its lines.
Imports System.Data.SqlClient
Public Class Rules
    ''' <summary>
    ''' True when the dialog edits an existing rule whose id is RuleNumber, and False for a new one.
    ''' The OK handler reads it to choose between insert and update.
    ''' </summary>
    Dim UpdateData As Boolean
    Dim RuleNumber As Integer
    ''' <summary>
    ''' Of these, only enabled1, lastrule and x are used in this class. enabled1 and lastrule hold
    ''' the 0/1 flags built on OK, and x is the shared counter of every For Me.x loop, so none of
    ''' those loops may run nested inside another.
    ''' </summary>
    Dim enabled1, x, lastrule, lastnum, ot, scheduled, z, ounumber As Integer
    Dim itmx As ListViewItem
    Dim days As String
    ''' <summary>
    ''' drop and logs are 0/1 flags computed on OK. drop becomes 1 when RuleDrop finds that every
    ''' grid line's workflow text is "Drop".
    ''' </summary>
    Dim otype, drop, logs, stype, part As Integer
    ''' <summary>
    ''' Scratch list filled by GetSelectedNodesKey. It only ever grows, so each caller clears it
    ''' before walking the tree.
    ''' </summary>
    Private NodeSelectedKeyList As New List(Of String)
    ''' <summary>
    ''' Defaults for a new rule: the start is today at midnight, because Today carries no time, and
    ''' the end is ten years later, both in "yyyy-MM-dd HH:mm:ss" text. When editing, the load
    ''' handler replaces them with the stored values.
    ''' </summary>
    Private startDate As String = Format(Today, "yyyy-MM-dd HH:mm:ss")
    Private endDate As String = Format(Today.AddYears(10), "yyyy-MM-dd HH:mm:ss")
    ''' <summary>
    ''' "HH:mm" strings whose defaults cover the whole day. Within this class they are set only by
    ''' the load handler, and the OK handler writes startTime/endTime to sdtime/edtime and
    ''' dayStartTime/dayEndTime to stime/etime, so stored values round-trip.
    ''' </summary>
    Private startTime As String = "00:00"
    Private endTime As String = "23:59"
    Private dayStartTime As String = "00:00"
    Private dayEndTime As String = "23:59"

    ''' <summary>
    ''' RecordNumber is the rnumber of the rule to edit, or 0 for a new one. The grid columns are
    ''' built here, before Load fills any rows.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        RuleNumber = RecordNumber
        ' Me. is required because the parameter has the same name as the field.
        Me.UpdateData = UpdateData

        ''set up color
        BackPanel.Appearance.BackColor = FormBackColor1
        ' Gradient colours come from shared form-colour settings, so every form using them looks
        ' alike.
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal

        'Load controls and reset form
        RulesTable()


        ' ButtonsLeft(1) is the button the ValueChanged handlers enable only when a real item is
        ' chosen (not blank, "Always", "Any" or "Drop"). It starts disabled along with the row
        ' buttons, which wait for a grid selection.
        WorkflowCB.ButtonsLeft(1).Enabled = False
        TimeFrameCB.ButtonsLeft(1).Enabled = False
        TimeFrameRuleCB.ButtonsLeft(1).Enabled = False
        ConditionsCB.ButtonsLeft(1).Enabled = False
        BtnRemove.Enabled = False
        BtnUpdate.Enabled = False
    End Sub

    ''' <summary>
    ''' Builds the category tree and all pick lists, then in edit mode loads the rule and its lines,
    ''' all over one connection. If opendb does not return 1, lists and grid stay empty, but closedb
    ''' is still called at the end.
    ''' </summary>
    Private Sub Form10_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sqlConnection1 As New SqlConnection(connectionstring)
        Dim cmd As SqlCommand
        Dim reader As SqlDataReader
        Dim showlogs = ""
        LogCategoryTree.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        ' The "Active Logs" root added from ActiveLogsTree is then disabled, so only the
        ' categories beneath it take checks, and its key stays reachable for UnCheckTree.
        LogCategoryTree.Nodes.Add(CType(ActiveLogsTree.Nodes("Active Logs").Clone, Infragistics.Win.UltraWinTree.UltraTreeNode))
        ''activeLogsroot node
        LogCategoryTree.Nodes("Active Logs").Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.Disabled
        LogCategoryTB.Text = "Active Logs"
        Label6.Text = ""

        Dim lineNumber As Integer
        Dim updateTime As Date
        If opendb(sqlConnection1) = 1 Then

            ' A blank first item gives each combo an empty choice. The sentinels "Any", "Drop" and
            ' "Always" added below are the texts AddLine shows for id 0, and Add/Update accept
            ' them without a lookup.
            ConditionsCB.Items.Add("")
            WorkflowCB.Items.Add("")

            ' Names are sorted by the query. "Any" is appended only after this loop, so it sorts
            ' last rather than alphabetically.
            cmd = New SqlCommand("SELECT Name FROM Conditions order by name", sqlConnection1)
            reader = cmd.ExecuteReader()
            While reader.Read
                ConditionsCB.Items.Add(reader("Name"))
            End While
            reader.Close()

            ' Only plans with WorkflowType = 0 are offered; updateworkflow and NewWorkflow use the
            ' same filter when they reload the list.
            cmd = New SqlCommand("SELECT Name FROM plans  where WorkflowType = 0 order by name", sqlConnection1)
            reader = cmd.ExecuteReader()
            While reader.Read
                WorkflowCB.Items.Add(reader("Name"))
            End While
            reader.Close()


            TimeFrameCB.Items.Add("Always")
            TimeFrameRuleCB.Items.Add("Always")

            TimeFrameCB.SelectedIndex = 0
            TimeFrameRuleCB.SelectedIndex = 0

            ConditionsCB.Items.Add("Any")

            WorkflowCB.Items.Add("Drop")
            WorkflowCB.SelectedIndex = 0

            ConditionsCB.SelectedIndex = 0

            ' The second column (ordinal 1) is taken as the time frame name and added to both
            ' combos, which always hold the same list after "Always".
            cmd = New SqlCommand("SELECT * FROM TimeFrames  order by name", sqlConnection1)
            reader = cmd.ExecuteReader()
            While reader.Read
                TimeFrameCB.Items.Add(reader(1))
                TimeFrameRuleCB.Items.Add(reader(1))
            End While
            reader.Close()


            CheckBox9.Checked = True
            CheckBox10.Checked = False

            CheckBox12.Checked = True

            ' ComboBox1 offers order numbers 1 to 999, using the shared field x as the counter.
            For x = 1 To 999
                ComboBox1.Items.Add(x)
            Next

            ' Removes every order number already held by another rule. In edit mode the empty Then
            ' branch keeps the current rule's own number. Example: rules hold 1 and 3 and rule 3
            ' is edited, so the list reads 2, 3, 4, …, and the edit branch below then sets the
            ' text to 3.
            cmd = New SqlCommand("SELECT * FROM rules", sqlConnection1)
            reader = cmd.ExecuteReader()
            While reader.Read
                ' Ordinal 0 is compared with the rule id and ordinal 1 is the order number that
                ' gets removed.
                If UpdateData = True And RuleNumber = reader(0) Then
                Else
                    ComboBox1.Items.Remove(reader(1))
                End If
            End While
            reader.Close()


            If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0

            If UpdateData = True Then

                ' The rule id is an Integer, so it is concatenated into the query as digits.
                cmd = New SqlCommand("SELECT * FROM rules where rnumber  =  " & RuleNumber, sqlConnection1)
                reader = cmd.ExecuteReader()
                If reader.Read Then
                    ' Creator and last modifier with their times. The text colour is the colour
                    ' named in the settings, or gray when that setting is empty.
                    Label6.Text = "Created by " & get_user_full_name(reader("DateCreatedUser")) & " on " & DisplayTime(CDate(reader("DateCreated")), "") & "  Last modified by " & get_user_full_name(reader("DateModifiedUser")) & " on " & DisplayTime(CDate(reader("DateModified")), "")

                    If eyeShareSettings._ManagementRulePropertyColor <> "" Then
                        Label6.ForeColor = System.Drawing.Color.FromName(eyeShareSettings._ManagementRulePropertyColor)
                    Else
                        Label6.ForeColor = Color.Gray
                    End If

                    ComboBox1.Text = reader(1)
                    TextBox1.Text = reader(2)
                    TextBox2.Text = reader(3)

                    Select Case reader(4)
                        Case 1
                            CheckBox9.Checked = True
                        Case 0
                            CheckBox9.Checked = False
                    End Select

                    Select Case reader(5)
                        Case 1
                            CheckBox10.Checked = True
                        Case 0
                            CheckBox10.Checked = False
                    End Select

                    Select Case reader(13)
                        Case 1
                            CheckBox12.Checked = True
                        Case 0
                            CheckBox12.Checked = False
                    End Select

                    ' Dates stay as strings here; the OK handler parses them with DateTime.Parse
                    ' and reformats them before writing.
                    startDate = CStr(reader(6))
                    endDate = CStr(reader(7))

                    ' Only the time of day is kept from each stored value. Ordinals 8 and 9 become
                    ' dayStartTime/dayEndTime, and 14 and 15 become startTime/endTime, all as
                    ' "HH:mm".
                    updateTime = CDate(reader(8))
                    dayStartTime = updateTime.ToString("HH:mm")

                    updateTime = CDate(reader(9))
                    dayEndTime = updateTime.ToString("HH:mm")

                    updateTime = CDate(reader(14))
                    startTime = updateTime.ToString("HH:mm")
                    updateTime = CDate(reader(15))
                    endTime = updateTime.ToString("HH:mm")

                    ' Ordinal 12 is the rule-level time frame id: 0 selects index 0 ("Always"),
                    ' and any other value is shown by its looked-up name.
                    If reader(12) = 0 Then
                        TimeFrameCB.SelectedIndex = 0
                    Else
                        TimeFrameCB.Text = get_TimeFrame_name(reader(12))
                    End If
                End If
                reader.Close()

                lineNumber = 0
                ' Lines are read in rcnumber order so the grid shows them in stored order. Each
                ' one becomes a grid row through AddLine, with its ids passed as strings.
                cmd = New SqlCommand("SELECT * FROM rulesc where rnumber = " & RuleNumber & " order by rcnumber", sqlConnection1)
                reader = cmd.ExecuteReader
                While reader.Read()
                    'retrieve catecories
                    Dim CategoriesList As ArrayList = GetInfo.GetRulesConditionsCategories(reader("RCNumber"))
                    Dim CategoryName As String = ""
                    For Each CategoryID As Integer In CategoriesList
                        CategoryName &= LogsCategories(CategoryID) & ", "
                    Next
                    CategoryName = "Active Logs, " & CategoryName

                    ' The "Active Logs, " prefix guarantees a length above 2, so this always trims
                    ' the trailing ", ". Example: ids mapped to "Auth" and "Net" give "Active
                    ' Logs, Auth, Net, ", which becomes "Active Logs, Auth, Net"; no ids give
                    ' "Active Logs".
                    If Len(CategoryName) > 2 Then
                        CategoryName = Mid(CategoryName, 1, Len(CategoryName) - 2)
                    End If

                    AddLine(CStr(reader("Cnumber")), CStr(reader("Condition")), CStr(reader("workflow")), CStr(reader("TimeFrame")), CategoriesList, CategoryName, reader("Terminate"))
                End While
                reader.Close()
            End If

            ' Returns both combos to their first item, the blank one, after the lines are loaded,
            ' so the editing area starts empty whether or not a rule was read.
            If ConditionsCB.Items.Count > 0 Then ConditionsCB.SelectedIndex = 0
            If WorkflowCB.Items.Count > 0 Then WorkflowCB.SelectedIndex = 0
        End If
        reader = Nothing
        cmd = Nothing
        closedb(sqlConnection1)
        sqlConnection1 = Nothing

        ' Up/Down wait for a grid selection; SelectionChanged then enables them through
        ' CheckControls.
        BtnDown.Enabled = False
        BtnUp.Enabled = False
    End Sub


    ''' <summary>
    ''' Six data columns with the row-header column 0 hidden. Row 0 holds the captions, one row can
    ''' be selected at a time, and horizontal scrolling is off.
    ''' </summary>
    Public Sub RulesTable()
        GridControl1.BeginUpdate()
        GridControl1.ColCount = 6 + 0
        GridControl1.RowCount = 0
        GridControl1.Cols.HeaderCount = -1
        GridControl1.Model.Cols.Hidden(0) = True
        GridControl1.ListBoxSelectionMode = SelectionMode.One
        GridControl1.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
        GridControl1(0, 1).Text = "N."
        GridControl1(0, 1).Clickable = True
        GridControl1(0, 1).Enabled = False
        GridControl1.ColWidths(1) = 25

        GridControl1(0, 2).Text = "Condition"
        GridControl1(0, 2).Clickable = True
        GridControl1(0, 2).Enabled = False
        GridControl1.ColWidths(2) = 180

        GridControl1(0, 3).Text = "Workflow"
        GridControl1(0, 3).Clickable = True
        GridControl1(0, 3).Enabled = False
        GridControl1.ColWidths(3) = 207

        GridControl1(0, 4).Text = "Time Frame"
        GridControl1(0, 4).Clickable = True
        GridControl1(0, 4).Enabled = False
        GridControl1.ColWidths(4) = 207

        GridControl1(0, 5).Text = "Log Category"
        GridControl1(0, 5).Clickable = True
        GridControl1(0, 5).Enabled = False
        ' The other columns take 25 + 180 + 207 + 207 + 70 = 689 pixels, so the Log Category
        ' column fills the rest of the grid width.
        GridControl1.ColWidths(5) = GridControl1.Width - 689

        GridControl1(0, 6).Text = "Terminate"
        GridControl1(0, 6).Clickable = True
        GridControl1(0, 6).Enabled = False
        GridControl1.ColWidths(6) = 70

        GridControl1.EndUpdate()
    End Sub

    ''Obtiene la primera fila seleccionada de la GridControl1
    Public Function get_selected_row() As Integer
        ' Returns the first selected range's row by dropping the first character of its text and
        ' converting the rest. Assuming a text of one letter plus the row, "R4" gives 4. When
        ' nothing is selected or the conversion throws, the exception is swallowed and the default
        ' result 0 is returned, which every caller treats as no selection.
        Dim item As Syncfusion.Windows.Forms.Grid.GridRangeInfo
        Try
            Dim TableControlCurrentRowIndex As Syncfusion.Windows.Forms.Grid.GridRangeInfoList
            GridControl1.Selections.GetSelectedRanges(TableControlCurrentRowIndex, True)

            For Each item In TableControlCurrentRowIndex
                get_selected_row = Mid(item.ToString, 2, Len(item.ToString))
                Exit For
            Next item
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Appends one row after the last. Number goes to column 1; the three id strings are shown as
    ''' names, with 0 shown as "Any", "Drop" and "Always". Each id is stored in the cell's Tag,
    ''' which is what OK saves. Example: ("3","0","12","0",…) gives row 3 showing Any, workflow 12's
    ''' name, Always.
    ''' </summary>
    Public Sub AddLine(ByVal Number As String, ByVal ConditionNumber As String, ByVal WorkflowNumber As String, ByVal TimeFrameNumber As String, ByVal ActiveLogList As Object, ByVal ActiveLogName As String, ByVal Termination As Integer)
        Dim row As Integer = GridControl1.RowCount + 1
        GridControl1.Rows.InsertRange(row, 1)
        Dim t As Integer = 1
        GridControl1.RowHeights.Item(row) = 25
        ' Every cell from 1 to ColCount is disabled so the grid cannot be typed into. Rows change
        ' only through the combos, the buttons and double-click.
        While t <= GridControl1.ColCount
            GridControl1.Item(row, t).Enabled = False
            GridControl1.Item(row, t).Font.Facename = "Arial"
            GridControl1.Item(row, t).Font.Size = 9
            GridControl1.Item(row, t).VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
            t = t + 1
        End While
        ' Column 6 is made an image cell before its bitmap is assigned.
        GridControl1.Item(row, 6).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image
        GridControl1.Item(row, 1).CellValue = Number
        ' CDbl needs numeric text, so callers pass ids converted with CStr, never names.
        If CDbl(ConditionNumber) = 0 Then
            GridControl1.Item(row, 2).CellValue = "Any"
        Else
            GridControl1.Item(row, 2).CellValue = get_condition_name(ConditionNumber)
        End If
        GridControl1.Item(row, 2).Tag = ConditionNumber

        If CDbl(WorkflowNumber) = 0 Then
            GridControl1.Item(row, 3).CellValue = "Drop"
        Else
            GridControl1.Item(row, 3).CellValue = get_actionplan_name(WorkflowNumber)
        End If
        GridControl1.Item(row, 3).Tag = WorkflowNumber

        If CDbl(TimeFrameNumber) = 0 Then
            GridControl1.Item(row, 4).CellValue = "Always"
        Else
            GridControl1.Item(row, 4).CellValue = get_TimeFrame_name(TimeFrameNumber)
        End If
        GridControl1.Item(row, 4).Tag = TimeFrameNumber
        GridControl1.Item(row, 5).CellValue = ActiveLogName
        GridControl1.Item(row, 5).Tag = ActiveLogList
        ' Termination 0 shows the clear icon and 1 the terminate icon. Any other value leaves the
        ' cell without an image, while the Tag still keeps the number.
        Select Case Termination
            Case 0
                GridControl1.Item(row, 6).CellValue = My.Resources.Clear24ico.ToBitmap
            Case 1
                GridControl1.Item(row, 6).CellValue = My.Resources.Terminate.ToBitmap
        End Select
        GridControl1.Item(row, 6).Tag = Termination
    End Sub

    ''' <summary>
    ''' Shows the window and active days of the rule-level time frame (TimeFrameCB) only. Index 0
    ''' ("Always") and text not in the list (index -1) hide both labels.
    ''' </summary>
    Private Sub UpdateTimingControls()

        If TimeFrameCB.SelectedIndex > 0 Then
            Dim startTimeString As String = ""
            Dim daysString As String = ""
            Dim period As Integer
            Dim timeZone As String
            ' Name to id, id to time-zone id, then the helper fills the two strings passed to it.
            ' FindSystemTimeZoneById throws if the stored zone id is unknown to the system.
            period = get_TimeFrame_number(TimeFrameCB.Text)
            timeZone = GetInfo.Get_TimeFrame_TimeZone(period)
            Get_TimeFrame_activityStr(period, startTimeString, daysString, System.TimeZoneInfo.FindSystemTimeZoneById(timeZone))

            TimingConstraint.Text = "Valid between " & startTimeString
            ActiveDays.Text = "Active " & daysString & " " & System.TimeZoneInfo.FindSystemTimeZoneById(timeZone).DisplayName

            TimingConstraint.Visible = True
            ActiveDays.Visible = True
        Else
            TimingConstraint.Visible = False
            ActiveDays.Visible = False
        End If
    End Sub

    ''Bring Tree nodes with CheckState = Checked
    Public Function GetSelectedNodesKey(Node As Infragistics.Win.UltraWinTree.UltraTreeNode) As List(Of String)
        ' Pre-order recursive walk that appends the key of each checked node (CheckedState 1,
        ' Checked) under Node, the node itself included. Callers read NodeSelectedKeyList rather
        ' than the return value.
        If Node.CheckedState = 1 Then
            NodeSelectedKeyList.Add(Node.Key)
        End If
        For Each NodeChild As Infragistics.Win.UltraWinTree.UltraTreeNode In Node.Nodes
            GetSelectedNodesKey(NodeChild)
        Next
    End Function

    ''' <summary>
    ''' Opens the Conditions dialog in create mode. The dialog reports a created name through the
    ''' shared NewObjectName, which is reset first so a cancelled dialog returns at once.
    ''' </summary>
    Public Sub NewCondition()
        Dim sqlConnection1 As New SqlConnection(connectionstring)
        NewObjectName = ""
        Dim myform As Conditions = New Conditions(0, False, 0)
        myform.ShowDialog(Me)
        If NewObjectName = "" Then Exit Sub
        ConditionsCB.Items.Clear()
        ConditionsCB.Items.Add("")

        Dim cmd As SqlCommand
        Dim reader As SqlDataReader
        If opendb(sqlConnection1) = 1 Then
            cmd = New SqlCommand("SELECT Name FROM Conditions order by name", sqlConnection1)
            reader = cmd.ExecuteReader()

            While reader.Read
                ConditionsCB.Items.Add(reader("Name"))
            End While
            reader.Close()
            ConditionsCB.Items.Add("Any")

            cmd = New SqlCommand("SELECT Name FROM Conditions order by number Desc", sqlConnection1)
            reader = cmd.ExecuteReader()

            If reader.Read Then
                ConditionsCB.Text = reader("Name")
            End If
            reader.Close()
        End If

        reader = Nothing
        cmd = Nothing
        closedb(sqlConnection1)
        sqlConnection1 = Nothing

        If ConditionsCB.Items.Count > 0 Then ConditionsCB.SelectedIndex = 0

        If NewObjectName <> "" Then
            ConditionsCB.Text = NewObjectName
        End If
    End Sub

    ''' <summary>
    ''' Opens the workflow designer for a new plan, provided GetToolBox returns a non-empty
    ''' description. A non-empty FlowName after the dialog means a plan was saved. The list is
    ''' reloaded and the new plan selected only when LicenseAWorkflow returns True for that plan's
    ''' id.
    ''' </summary>
    Public Sub NewWorkflow()
        Dim Toolboxdesc As String
        Toolboxdesc = GetToolBox(False, 0, Me)

        If Toolboxdesc <> "" Then
            Dim myform As WorkflowDesigner.DesignerShell = New WorkflowDesigner.DesignerShell(connectionstring, Toolboxdesc, WorkflowDesigner.WorkflowType.NormalFunctionPlan, 0)
            myform.UserId = LoggedInUserNumber
            myform.Color = eyeShareSettings._ManagementRulePropertyColor
            myform.ShowDialog(Me)
            If myform.FlowName <> "" Then
                Dim PNumber As Integer = GetInfo.GetWorkflowID(myform.FlowName)

                If LicenseAWorkflow(PNumber, Me) = True Then
                    Dim sqlConnection1 As New SqlConnection(connectionstring)
                    Dim cmd As SqlCommand
                    Dim reader As SqlDataReader
                    WorkflowCB.Items.Clear()
                    WorkflowCB.Items.Add("")
                    If opendb(sqlConnection1) = 1 Then
                        cmd = New SqlCommand("SELECT Name FROM plans where WorkflowType = 0 order by name", sqlConnection1)
                        reader = cmd.ExecuteReader()
                        While reader.Read
                            WorkflowCB.Items.Add(reader("Name"))
                        End While
                        reader.Close()
                    End If
                    reader = Nothing
                    cmd = Nothing
                    closedb(sqlConnection1)
                    sqlConnection1 = Nothing

                    WorkflowCB.Text = myform.FlowName
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the TimeFrames dialog in create mode, then rebuilds both time-frame lists from the
    ''' table with "Always" first. The caller selects the new name from NewObjectName.
    ''' </summary>
    Public Sub newtimeframe(ByVal tp As Integer)
        Dim text As String
        Dim itext As String
        Dim sqlConnection1 As New SqlConnection(connectionstring)
        Dim cmd As SqlCommand
        Dim reader As SqlDataReader
        text = TimeFrameCB.Text
        itext = TimeFrameRuleCB.Text
        Dim myform As TimeFrames = New TimeFrames(0, False)
        myform.ShowDialog(Me)
        TimeFrameCB.Items.Clear()
        TimeFrameRuleCB.Items.Clear()
        TimeFrameCB.Items.Add("Always")
        TimeFrameRuleCB.Items.Add("Always")

        If opendb(sqlConnection1) = 1 Then
            cmd = New SqlCommand("SELECT Name FROM TimeFrames order by name", sqlConnection1)
            reader = cmd.ExecuteReader()

            While reader.Read
                TimeFrameCB.Items.Add(reader("Name"))
                TimeFrameRuleCB.Items.Add(reader("Name"))
            End While
            reader.Close()
        End If
        ' Puts back the texts saved before the lists were cleared, so the current choices survive
        ' the rebuild.
        TimeFrameCB.Text = text
        TimeFrameRuleCB.Text = itext
        reader = Nothing
        cmd = Nothing
        closedb(sqlConnection1)
        sqlConnection1 = Nothing

    End Sub

    ''' <summary>
    ''' tp 1 edits the condition named in ConditionsCB, and tp 2 edits the one in the selected grid
    ''' row. After the dialog it reads the possibly renamed name by id, reloads the list and renames
    ''' matching grid rows. Tags need no change because the id stays the same.
    ''' </summary>
    Public Sub updatecondition(ByVal tp As Integer)
        Dim sqlConnection1 As New SqlConnection(connectionstring)
        Dim cmd As SqlCommand
        Dim cname, sname As String
        Dim num As Integer
        Dim reader As SqlDataReader
        Dim r As Integer
        sname = ""
        num = 0
        cname = ""

        ' tp 1 needs a non-blank combo and tp 2 needs at least one grid row; any other tp does
        ' nothing.
        If (CStr(ConditionsCB.Text) <> "" And tp = 1) Or (tp = 2 And GridControl1.RowCount > 0) Then
            r = get_selected_row()
            Select Case tp
                Case 1
                    sname = ConditionsCB.Text
                Case 2
                    ' Tag 0 is the "Any" line, which has nothing to edit.
                    If GridControl1.Item(r, 2).Tag = 0 Then Exit Sub

                    sname = GridControl1.Item(r, 2).CellValue
            End Select

            ' The id is found by name with category code 11. 0 means no such condition, which is
            ' reported on the parent form.
            num = get_object_number_global(sname, 11)
            If num = 0 Then
                Dim notification As New Notification
                notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Condition doesn't exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            Dim myform As Conditions = New Conditions(num, True, 0)
            myform.ShowDialog(Me)

            cname = get_condition_name(num)
            ConditionsCB.Items.Clear()
            ConditionsCB.Items.Add("")
            If opendb(sqlConnection1) = 1 Then
                cmd = New SqlCommand("SELECT Name FROM Conditions order by name", sqlConnection1)
                reader = cmd.ExecuteReader()
                While reader.Read
                    ConditionsCB.Items.Add(reader("Name"))
                End While
                reader.Close()
                ConditionsCB.Items.Add("Any")
                ConditionsCB.Text = cname
            End If
            reader = Nothing
            cmd = Nothing
            closedb(sqlConnection1)
            sqlConnection1 = Nothing
            ' Rows are matched by displayed text, so every row showing the old name, not just the
            ' selected one, gets the new name. Example: renaming "Login" to "Logon" updates each
            ' row showing "Login".
            For Me.x = 1 To GridControl1.RowCount
                If GridControl1.Item(x, 2).CellValue = sname Then
                    GridControl1.Item(x, 2).CellValue = cname
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' tp 1 takes the workflow from WorkflowCB (id looked up by name), and tp 2 takes it from the
    ''' selected row's column 3 (id from its Tag). The plan is then loaded by name and opened in the
    ''' designer with its name, description and XOML, and licensing is rechecked afterwards.
    ''' </summary>
    Public Sub updateworkflow(ByVal tp As Integer)
        Dim sqlConnection1 As New SqlConnection(connectionstring)
        Dim cmd As SqlCommand
        Dim reader As SqlDataReader
        Dim num As Integer = 0
        Dim pnumber As Integer
        Dim wfname, pname, newname As String
        Dim bb As Boolean
        Dim r As Integer
        pnumber = 0
        wfname = ""
        pname = ""
        newname = ""
        bb = 0
        If (CStr(WorkflowCB.Text) <> "" And tp = 1) Or (tp = 2 And GridControl1.RowCount > 0) Then
            r = get_selected_row()

            Select Case tp
                Case 1
                    num = get_plan_number(WorkflowCB.Text)
                    pname = WorkflowCB.Text
                Case 2
                    If GridControl1.Item(r, 3).Tag = 0 Then Exit Sub
                    num = GridControl1.Item(r, 3).Tag
                    pname = GridControl1.Item(r, 3).CellValue
            End Select
            If num = 0 Then
                Dim notification As New Notification
                notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Workflow doesn't exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If opendb(sqlConnection1) = 1 Then
                cmd = New SqlCommand("select PNumber, Name, Description, Xoml from Plans where WorkflowType = 0 and Name = @Name", sqlConnection1)
                ' If(pname, "") passes an empty string instead of Nothing.
                cmd.Parameters.AddWithValue("@Name", If(pname, ""))
                reader = cmd.ExecuteReader()

                Dim planDescription As String = ""
                Dim xoml As String = ""
                If reader.Read Then
                    pnumber = reader("PNumber")
                    wfname = reader("Name")
                    planDescription = reader("Description")
                    xoml = reader("Xoml")
                    bb = True
                End If
                reader.Close()
                If bb = True Then
                    ' Any exception while opening the designer is logged at level 2 and swallowed,
                    ' so the list refresh below still runs.
                    Try
                        Dim toolboxdesc As String = GetToolBox(True, pnumber, Me)
                        If toolboxdesc <> "" Then
                            Dim myform As WorkflowDesigner.DesignerShell = New WorkflowDesigner.DesignerShell(wfname, planDescription, xoml, connectionstring, toolboxdesc, WorkflowDesigner.WorkflowType.NormalFunctionPlan)
                            myform.UserId = LoggedInUserNumber
                            myform.Color = eyeShareSettings._ManagementRulePropertyColor
                            myform.ShowDialog(Me)
                            LicenseAWorkflow(pnumber, Me)
                        End If
                    Catch
                        writelog(2, "Unable to open workflow designer " + Err.Description)
                    End Try


                End If

                WorkflowCB.Items.Clear()
                WorkflowCB.Items.Add("")
                ' Reloads plans with "Drop" appended last, as at load. The selected plan is found
                ' by id, so a renamed plan is found under its new name; if that id is gone,
                ' newname stays "" and the combo ends blank.
                cmd = New SqlCommand("SELECT PNumber, Name FROM plans where WorkflowType = 0 order by Name", sqlConnection1)
                reader = cmd.ExecuteReader()
                While reader.Read
                    If reader("PNumber") = num Then newname = reader("Name")
                    WorkflowCB.Items.Add(reader("Name"))
                End While
                reader.Close()
                WorkflowCB.Items.Add("Drop")
                WorkflowCB.Text = newname
                For Me.x = 1 To GridControl1.RowCount
                    ' Renames every row showing the old plan name, by text, leaving "Drop" rows
                    ' untouched.
                    If GridControl1.Item(x, 3).CellValue = pname And Not pname = "Drop" Then
                        GridControl1.Item(x, 3).CellValue = newname
                    End If
                Next
            End If
            reader = Nothing
            cmd = Nothing
            closedb(sqlConnection1)
            sqlConnection1 = Nothing
        End If

    End Sub

    ''' <summary>
    ''' tp 1 edits the rule-level time frame (TimeFrameCB), tp 2 the line time frame
    ''' (TimeFrameRuleCB), and tp 3 the one in the selected grid row. After the dialog both lists
    ''' are rebuilt, each combo's text is restored, and grid rows showing the old name get the
    ''' edited name.
    ''' </summary>
    Public Sub timeframe_update(ByVal tp As Integer)
        Dim sqlConnection1 As New SqlConnection(connectionstring)
        Dim cmd As SqlCommand
        Dim reader As SqlDataReader
        Dim cname, It As String
        Dim Old_TimeFrameName, Old_text, Old_itext As String
        Old_TimeFrameName = ""
        Dim Selected_TF_number As Integer = 0
        Old_text = TimeFrameCB.Text
        Old_itext = TimeFrameRuleCB.Text
        Dim r As Integer
        r = get_selected_row()

        ' Example: tp 2 with TimeFrameRuleCB blank skips everything, and tp 3 needs at least one
        ' grid row.
        If (CStr(TimeFrameRuleCB.Text) <> "" And tp = 2) Or (CStr(TimeFrameCB.Text) <> "" And tp = 1) Or (tp = 3 And GridControl1.RowCount > 0) Then
            Select Case tp
                Case 1
                    Selected_TF_number = get_TimeFrame_number(TimeFrameCB.Text)
                    If Selected_TF_number > 0 Then
                        Dim myform As TimeFrames = New TimeFrames(Selected_TF_number, True)
                        myform.ShowDialog(Me)
                        Old_TimeFrameName = TimeFrameCB.Text
                    End If

                Case 2
                    Selected_TF_number = get_TimeFrame_number(TimeFrameRuleCB.Text)
                    If Selected_TF_number > 0 Then
                        Dim myform As TimeFrames = New TimeFrames(Selected_TF_number, True)
                        myform.ShowDialog(Me)
                        Old_TimeFrameName = TimeFrameRuleCB.Text
                    End If
                Case 3
                    ' Tag 0 is the "Always" line; there is no time frame to edit.
                    If GridControl1.Item(r, 4).Tag = 0 Then Exit Sub
                    Selected_TF_number = GridControl1.Item(r, 4).Tag

                    If Selected_TF_number > 0 Then
                        Dim myform As TimeFrames = New TimeFrames(Selected_TF_number, True)
                        myform.ShowDialog(Me)
                        Old_TimeFrameName = GridControl1.Item(r, 4).CellValue
                    End If
            End Select

            ' 0 means the name did not resolve, or tp 3 read a non-positive Tag. The dialog was
            ' not opened, so only the error is shown.
            If Selected_TF_number = 0 Then
                Dim notification As New Notification
                notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Time frame doesn't exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If

            TimeFrameCB.Items.Clear()
            TimeFrameCB.Items.Add("Always")
            TimeFrameRuleCB.Items.Clear()
            TimeFrameRuleCB.Items.Add("Always")
            If opendb(sqlConnection1) = 1 Then
                cmd = New SqlCommand("SELECT name FROM TimeFrames  order by name", sqlConnection1)
                reader = cmd.ExecuteReader()
                While reader.Read()
                    TimeFrameCB.Items.Add(reader("Name"))
                    TimeFrameRuleCB.Items.Add(reader("Name"))
                End While
                reader.Close()
            End If

            ' The combo that was edited shows the time frame's current name; every other combo
            ' gets back the text it had before.
            Select Case tp
                Case 1
                    TimeFrameCB.Text = get_TimeFrame_name(Selected_TF_number)
                    TimeFrameRuleCB.Text = Old_itext
                Case 2
                    TimeFrameCB.Text = Old_text
                    TimeFrameRuleCB.Text = get_TimeFrame_name(Selected_TF_number)
                Case 3
                    TimeFrameCB.Text = Old_text
                    TimeFrameRuleCB.Text = Old_itext
            End Select

            ' A restored text that is blank falls back to the edited time frame's name. Example:
            ' tp 3 with both combos blank leaves both showing the edited time frame.
            If TimeFrameCB.Text = "" Then TimeFrameCB.Text = get_TimeFrame_name(Selected_TF_number)
            If TimeFrameRuleCB.Text = "" Then TimeFrameRuleCB.Text = get_TimeFrame_name(Selected_TF_number)

            ' Old_TimeFrameName is set only when the dialog opened, and rows are matched by their
            ' displayed text.
            For Me.x = 1 To GridControl1.RowCount
                If GridControl1.Item(x, 4).CellValue = Old_TimeFrameName Then
                    GridControl1.Item(x, 4).CellValue = get_TimeFrame_name(Selected_TF_number)
                End If
            Next

            reader = Nothing
            cmd = Nothing
            closedb(sqlConnection1)
            sqlConnection1 = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Returns -1 when every row's workflow text is "Drop", which includes an empty grid, and 0 as
    ''' soon as one row shows anything else. Example: rows Drop, Mail give 0; no rows give -1, so OK
    ''' stores drop = 1.
    ''' </summary>
    Public Function RuleDrop() As Integer
        Dim s As Integer
        RuleDrop = -1
        For s = 1 To GridControl1.RowCount
            If GridControl1.Item(s, 3).CellValue <> "Drop" Then
                RuleDrop = 0
                Exit For
            End If
        Next s
    End Function

    ''' <summary>
    ''' Copies the selected row into the editing controls so that Update can change it: names into
    ''' the three combos, and the row's category ids back into tree checks. The row comes from
    ''' get_selected_row rather than from e.
    ''' </summary>
    Private Sub GridControl1_CellClick(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellClick

        If GridControl1.RowCount > 0 Then
            Dim row As Integer = get_selected_row()
            ConditionsCB.Text = GridControl1.Item(row, 2).CellValue
            WorkflowCB.Text = GridControl1.Item(row, 3).CellValue
            TimeFrameRuleCB.Text = GridControl1.Item(row, 4).CellValue
            ''Eliminara las categorias seleccionadas
            UnCheckTree(LogCategoryTree.Nodes("Active Logs"))
            ' The whole tree is unchecked first so only this row's categories end up checked;
            ' column 5's Tag holds their id list.
            CheckTree(GridControl1.Item(row, 5).Tag)
            LogCategoryTB.Text = GridControl1.Item(row, 5).CellValue
        End If
    End Sub

    ''' <summary>
    ''' Up is enabled only when a row exists above (row &gt; 1), and Down when rows exist below
    ''' (RowCount &gt; row). Example with 3 rows: row 1 gets Down only, row 3 gets Up only, and row
    ''' 2 gets both.
    ''' </summary>
    Public Sub CheckControls()
        Dim row As Integer
        row = get_selected_row()
        If row > 1 Then
            BtnUp.Enabled = True
        Else
            BtnUp.Enabled = False
        End If
        If GridControl1.RowCount > row Then
            BtnDown.Enabled = True
        Else
            BtnDown.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Recursively clears the check on Node and all of its descendants.
    ''' </summary>
    Sub UnCheckTree(ByVal Node As Infragistics.Win.UltraWinTree.UltraTreeNode)
        Node.CheckedState = CheckState.Unchecked
        For Each NodeChild As Infragistics.Win.UltraWinTree.UltraTreeNode In Node.Nodes
            UnCheckTree(NodeChild)
        Next
    End Sub

    ''' <summary>
    ''' Expects an ArrayList of category ids, such as a column-5 Tag. Each id is mapped to its node
    ''' key with LogsCategories, and that node is checked. Nothing leaves the tree unchanged.
    ''' </summary>
    Sub CheckTree(ByVal CheckList As Object)
        If CheckList IsNot Nothing Then
            CheckList = CType(CheckList, ArrayList)
            For Each LogCategoryID As Integer In CheckList
                Me.LogCategoryTree.GetNodeByKey(LogsCategories(LogCategoryID)).CheckedState = 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Swaps columns 2–6 of the selected row with the row above. Column 1 is left alone so line
    ''' numbers stay 1..n in display order. The terminate image is rebuilt from the swapped Tag, and
    ''' the selection follows the moved row so repeated clicks keep moving it.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUp.Click
        Dim row, number, otype, terminate As Integer
        Dim number1, otype1, terminate1 As Integer
        Dim Timeable1 As String
        Dim TimeFrame1 As Integer
        Dim WorkflowName1 As String
        Dim WorkflowNumber1 As Integer
        Dim Condition1 As String
        Dim ConditionNumber1 As Integer
        Dim alist As Object
        Dim alist1 As String

        row = get_selected_row()
        If row > 1 Then
            ''Row - 1 : Datos de la fila de arriba
            Condition1 = GridControl1.Item(row - 1, 2).CellValue
            ' The upper row's values are saved first because the next block overwrites them.
            ConditionNumber1 = GridControl1.Item(row - 1, 2).Tag
            WorkflowName1 = GridControl1.Item(row - 1, 3).CellValue
            WorkflowNumber1 = GridControl1.Item(row - 1, 3).Tag
            Timeable1 = GridControl1.Item(row - 1, 4).CellValue
            TimeFrame1 = GridControl1.Item(row - 1, 4).Tag()
            alist1 = GridControl1.Item(row - 1, 5).CellValue
            alist = GridControl1.Item(row - 1, 5).Tag
            terminate1 = GridControl1.Item(row - 1, 6).Tag

            ' Drawing is suspended so the grid repaints once after the whole swap rather than
            ' after each cell.
            ControlHelper.SuspendDrawing(GridControl1)

            GridControl1.Item(row - 1, 2).CellValue = GridControl1.Item(row, 2).CellValue
            GridControl1.Item(row - 1, 2).Tag = GridControl1.Item(row, 2).Tag

            GridControl1.Item(row - 1, 3).CellValue = GridControl1.Item(row, 3).CellValue
            GridControl1.Item(row - 1, 3).Tag = GridControl1.Item(row, 3).Tag

            GridControl1.Item(row - 1, 4).CellValue = GridControl1.Item(row, 4).CellValue
            GridControl1.Item(row - 1, 4).Tag = GridControl1.Item(row, 4).Tag

            GridControl1.Item(row - 1, 5).CellValue = GridControl1.Item(row, 5).CellValue
            GridControl1.Item(row - 1, 5).Tag = GridControl1.Item(row, 5).Tag

            GridControl1.Item(row - 1, 6).Tag = GridControl1.Item(row, 6).Tag
            If GridControl1.Item(row - 1, 6).Tag = 0 Then
                GridControl1.Item(row - 1, 6).CellValue = My.Resources.Clear24ico.ToBitmap
            Else
                GridControl1.Item(row - 1, 6).CellValue = My.Resources.Terminate.ToBitmap
            End If

            GridControl1.Item(row, 2).CellValue = Condition1
            GridControl1.Item(row, 2).Tag = ConditionNumber1

            GridControl1.Item(row, 3).CellValue = WorkflowName1
            GridControl1.Item(row, 3).Tag = WorkflowNumber1

            GridControl1.Item(row, 4).CellValue = Timeable1
            GridControl1.Item(row, 4).Tag = TimeFrame1

            GridControl1.Item(row, 5).CellValue = alist1
            GridControl1.Item(row, 5).Tag = alist

            GridControl1.Item(row, 6).Tag = terminate1
            If GridControl1.Item(row, 6).Tag = 0 Then
                GridControl1.Item(row, 6).CellValue = My.Resources.Clear24ico.ToBitmap
            Else
                GridControl1.Item(row, 6).CellValue = My.Resources.Terminate.ToBitmap
            End If

            GridControl1.Selections.Clear()
            GridControl1.Selections.Add(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Auto(row - 1, -1))
            ControlHelper.ResumeDrawing(GridControl1)

        End If
    End Sub

    ''' <summary>
    ''' Mirror of the Up handler toward row + 1. The guard checks only that a row is selected; the
    ''' button relies on CheckControls enabling it only when RowCount &gt; row, so row + 1 exists.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDown.Click
        Dim row, number, otype, terminate As Integer
        Dim number1, otype1, terminate1 As Integer
        Dim Timeable1 As String
        Dim TimeFrame1 As Integer
        Dim WorkflowName1 As String
        Dim WorkflowNumber1 As Integer
        Dim Condition1 As String
        Dim ConditionNumber1 As Integer
        Dim alist As Object
        Dim alist1 As String

        row = get_selected_row()

        If row > 0 Then
            ''Row + 1 : Datos de la fila inferior
            Condition1 = GridControl1.Item(row + 1, 2).CellValue
            ' The lower row's values are saved first because the next block overwrites them.
            ConditionNumber1 = GridControl1.Item(row + 1, 2).Tag
            WorkflowName1 = GridControl1.Item(row + 1, 3).CellValue
            WorkflowNumber1 = GridControl1.Item(row + 1, 3).Tag
            Timeable1 = GridControl1.Item(row + 1, 4).CellValue
            TimeFrame1 = GridControl1.Item(row + 1, 4).Tag()
            alist1 = GridControl1.Item(row + 1, 5).CellValue
            alist = GridControl1.Item(row + 1, 5).Tag
            terminate1 = GridControl1.Item(row + 1, 6).Tag

            ControlHelper.SuspendDrawing(GridControl1)
            GridControl1.Item(row + 1, 2).CellValue = GridControl1.Item(row, 2).CellValue
            GridControl1.Item(row + 1, 2).Tag = GridControl1.Item(row, 2).Tag
            GridControl1.Item(row + 1, 3).CellValue = GridControl1.Item(row, 3).CellValue
            GridControl1.Item(row + 1, 3).Tag = GridControl1.Item(row, 3).Tag
            GridControl1.Item(row + 1, 4).CellValue = GridControl1.Item(row, 4).CellValue
            GridControl1.Item(row + 1, 4).Tag = GridControl1.Item(row, 4).Tag
            GridControl1.Item(row + 1, 5).CellValue = GridControl1.Item(row, 5).CellValue
            GridControl1.Item(row + 1, 5).Tag = GridControl1.Item(row, 5).Tag
            GridControl1.Item(row + 1, 6).Tag = GridControl1.Item(row, 6).Tag
            If GridControl1.Item(row + 1, 6).Tag = 0 Then
                GridControl1.Item(row + 1, 6).CellValue = My.Resources.Clear24ico.ToBitmap
            Else
                GridControl1.Item(row + 1, 6).CellValue = My.Resources.Terminate.ToBitmap
            End If

            GridControl1.Item(row, 2).CellValue = Condition1
            GridControl1.Item(row, 2).Tag = ConditionNumber1
            GridControl1.Item(row, 3).CellValue = WorkflowName1
            GridControl1.Item(row, 3).Tag = WorkflowNumber1
            GridControl1.Item(row, 4).CellValue = Timeable1
            GridControl1.Item(row, 4).Tag = TimeFrame1
            GridControl1.Item(row, 5).CellValue = alist1
            GridControl1.Item(row, 5).Tag = alist
            GridControl1.Item(row, 6).Tag = terminate1
            If GridControl1.Item(row, 6).Tag = 0 Then
                GridControl1.Item(row, 6).CellValue = My.Resources.Clear24ico.ToBitmap
            Else
                GridControl1.Item(row, 6).CellValue = My.Resources.Terminate.ToBitmap
            End If
            GridControl1.Selections.Clear()
            GridControl1.Selections.Add(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Auto(row + 1, -1))
            ControlHelper.ResumeDrawing(GridControl1)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a condition, workflow or time-frame cell opens its editor when the Tag is
    ''' above 0, so "Any", "Drop" and "Always" open nothing. Those editors act on get_selected_row's
    ''' row. Double-clicking column 6 is the only way to change a line's terminate flag after it is
    ''' added.
    ''' </summary>
    Private Sub GridControl1_CellDoubleClick(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellDoubleClick
        If e.RowIndex > 0 Then
            Select Case e.ColIndex
                Case 2
                    If GridControl1.Item(e.RowIndex, e.ColIndex).Tag > 0 Then updatecondition(2)
                Case 3
                    If GridControl1.Item(e.RowIndex, e.ColIndex).Tag > 0 Then updateworkflow(2)
                Case 4
                    If GridControl1.Item(e.RowIndex, e.ColIndex).Tag > 0 Then timeframe_update(3)
                Case 6
                    ' Toggles the terminate Tag between 0 and 1 and swaps the icon to match. OK
                    ' saves the Tag, not the image.
                    If GridControl1.Item(e.RowIndex, e.ColIndex).Tag = 0 Then
                        GridControl1.Item(e.RowIndex, e.ColIndex).Tag = 1
                        GridControl1.Item(e.RowIndex, e.ColIndex).CellValue = My.Resources.Terminate.ToBitmap
                    Else
                        GridControl1.Item(e.RowIndex, e.ColIndex).Tag = 0
                        GridControl1.Item(e.RowIndex, e.ColIndex).CellValue = My.Resources.Clear24ico.ToBitmap
                    End If
            End Select
        End If
    End Sub

    ''Bring the categories checked
    Private Sub LogCategoryTB_EditorButtonClick(sender As Object, e As EventArgs) Handles LogCategoryTB.AfterEditorButtonCloseUp
        ' Rebuilds the category text from the checked node keys after the dropdown closes, using
        ' the same "Active Logs, …" format as load. Only the text changes here; Add and Update
        ' collect the ids for the grid.
        NodeSelectedKeyList.Clear()
        GetSelectedNodesKey(LogCategoryTree.Nodes(0))
        Dim categories As String = ""
        For Each NodeCategoryKey As String In NodeSelectedKeyList
            categories &= NodeCategoryKey & ", "
        Next
        categories = "Active Logs, " & categories
        If Len(categories) > 2 Then
            categories = Mid(categories, 1, Len(categories) - 2)
        End If
        LogCategoryTB.Text = categories
    End Sub

    ''disable keyboard
    Private Sub LogCategoryTB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LogCategoryTB.KeyPress
        ' Every key press is discarded, so the text changes only through the category tree.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Checks run in this order: time frame, name, then duplicate name. Then the rule row is
    ''' written, and all of its lines are deleted and written again from the grid. Any exception is
    ''' logged and shown, and the dialog stays open.
    ''' </summary>
    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        ' Timier holds the rule-level time frame id, or 0 for "Always". That comparison is
        ' case-sensitive, so other text must resolve to an id or saving stops with an error.
        Dim sqlConnection1 As SqlConnection = Nothing
        Try
            sqlConnection1 = New SqlConnection(connectionstring)
            Dim cmd As SqlCommand
            Dim reader As SqlDataReader
            Dim rule, ccont As Integer
            Dim Timier As Integer = 0
            Dim condition, workflow, timeframe, terminate As Integer
            Dim alist As ArrayList

            rule = 0
            Dim notification As New Notification()
            If CStr(TimeFrameCB.Text) <> "Always" Then
                Timier = get_TimeFrame_number(TimeFrameCB.Text)
                If Timier = 0 Then
                    notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Time frame does not exist", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                End If
            End If
            If CStr(TextBox1.Text) = "" Then
                notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Rule name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            If opendb(sqlConnection1) = 1 Then
                ' Check boxes become 0/1 values in the class fields, and are written to the
                ' enabled, lastrule and logs columns.
                Select Case CheckBox9.Checked
                    Case False
                        enabled1 = 0
                    Case True
                        enabled1 = 1
                End Select
                Select Case CheckBox10.Checked
                    Case False
                        lastrule = 0
                    Case True
                        lastrule = 1
                End Select


                Select Case RuleDrop()
                    Case -1
                        drop = 1
                    Case 0
                        drop = 0
                End Select
                Select Case CheckBox12.Checked
                    Case False
                        logs = 0
                    Case True
                        logs = 1
                End Select
                ' days is always written as "0".
                days = "0"

                ' Any existing rule with this name and a different id blocks saving. For a new
                ' rule RuleNumber is 0, so any match blocks. The connection is closed before this
                ' early exit because the cleanup at the end is skipped.
                cmd = New SqlCommand("SELECT * FROM rules where rname  =  @rname", sqlConnection1)
                cmd.Parameters.AddWithValue("@rname", TextBox1.Text)
                reader = cmd.ExecuteReader()
                While reader.Read
                    If reader(0) <> RuleNumber Then
                        notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Rule already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        reader.Close()
                        reader = Nothing
                        cmd = Nothing
                        closedb(sqlConnection1)
                        sqlConnection1 = Nothing
                        Exit Sub
                    End If
                End While
                reader.Close()

                If UpdateData = False Then
                    ' templ and severity are fixed at 0, and both stamps use the current user and
                    ' time. SELECT CAST(SCOPE_IDENTITY() AS int) returns the new row's identity,
                    ' which becomes RuleNumber so the lines written below point at it.
                    cmd = New SqlCommand("insert into rules (ronumber,rname,rdescp,enabled,lastrule,sdate,edate,stime,etime,days,drop1,scheduled,logs,sdtime,edtime,templ,severity,DateCreated,DateModified,DateCreatedUser,DateModifiedUser) VALUES ( @ronumber,@rname,@rdescp,@enabled,@lastrule,@sdate,@edate,@stime,@etime,@days,@drop1,@scheduled,@logs,@sdtime,@edtime,0,0,@DateCreated,@DateModified,@DateCreatedUser,@DateModifiedUser); SELECT CAST(SCOPE_IDENTITY() AS int)", sqlConnection1)
                    cmd.Parameters.AddWithValue("@ronumber", ComboBox1.Text)
                    cmd.Parameters.AddWithValue("@rname", TextBox1.Text)
                    cmd.Parameters.AddWithValue("@rdescp", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@enabled", enabled1)
                    cmd.Parameters.AddWithValue("@lastrule", lastrule)
                    ' DateTime.Parse reads the stored strings with the current culture; a value it
                    ' cannot parse throws and lands in the Catch below.
                    cmd.Parameters.AddWithValue("@sdate", Format(DateTime.Parse(startDate), "yyyy-MM-dd HH:mm:ss"))
                    cmd.Parameters.AddWithValue("@edate", Format(DateTime.Parse(endDate), "yyyy-MM-dd HH:mm:ss"))
                    cmd.Parameters.AddWithValue("@stime", dayStartTime)
                    cmd.Parameters.AddWithValue("@etime", dayEndTime)
                    cmd.Parameters.AddWithValue("@days", days)
                    cmd.Parameters.AddWithValue("@drop1", drop)
                    cmd.Parameters.AddWithValue("@scheduled", Timier)
                    cmd.Parameters.AddWithValue("@logs", logs)
                    cmd.Parameters.AddWithValue("@sdtime", startTime)
                    cmd.Parameters.AddWithValue("@edtime", endTime)
                    cmd.Parameters.AddWithValue("@DateCreated", GetInfo.GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss"))
                    cmd.Parameters.AddWithValue("@DateModified", GetInfo.GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss"))
                    cmd.Parameters.AddWithValue("@DateCreatedUser", LoggedInUserNumber)
                    cmd.Parameters.AddWithValue("@DateModifiedUser", LoggedInUserNumber)
                    Me.RuleNumber = CInt(cmd.ExecuteScalar())

                End If
                If UpdateData = True Then
                    ' Unlike the insert, this keeps DateCreated and DateCreatedUser untouched and
                    ' refreshes only the modification stamp.
                    cmd = New SqlCommand("update rules set rname = @rname, ronumber = @ronumber, rdescp = @rdescp, enabled = @enabled, lastrule = @lastrule, drop1 = @drop1, logs = @logs, scheduled = @scheduled, sdate = @sdate, edate = @edate, stime = @stime, etime = @etime, days = @days, sdtime = @sdtime, edtime = @edtime, DateModified = @DateModified, DateModifiedUser = @DateModifiedUser where rnumber = @rnumber", sqlConnection1)
                    cmd.Parameters.AddWithValue("@rname", TextBox1.Text)
                    cmd.Parameters.AddWithValue("@ronumber", ComboBox1.Text)
                    cmd.Parameters.AddWithValue("@rdescp", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@enabled", enabled1)
                    cmd.Parameters.AddWithValue("@lastrule", lastrule)
                    cmd.Parameters.AddWithValue("@drop1", drop)
                    cmd.Parameters.AddWithValue("@logs", logs)
                    cmd.Parameters.AddWithValue("@scheduled", Timier)
                    cmd.Parameters.AddWithValue("@sdate", Format(DateTime.Parse(startDate), "yyyy-MM-dd HH:mm:ss"))
                    cmd.Parameters.AddWithValue("@edate", Format(DateTime.Parse(endDate), "yyyy-MM-dd HH:mm:ss"))
                    cmd.Parameters.AddWithValue("@stime", dayStartTime)
                    cmd.Parameters.AddWithValue("@etime", dayEndTime)
                    cmd.Parameters.AddWithValue("@days", days)
                    cmd.Parameters.AddWithValue("@sdtime", startTime)
                    cmd.Parameters.AddWithValue("@edtime", endTime)
                    cmd.Parameters.AddWithValue("@DateModified", GetInfo.GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss"))
                    cmd.Parameters.AddWithValue("@DateModifiedUser", LoggedInUserNumber)
                    cmd.Parameters.AddWithValue("@rnumber", RuleNumber)
                    cmd.ExecuteNonQuery()
                End If
                ' The rule row exists now, so OK again after a failed line save updates it.
                UpdateData = True

                'delete rules  
                Database.ExecuteSQLStmt("delete from rulesc where rnumber  =  " & RuleNumber)
                ' Once every old line is deleted, each grid row is inserted in display order.
                ' Column 1 gives cnumber, and the Tags of columns 2, 4, 3 and 6 give the
                ' condition, time-frame, workflow and terminate ids, with 0 for Any, Always and
                ' Drop. ccont, the value ExecuteSQLStmt2 returns, keys that line's category rows.
                For Me.x = 1 To GridControl1.RowCount

                    condition = GridControl1.Item(x, 2).Tag
                    timeframe = GridControl1.Item(x, 4).Tag()
                    workflow = GridControl1.Item(x, 3).Tag
                    terminate = GridControl1.Item(x, 6).Tag

                    ccont = Database.ExecuteSQLStmt2("insert into rulesc (rnumber,cnumber,condition,workflow,timeframe,terminate) VALUES ( '" & RuleNumber & "','" & GridControl1.Item(x, 1).CellValue & "','" & condition & "','" & workflow & "','" & timeframe & "','" & terminate & "')")

                    ' A row whose column-5 Tag is Nothing gets no category rows; otherwise one
                    ' relation row is written per category id in its list.
                    If GridControl1.Item(x, 5).Tag IsNot Nothing Then
                        alist = New ArrayList
                        alist = GridControl1.Item(x, 5).Tag

                        For Each Category As Integer In GridControl1.Item(x, 5).Tag
                            Database.ExecuteSQLStmt("insert into TBL_RulesConditionsCategories_Relation (RuleConditionNumber,CategoryID) VALUES ( '" & ccont & "','" & Category & "')")
                        Next
                    End If

                Next

                ' The parent form's rule list is reloaded before the dialog returns OK. Me.Close
                ' does not leave the method, so the connection cleanup below still runs.
                LoadRules(Me.ParentForm)

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
            reader = Nothing
            cmd = Nothing
            closedb(sqlConnection1)
            sqlConnection1 = Nothing
        Catch
            ' Err.Description holds the message of the caught exception. The connection is closed
            ' only if it was created before the failure.
            writelog(2, "Unable to save rule " + Err.Description)
            If sqlConnection1 IsNot Nothing Then closedb(sqlConnection1)
            Dim SaveError As New Notification
            SaveError.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save rule", Notification.DialogModeEnum.ShowDialog, Me)

        End Try
    End Sub

    ''' <summary>
    ''' Closes without writing anything, because every change so far lives only in the grid and the
    ''' combos.
    ''' </summary>
    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Collects the checked categories as ids (via LogsCategoriesBack) and as text, then checks
    ''' that each combo holds its sentinel or a name that resolves to an id. The line is appended
    ''' numbered RowCount + 1 with terminate 0. LogCategoryTB is updated even when a check then
    ''' fails.
    ''' </summary>
    Private Sub UltraButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAdd.Click
        Dim TimeFrame_Number, Condition_number, workflow_number As Integer
        Dim notification As New Notification
        Dim alist As ArrayList = New ArrayList
        'obtengo categories
        NodeSelectedKeyList.Clear()
        GetSelectedNodesKey(LogCategoryTree.Nodes(0))
        Dim Categories As String = ""
        For Each NodeCategoryKey As String In NodeSelectedKeyList
            Categories &= NodeCategoryKey & ", "
            alist.Add(LogsCategoriesBack(NodeCategoryKey))
        Next
        Categories = "Active Logs, " & Categories
        If Len(Categories) > 2 Then
            Categories = Mid(Categories, 1, Len(Categories) - 2)
        End If
        LogCategoryTB.Text = Categories

        'checks 
        Condition_number = get_condition_Number(ConditionsCB.Text)
        ' Example: "Any" passes with id 0, while an unknown name that also resolves to 0 stops
        ' with an error and adds nothing.
        If CStr(ConditionsCB.Text) <> "Any" And Condition_number = 0 Then
            notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Condition does not exist", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        workflow_number = get_plan_number(WorkflowCB.Text)

        If Not (CStr(WorkflowCB.Text) = "Drop") And workflow_number = 0 Then
            notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Workflow does not exist", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        TimeFrame_Number = get_TimeFrame_number(TimeFrameRuleCB.Text)
        If CStr(TimeFrameRuleCB.Text) <> "Always" And TimeFrame_Number = 0 Then
            notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Time frame does not exist", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        AddLine(CStr(GridControl1.RowCount + 1), CStr(Condition_number), CStr(workflow_number), CStr(TimeFrame_Number), alist, Categories, 0)
    End Sub

    'modify
    Private Sub UltraButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click

        ' Applies the combos and category tree to the selected row, after the same checks as Add.
        ' Columns 2–5 are replaced, and the line number and terminate flag are kept. With no
        ' selection (r = 0) only the category text box changes.
        If Me.GridControl1.RowCount > 0 Then
            Dim notification As New Notification
            Dim TimeFrame_Number, condition_number, workflow_number, r As Integer
            Dim Categories As String
            'get data from the interface
            condition_number = get_condition_Number(ConditionsCB.Text)
            If CStr(ConditionsCB.Text) <> "Any" And condition_number = 0 Then
                notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Condition does not exist", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            workflow_number = get_plan_number(WorkflowCB.Text)
            If Not (CStr(WorkflowCB.Text) = "Drop") And workflow_number = 0 Then
                notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Workflow does not exist", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            TimeFrame_Number = get_TimeFrame_number(TimeFrameRuleCB.Text)
            If CStr(TimeFrameRuleCB.Text) <> "Always" And TimeFrame_Number = 0 Then
                notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Time frame does not exist", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If
            'obtengo categories
            Dim alist As New ArrayList
            NodeSelectedKeyList.Clear()
            GetSelectedNodesKey(LogCategoryTree.Nodes(0))
            Categories = ""
            For Each NodeCategoryKey As String In NodeSelectedKeyList
                Categories &= NodeCategoryKey & ", "
                alist.Add(LogsCategoriesBack(NodeCategoryKey))
            Next
            Categories = "Active Logs, " & Categories
            If Len(Categories) > 2 Then
                Categories = Mid(Categories, 1, Len(Categories) - 2)
            End If
            LogCategoryTB.Text = Categories
            r = get_selected_row()
            If r > 0 Then
                'update info
                GridControl1.Item(r, 2).CellValue = ConditionsCB.Text
                GridControl1.Item(r, 2).Tag = condition_number

                GridControl1.Item(r, 3).CellValue = WorkflowCB.Text
                GridControl1.Item(r, 3).Tag = workflow_number

                GridControl1.Item(r, 4).CellValue = TimeFrameRuleCB.Text
                GridControl1.Item(r, 4).Tag = TimeFrame_Number

                GridControl1.Item(r, 5).CellValue = Categories
                GridControl1.Item(r, 5).Tag = alist
            End If
        End If
    End Sub

    Private Sub UltraButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRemove.Click
        Dim r As Integer
        r = get_selected_row()
        If r > 0 Then GridControl1.Rows.RemoveRange(r, r)

        If GridControl1.RowCount = 0 Then
            BtnRemove.Enabled = False
        End If

        If GridControl1.RowCount > 0 Then
            For Me.x = 1 To GridControl1.RowCount
                GridControl1.Item(x, 1).CellValue = x
            Next
        Else
            BtnRemove.Enabled = False
            BtnUpdate.Enabled = False
        End If
        ' Clearing the selection leaves no current row, so the next button action needs a fresh
        ' selection.
        GridControl1.Selections.Clear(True)
    End Sub

    ''' <summary>
    ''' New resets NewObjectName, lets newtimeframe refill both lists, and then selects whatever
    ''' name the dialog reported. Edit is ignored for blank text and for "always" in any letter
    ''' case.
    ''' </summary>
    Private Sub TimeFrameCB_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles TimeFrameCB.EditorButtonClick
        If e.Button.Key = "New" Then
            NewObjectName = ""
            newtimeframe(1)
            If NewObjectName <> "" Then
                TimeFrameCB.Text = NewObjectName
            End If
        End If
        If e.Button.Key = "Edit" Then
            If Trim(Me.TimeFrameCB.Text) <> "" Then
                If LCase(Me.TimeFrameCB.Text) <> "always" Then
                    timeframe_update(1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' New lets NewWorkflow select the created plan itself; Edit is skipped for blank text and
    ''' "drop" in any case.
    ''' </summary>
    Private Sub WorkflowCB_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles WorkflowCB.EditorButtonClick
        If e.Button.Key = "New" Then
            NewWorkflow()
        End If
        If e.Button.Key = "Edit" Then
            If Trim(WorkflowCB.Text) <> "" Then
                If LCase(WorkflowCB.Text) <> "drop" Then
                    updateworkflow(1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' New creates and selects a condition; Edit is skipped for blank text and "any" in any case.
    ''' </summary>
    Private Sub ConditionCB_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles ConditionsCB.EditorButtonClick
        If e.Button.Key = "New" Then
            NewCondition()
        End If
        If e.Button.Key = "Edit" Then
            If Trim(Me.ConditionsCB.Text) <> "" Then
                If LCase(Me.ConditionsCB.Text) <> "any" Then
                    updatecondition(1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the timing labels, and enables ButtonsLeft(1) only for a real time frame, not
    ''' blank or "always".
    ''' </summary>
    Private Sub TimeFrameCB_SelectionChanged(sender As Object, e As EventArgs) Handles TimeFrameCB.ValueChanged
        UpdateTimingControls()
        If LCase(Me.TimeFrameCB.Text) = "always" Or Trim(Me.TimeFrameCB.Text) = "" Then
            Me.TimeFrameCB.ButtonsLeft(1).Enabled = False
        Else
            Me.TimeFrameCB.ButtonsLeft(1).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' UpdateTimingControls reads TimeFrameCB, so the labels keep describing the rule-level time
    ''' frame even when this line combo changes.
    ''' </summary>
    Private Sub TimeFrameRuleCB_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeFrameRuleCB.ValueChanged
        UpdateTimingControls()
        If LCase(Me.TimeFrameRuleCB.Text) = "always" Or Trim(Me.TimeFrameRuleCB.Text) = "" Then
            Me.TimeFrameRuleCB.ButtonsLeft(1).Enabled = False
        Else
            Me.TimeFrameRuleCB.ButtonsLeft(1).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' ButtonsLeft(1) is enabled only when a named condition is chosen, not blank or "any".
    ''' </summary>
    Private Sub ConditionsCB_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConditionsCB.ValueChanged
        If LCase(Me.ConditionsCB.Text) = "any" Or Trim(Me.ConditionsCB.Text) = "" Then
            Me.ConditionsCB.ButtonsLeft(1).Enabled = False
        Else
            Me.ConditionsCB.ButtonsLeft(1).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' ButtonsLeft(1) is enabled only when a named workflow is chosen, not blank or "drop".
    ''' </summary>
    Private Sub WorkflowCB_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorkflowCB.ValueChanged
        If LCase(Me.WorkflowCB.Text) = "drop" Or Trim(Me.WorkflowCB.Text) = "" Then
            Me.WorkflowCB.ButtonsLeft(1).Enabled = False
        Else
            Me.WorkflowCB.ButtonsLeft(1).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same New/Edit handling as TimeFrameCB but for the line time frame, with tp 2 so the edit
    ''' refreshes this combo's name.
    ''' </summary>
    Private Sub TimeFrameRuleCB_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles TimeFrameRuleCB.EditorButtonClick
        If e.Button.Key = "New" Then
            NewObjectName = ""
            newtimeframe(2)
            If NewObjectName <> "" Then TimeFrameRuleCB.Text = NewObjectName
        End If
        If e.Button.Key = "Edit" Then
            If Trim(Me.TimeFrameRuleCB.Text) <> "" Then
                If LCase(Me.TimeFrameRuleCB.Text) <> "always" Then
                    timeframe_update(2)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs for mouse, keyboard and code selections. An empty range disables all four row buttons;
    ''' otherwise Remove and Update turn on and CheckControls sets Up and Down from the selected
    ''' row's position.
    ''' </summary>
    Private Sub GridControl1_SelectionChanged(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridSelectionChangedEventArgs) Handles GridControl1.SelectionChanged
        Select Case e.Reason
            Case Syncfusion.Windows.Forms.Grid.GridSelectionReason.Mouse, Syncfusion.Windows.Forms.Grid.GridSelectionReason.Keyboard, Syncfusion.Windows.Forms.Grid.GridSelectionReason.Code
                If e.Range.IsEmpty Then
                    BtnUp.Enabled = False
                    BtnDown.Enabled = False
                    BtnRemove.Enabled = False
                    BtnUpdate.Enabled = False
                Else
                    BtnRemove.Enabled = True
                    BtnUpdate.Enabled = True
                    CheckControls()

                End If
        End Select
    End Sub

End Class
