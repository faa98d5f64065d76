' Edits one condition: a named record in Conditions with a description and a type, plus a list of
' criteria rows stored in Conditions_Array under the condition's number. When an existing
' condition is opened, loading reads its record, builds the grid and fills it with the saved
' criteria. The selectors for kind (standard object or variable), object type, operator and value
' feed AddNewRow and UpdateRow, which write the display text into grid cells and the numeric IDs
' into cell tags. OKBtn_Click checks the name, inserts or updates the record and tests for
' condition loops, then replaces every criteria row with the grid's rows, so until OK the grid is
' the only working copy. Paired lookup functions convert type and operator IDs to names and back,
' and each pair must stay in step with the numbers stored in the database.
Imports System.Data.SqlClient


''' <summary>
''' Dialog that can open itself: the value picker and the edit path both create nested Conditions
''' forms for criteria of type Condition, and they pass on the same ConditionMode.
''' </summary>
Public Class Conditions
    ''' <summary>
    ''' Number of the condition being edited. It is 0 for a new condition until OKBtn_Click inserts
    ''' the record and takes the new identity, and the criteria rows are then written under that
    ''' number.
    ''' </summary>
    Dim ConditionNumber As Integer
    ''' <summary>
    ''' True when the dialog is opened on an existing record. Loading then reads the record, and OK
    ''' updates it and rewrites its criteria instead of inserting a new record.
    ''' </summary>
    Dim UpdateData As Boolean
    ''' <summary>
    ''' Mode 1 narrows the object types that are offered and filters the Condition value list
    ''' through Complex_Condition. It is passed on to nested Conditions dialogs.
    ''' </summary>
    Dim ConditionMode As Integer
    ''' <summary>
    ''' Name as read from the database at load. LoadList leaves it out of the Condition value list
    ''' so a condition cannot pick itself. It stays Nothing for a new condition, which is why it
    ''' goes through If(current_name, "") when bound as a parameter.
    ''' </summary>
    Dim current_name As String
    ''' <summary>
    ''' All arguments are optional, so New() with no arguments gives a blank dialog for a new
    ''' condition in mode 0.
    ''' </summary>
    Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False, Optional ByVal ConditionMode As Integer = 0)
        InitializeComponent()
        Me.ConditionNumber = RecordNumber
        Me.UpdateData = UpdateData
        Me.ConditionMode = ConditionMode
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = CType(4, Infragistics.Win.GradientStyle)
        ' Remove and Update work on a selected grid row, so they stay off until
        ' GridControl1_CellClick sees a click on a data row.
        RemoveBtn.Enabled = False
        UpdateBtn.Enabled = False
    End Sub

    Private Sub Condition_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ComboBox1.SelectedIndex = 0
        ' If RadioButton1 was not already checked, this raises RadioButton1_CheckedChanged, which
        ' refills ObjectTypeCB and, through its SelectedIndexChanged, reloads operators and
        ' values. current_name has not been read yet at that point.
        RadioButton1.Checked = True

        ' In the free edition variable criteria cannot be chosen, and LoadStandardObjectType also
        ' offers only the reduced type list.
        If brilaVikFreeEdition = True Then
            RadioButton2.Enabled = False
        End If

        Dim cmd As SqlCommand
        Dim connection As New SqlConnection(connectionstring)
        Dim reader As SqlDataReader

        If opendb(connection) = 1 Then
            ' Only an existing condition has a record to read; a new one keeps empty fields and an
            ' empty grid.
            If UpdateData = True Then
                cmd = New SqlCommand("SELECT * FROM Conditions where number  = " & ConditionNumber, connection)
                reader = cmd.ExecuteReader()
                If reader.Read Then
                    TextBox1.Text = reader("Name")
                    current_name = reader("Name")
                    TextBox2.Text = reader("Description")
                    ' The fourth column is read by position and used as the ComboBox1 index, which
                    ' is the same index OKBtn_Click saves as type.
                    ComboBox1.SelectedIndex = reader(3)
                End If
                reader.Close()
            End If
        End If
        ' This cleanup runs whether or not opendb succeeded.
        reader = Nothing
        cmd = Nothing
        closedb(connection)
        connection = Nothing


        ' LoadGrid must run before LoadTable, because LoadTable writes into the columns 1 to 5
        ' that LoadGrid defines and relies on the grid starting with zero data rows.
        LoadGrid()
        LoadTable()
        ' Setting the texts selects these items. That fires the SelectedIndexChanged handlers,
        ' which rebuild the operator list and reload the value list for Source.
        ObjectTypeCB.Text = "Source"
        ComboBox2.Text = "Equals"

    End Sub

    ''' <summary>
    ''' Resets the grid to zero data rows and five columns, with row 0 as the header. Column 1 holds
    ''' the database row number and is hidden. Columns 2 to 5 show the type icon, the object type,
    ''' the operator and the value, and their Tag properties carry the numeric IDs that OKBtn_Click
    ''' saves.
    ''' </summary>
    Sub LoadGrid()
        GridControl1.BeginUpdate()

        GridControl1.ColCount = 5

        GridControl1.RowCount = 0


        GridControl1.Cols.HeaderCount = -1

        ' Column 0 is the row header column and is never shown.
        GridControl1.Model.Cols.Hidden(0) = True

        GridControl1.ListBoxSelectionMode = SelectionMode.One

        GridControl1.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled


        GridControl1(0, 1).Text = "Number"
        GridControl1(0, 1).Clickable = False
        GridControl1(0, 1).Enabled = False
        ' Width 0 together with Hidden keeps the row number out of view while it is still stored
        ' per row.
        GridControl1.ColWidths(1) = 0
        GridControl1.Model.Cols.Hidden(1) = True

        GridControl1(0, 2).Text = "Type"
        GridControl1(0, 2).Clickable = False
        GridControl1(0, 2).Enabled = False
        GridControl1.ColWidths(2) = 40

        GridControl1(0, 3).Text = "Object"
        GridControl1(0, 3).Clickable = False
        GridControl1(0, 3).Enabled = False
        GridControl1.ColWidths(3) = 120

        GridControl1(0, 4).Text = "Operator"
        GridControl1(0, 4).Clickable = False
        GridControl1(0, 4).Enabled = False
        GridControl1.ColWidths(4) = 120

        GridControl1(0, 5).Text = "Value"
        GridControl1(0, 5).Clickable = True
        GridControl1(0, 5).Enabled = False
        ' The value column takes the rest of the width after 40 + 120 + 120 = 280 pixels. For
        ' example, a grid 600 pixels wide gives it 320.
        GridControl1.ColWidths(5) = GridControl1.Width - 280

        GridControl1.EndUpdate()
    End Sub


    ''' <summary>
    ''' Reads the criteria of ConditionNumber and adds each as a grid row. Each record is inserted
    ''' at row 1, above the rows read before it, so the DESC order is reversed on screen. For
    ''' example, records of type 11 and then type 1 leave type 1 in row 1 and type 11 in row 2. A
    ''' failure is only logged, and the rows already added stay.
    ''' </summary>
    Sub LoadTable()
        Try
            Using connection As New SqlConnection(connectionstring)
                Using cmd As New SqlCommand("SELECT * FROM Conditions_Array where CCNumber  = " & ConditionNumber & " order by type DESC", connection)
                    connection.Open()
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        While reader.Read = True

                            GridControl1.Rows.InsertRange(1, 1)

                            GridControl1.RowHeights(1) = 25
                            ' Every cell is disabled, so values change only through the selectors
                            ' and UpdateRow, never by typing into the grid.
                            For j As Integer = 1 To GridControl1.ColCount
                                GridControl1(1, j).Enabled = False
                                GridControl1(1, j).Font.Facename = "Arial"
                                GridControl1(1, j).Font.Size = 9
                                GridControl1(1, j).VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
                            Next

                            GridControl1(1, 1).CellValue = reader("Number")

                            GridControl1(1, 2).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image
                            GridControl1(1, 2).CellValue = GetObjectTypeImage(reader("Type"))
                            ' The column 2 tag holds the raw record type. OKBtn_Click tests it for
                            ' 12 to tell variable rows apart.
                            GridControl1(1, 2).Tag = reader("Type")
                            ' There are three kinds of row. A variable row (type 12) shows the
                            ' parameter name as its object, keeps the stored value text, and tags
                            ' the value with the parameter number. A Regex row keeps the pattern
                            ' as text with tag 0. Any other row turns the stored object number
                            ' into its name for display and keeps the number as the tag. The
                            ' variable test comes first, so a variable row using Regex takes the
                            ' variable branch.
                            If reader("Type") = 12 Then 'Variable
                                GridControl1(1, 3).CellValue = GetInfo.get_parameter_name(reader("Object"))
                                GridControl1(1, 3).Tag = 12
                                GridControl1(1, 5).CellValue = reader("Value")
                                GridControl1(1, 5).Tag = reader("Object")

                            ElseIf reader("Operator") = 9 Then 'Regex
                                GridControl1(1, 3).CellValue = GetObjectTypeName(reader("Type"))
                                GridControl1(1, 3).Tag = reader("Type")
                                GridControl1(1, 5).CellValue = reader("Value")
                                GridControl1(1, 5).Tag = 0
                            Else
                                GridControl1(1, 3).CellValue = GetObjectTypeName(reader("Type"))
                                GridControl1(1, 3).Tag = reader("Type")
                                GridControl1(1, 5).CellValue = GetInfo.get_object_name_global(reader("object"), reader("type"))
                                GridControl1(1, 5).Tag = reader("object")
                            End If
                            ' The operator is shown by name and kept by ID. OKBtn_Click writes the
                            ' ID back unchanged.
                            GridControl1(1, 4).CellValue = GetOperatorName(reader("Operator"))
                            GridControl1(1, 4).Tag = reader("Operator")

                        End While
                    End Using
                End Using
            End Using

        Catch ex As Exception
            writelog(2, "Unable to load conditions list table " + Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Refills ValuesCB with the names available for the type chosen in ObjectTypeCB, where each
    ''' type maps to a query on its own table, and then selects the first entry. Only the Condition
    ''' query uses a parameter; the others filter on fixed values.
    ''' </summary>
    Sub LoadList()

        Dim cmd As SqlCommand
        Dim connection As New SqlConnection(connectionstring)
        Dim recordtype As Integer
        Dim reader As SqlDataReader
        ' Every type name that LoadStandardObjectType adds has a case below that sets this
        ' statement.
        Dim stmnt As String = ""

        ValuesCB.Items.Clear()
        ValuesCB.Text = ""

        If opendb(connection) = 1 Then

            ' The recordtype numbers match GetObjectTypeIDByName. Only 11 and 13 change how rows
            ' are added in the read loop.
            Select Case ObjectTypeCB.Text

                Case "Source"
                    recordtype = 1
                    stmnt = "SELECT tname FROM objects where otype = " & recordtype & " order by tname"
                Case "Destination"
                    recordtype = 6
                    stmnt = "SELECT tname FROM objects where otype = " & recordtype & " order by tname"
                Case "Subject"
                    recordtype = 2
                    stmnt = "SELECT tname FROM objects where otype = " & recordtype & " order by tname"
                Case "Message Body"
                    recordtype = 3
                    stmnt = "SELECT tname FROM objects where otype = " & recordtype & " order by tname"
                Case "Device"
                    recordtype = 7
                    ' Device and Service both read the hosts table and are told apart by
                    ' devicetype 0 and 1.
                    stmnt = "SELECT hname FROM hosts where devicetype = 0 order by hname"
                Case "Classification"
                    recordtype = 8
                    stmnt = "SELECT cname FROM Classifications_type  where iseventnumber = 0 order by cname"
                Case "Service"
                    recordtype = 9
                    stmnt = "SELECT hname FROM hosts where devicetype = 1 order by hname"
                Case "Problem"
                    recordtype = 10
                    stmnt = "SELECT name FROM TBL_Problems order by name"
                Case "Condition"
                    recordtype = 11
                    ' The query leaves out the saved name. The read loop also skips the name now
                    ' typed in TextBox1, which differs from the saved one once the user renames
                    ' the condition.
                    stmnt = "SELECT name, Number FROM Conditions  where name <> @current_name  order by name"
                Case "Incident"
                    recordtype = 13
                    ' Each Incident entry joins its two columns as "object - class".
                    stmnt = "SELECT object_name, Class_name  FROM incidents where isproblem = 0 order by object_name, Class_name"
                Case "Time Frame"
                    recordtype = 14
                    stmnt = "SELECT Name  FROM TimeFrames order by name"
            End Select

            cmd = New SqlCommand(stmnt, connection)
            ' The parameter is added to every command but is referenced only by the Condition
            ' query.
            cmd.Parameters.AddWithValue("@current_name", If(current_name, ""))


            reader = cmd.ExecuteReader()

            While reader.Read = True
                If recordtype = 13 Then
                    ValuesCB.Items.Add(reader(0) & " - " & reader(1))

                ElseIf recordtype = 11 Then

                    ' In mode 1 a condition is listed only when Complex_Condition returns 0 for
                    ' its number. Both paths still skip the condition's own typed name.
                    If ConditionMode = 1 Then
                        If Complex_Condition(reader("Number"), 0) = 0 Then
                            If reader(0) <> TextBox1.Text Then
                                ValuesCB.Items.Add(reader(0))
                            End If
                        End If
                    Else
                        If reader(0) <> TextBox1.Text Then
                            ValuesCB.Items.Add(reader(0))
                        End If
                    End If
                Else
                    ValuesCB.Items.Add(reader(0))
                End If
            End While
            reader.Close()

            ' The first entry is preselected so Add works without a further choice.
            ' ValuesCB_ValueChanged then enables AddBtn.
            If ValuesCB.Items.Count > 0 Then
                ValuesCB.SelectedIndex = 0
            End If

        End If
        reader = Nothing
        cmd = Nothing
        closedb(connection)
        connection = Nothing

    End Sub

    ''' <summary>
    ''' Rebuilds the operator list for the chosen type. For standard criteria, Device, Service,
    ''' Problem, Classification, Incident and Time Frame get Equals and Not Equals, Condition gets
    ''' only Equals, and the remaining text types also get Contains, Not Contains and Regex; the
    ''' value list is then reloaded. Variable criteria get all nine operators and free-text values,
    ''' with the picker buttons turned off.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjectTypeCB.SelectedIndexChanged

        ComboBox2.Items.Clear()
        If RadioButton1.Checked = True Then

            Select Case ObjectTypeCB.Text
                Case "Device", "Service", "Problem", "Classification", "Incident"
                    ComboBox2.Items.Add("Equals")
                    ComboBox2.Items.Add("Not Equals")
                Case "Time Frame"
                    ComboBox2.Items.Add("Equals")
                    ComboBox2.Items.Add("Not Equals")
                Case "Condition"
                    ComboBox2.Items.Add("Equals")
                Case Else
                    ComboBox2.Items.Add("Equals")
                    ComboBox2.Items.Add("Not Equals")
                    ComboBox2.Items.Add("Contains")
                    ComboBox2.Items.Add("Not Contains")
                    ComboBox2.Items.Add("Regex")
            End Select

            If ComboBox2.Items.Count > 0 Then
                ' Moving from no selection to index 0 also fires ComboBox2_SelectedIndexChanged.
                ' For Equals that handler runs LoadList as well, before the explicit call below.
                ComboBox2.SelectedIndex = 0
            End If

            ValuesCB.Items.Clear()
            ValuesCB.Text = ""
            ' Standard values name stored objects, so both left editor buttons are turned on to
            ' allow creating or opening one.
            ValuesCB.ButtonsLeft(0).Enabled = True
            ValuesCB.ButtonsLeft(1).Enabled = True

            LoadList()
        End If
        If RadioButton2.Checked = True Then
            ComboBox2.Items.Add("Equals")
            ComboBox2.Items.Add("Not Equals")
            ComboBox2.Items.Add(">")
            ComboBox2.Items.Add("=>")
            ComboBox2.Items.Add("<")
            ComboBox2.Items.Add("<=")
            ComboBox2.Items.Add("Contains")
            ComboBox2.Items.Add("Not Contains")
            ComboBox2.Items.Add("Regex")

            If ComboBox2.Items.Count > 0 Then
                ComboBox2.SelectedIndex = 0
            End If

            ValuesCB.Items.Clear()
            ValuesCB.Text = ""
            ' Variable values are typed freely and name no object, so the picker buttons are
            ' turned off and the list stays empty.
            ValuesCB.ButtonsLeft(0).Enabled = False
            ValuesCB.ButtonsLeft(1).Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Opens the edit dialog of the object a criterion refers to, then reloads the value list and
    ''' refreshes the grid rows that show that object. With tp 1 (the Edit button) the type and name
    ''' come from the selectors; with tp 2 (double-click) they come from the selected grid row.
    ''' </summary>
    Sub UpdateObject(ByVal tp As Integer) '1-add ,2-update


        Dim i As Integer
        i = get_selected_row()

        ' And binds tighter than Or, so this runs for tp 1 with a non-empty value, or for tp 2
        ' with a selected data row. For tp 1 no grid selection is required.
        If ValuesCB.Text <> "" And tp = 1 Or (tp = 2 And i > 0) Then
            Dim ValueStr As String = ""
            Dim ValueBol As Integer = 0
            Dim ValueNO As Integer = 0
            Dim ParameterText As String = ""
            Dim ObjectTypeName As String = ""
            If tp = 1 Then
                ValueStr = ValuesCB.Text
                ParameterText = ValuesCB.Text
                ValueBol = GetObjectTypeIDByName(ObjectTypeCB.Text)
                ObjectTypeName = ObjectTypeCB.Text
            ElseIf tp = 2 Then
                ValueStr = GridControl1(i, 5).CellValue
                ParameterText = GridControl1(i, 5).CellValue
                ValueBol = GetObjectTypeIDByName(GridControl1(i, 3).CellValue)
                ObjectTypeName = GridControl1(i, 3).CellValue
            End If


            ' Variable criteria and Regex patterns name no object, so there is no dialog to open.
            ' The Regex test reads the operator cell of row i, and with no selection i is 0, which
            ' is the header row.
            If RadioButton2.Checked = True Or GridControl1(i, 4).CellValue = "Regex" Then
                Exit Sub
            End If

            ValueNO = GetInfo.get_object_number_global(ParameterText, ValueBol)

            Select Case ObjectTypeName

                ' The four message-field types share the Objects dialog and are told apart by its
                ' third argument 1 to 4. These are not the type IDs: Destination is type 6 but
                ' passes 2.
                Case "Source"
                    Dim w As New Objects(ValueNO, True, 1)
                    w.ShowDialog(Me)
                Case "Destination"
                    Dim w As New Objects(ValueNO, True, 2)
                    w.ShowDialog(Me)
                Case "Subject"
                    Dim w As New Objects(ValueNO, True, 3)
                    w.ShowDialog(Me)
                Case "Message Body"
                    Dim w As New Objects(ValueNO, True, 4)
                    w.ShowDialog(Me)
                Case "Device"
                    Dim w As New Hosts(ValueNO, True)
                    w.ShowDialog(Me)
                Case "Service"
                    Dim w As New Services(ValueNO, True)
                    w.ShowDialog(Me)
                Case "Classification"
                    Dim w As New classifications(ValueNO, True)
                    w.ShowDialog(Me)
                Case "Time Frame"
                    Dim w As New TimeFrames(ValueNO, True)
                    w.ShowDialog(Me)
                Case "Incident"
                    ' An existing incident opens in IncidentProperties, which also receives its
                    ' classification name.
                    Dim w As New IncidentProperties(ValueNO, True, GetInfo.get_incident_classification_name(ValueNO))
                    w.ShowDialog(Me)
                Case "Problem"
                    Dim w As New Problems(ValueNO, True)
                    w.ShowDialog(Me)
                Case "Condition"
                    Dim w As New Conditions(ValueNO, True, ConditionMode)
                    w.ShowDialog(Me)
            End Select
            ' The dialog may have renamed the object, so the list is reloaded and the name is read
            ' back by number. Every grid row with the same type name and object number then shows
            ' the new name; for example, if rows 2 and 5 both use the renamed object, both are
            ' updated.
            LoadList()
            ValuesCB.Text = GetInfo.get_object_name_global(ValueNO, ValueBol)
            ' i is reused as the loop index here, because the selected row is no longer needed.
            For i = 1 To GridControl1.RowCount
                If GridControl1(i, 3).CellValue = ObjectTypeName And GridControl1(i, 5).Tag = ValueNO Then
                    GridControl1(i, 5).CellValue = ValuesCB.Text
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' A Regex value is a typed pattern, so the list is cleared and the picker turned off. Other
    ''' standard operators reload the object list. Variable criteria keep typed values whatever the
    ''' operator.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If RadioButton2.Checked = True Then
            ValuesCB.ButtonsLeft(0).Enabled = False
            ValuesCB.ButtonsLeft(1).Enabled = False
        ElseIf ComboBox2.Text = "Regex" Then
            ValuesCB.Items.Clear()
            ValuesCB.Text = ""
            ValuesCB.ButtonsLeft(0).Enabled = False
            ValuesCB.ButtonsLeft(1).Enabled = False
        Else
            ValuesCB.ButtonsLeft(0).Enabled = True
            ValuesCB.ButtonsLeft(1).Enabled = True
            LoadList()
        End If

    End Sub

    ''' <summary>
    ''' Lets through only backspace (character code 8) and digits. Setting Handled on any other key
    ''' stops the keystroke from reaching the box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 8 Then Return
        If Not (IsNumeric(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter as TextBox8_KeyPress.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 8 Then Return
        If Not (IsNumeric(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the condition in a fixed order: check the name, insert the record (which gives
    ''' ConditionNumber) or, for an edit, run the loop check before anything is written and then
    ''' update, and finally replace the criteria with the grid's rows.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim connection As New SqlConnection(connectionstring)
        Try

            Dim reader As SqlDataReader
            Dim cmd1 As SqlCommand
            Dim ObjectNumber As Integer = 0
            Dim i As Integer = 0
            Dim msg As New Notification
            ' A name is required before any database work starts.
            If TextBox1.Text = "" Then
                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Condition name is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If opendb(connection) = 1 Then

                Dim stype As Integer
                stype = ComboBox1.SelectedIndex

                ' Every condition with the typed name is read, in order to find a clash with
                ' another record.
                cmd1 = New SqlCommand("SELECT * FROM Conditions where name  =  @name", connection)
                cmd1.Parameters.AddWithValue("@name", TextBox1.Text)

                reader = cmd1.ExecuteReader
                While reader.Read = True
                    ' Column 0 is compared with ConditionNumber, so finding the record being
                    ' edited is not a clash, while any other record with the same name stops the
                    ' save. For a new condition ConditionNumber is 0, so any match stops it.
                    If reader(0) <> ConditionNumber Then
                        msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Condition name already exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                        reader.Close()
                        reader = Nothing
                        cmd1 = Nothing
                        closedb(connection)
                        connection = Nothing
                        Exit Sub
                    End If
                End While
                reader.Close()

                If UpdateData = False Then
                    ' The new record gets '0' for AssignedToIncident, timeframe and critical.
                    ' SCOPE_IDENTITY returns the identity created by this insert, and the criteria
                    ' rows below are written under it.
                    Using insertCmd As New SqlCommand("insert into Conditions (Name,Description,type,AssignedToIncident,timeframe,critical) VALUES ( @name, @description, @type, '0', '0', '0'); SELECT CAST(SCOPE_IDENTITY() AS int)", connection)
                        insertCmd.Parameters.AddWithValue("@name", TextBox1.Text)
                        insertCmd.Parameters.AddWithValue("@description", TextBox2.Text)
                        insertCmd.Parameters.AddWithValue("@type", stype)
                        ConditionNumber = CInt(insertCmd.ExecuteScalar())
                    End Using
                End If
                ' For an edit, every row that refers to another condition is checked before the
                ' record is changed, so a rejected save leaves the database as it was.
                If UpdateData = True Then
                    'check loop condition
                    Dim updateData2 As Boolean

                    ' updateData2 makes BuildAllConditions run once, on the first row that refers
                    ' to a condition, and only when such a row exists. A failure there aborts the
                    ' save.
                    updateData2 = False
                    For i = 1 To GridControl1.RowCount
                        If GridControl1(i, 3).CellValue = "Condition" Then
                            If updateData2 = False Then
                                updateData2 = True
                                Try
                                    RuleEvaluator.RuleEvaluator.Instance.BuildAllConditions()
                                Catch
                                    msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Condition check error", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                                    closedb(connection)
                                    Exit Sub
                                End Try
                            End If
                            Dim conditionId As Integer
                            Try
                                ' A Condition row's column 5 tag holds the referenced condition's
                                ' number. A true result from TestConditionsCyclic for this pair,
                                ' or an exception while testing, aborts the save.
                                conditionId = CType(GridControl1.Item(i, 5).Tag, Integer)
                                If (RuleEvaluator.RuleEvaluator.Instance.TestConditionsCyclic(ConditionNumber, conditionId)) Then
                                    msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Condition loop error", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                                    closedb(connection)
                                    Exit Sub
                                End If
                            Catch
                                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Condition check error", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                                closedb(connection)
                                Exit Sub
                            End Try
                        End If
                    Next


                    Using updateCmd As New SqlCommand("update Conditions set name = @name, Description = @description, type = @type where number= @number", connection)
                        updateCmd.Parameters.AddWithValue("@name", TextBox1.Text)
                        updateCmd.Parameters.AddWithValue("@description", TextBox2.Text)
                        updateCmd.Parameters.AddWithValue("@type", stype)
                        updateCmd.Parameters.AddWithValue("@number", ConditionNumber)
                        updateCmd.ExecuteNonQuery()
                    End Using
                    ' All old criteria are deleted and the loop below writes the grid back, so
                    ' rows edited, added or removed in the grid all take effect. The column 1
                    ' numbers are not reused.
                    ExecuteSQLStmt("delete from Conditions_Array where CCNumber  = " & ConditionNumber)
                End If

                ' This runs for both new and edited conditions. A variable row (column 2 tag 12)
                ' is saved with type 12, because its column 3 tag, set by AddNewRow from a
                ' parameter name, may be 0. Other rows save the column 3 tag. The object is the
                ' column 5 tag (an object or parameter number, 0 for Regex), and the value is the
                ' displayed text.
                For i = 1 To GridControl1.RowCount
                    Using arrayCmd As New SqlCommand("insert into Conditions_Array (CCNumber,type,object,operator,value) VALUES ( @ccnumber, @type, @object, @operator, @value)", connection)
                        arrayCmd.Parameters.AddWithValue("@ccnumber", ConditionNumber)
                        If GridControl1(i, 2).Tag = 12 Then 'Variable
                            arrayCmd.Parameters.AddWithValue("@type", 12)
                        Else
                            arrayCmd.Parameters.AddWithValue("@type", Convert.ToString(GridControl1(i, 3).Tag))
                        End If
                        arrayCmd.Parameters.AddWithValue("@object", Convert.ToString(GridControl1(i, 5).Tag))
                        arrayCmd.Parameters.AddWithValue("@operator", Convert.ToString(GridControl1(i, 4).Tag))
                        arrayCmd.Parameters.AddWithValue("@value", Convert.ToString(GridControl1(i, 5).CellValue))
                        arrayCmd.ExecuteNonQuery()
                    End Using
                Next i

                ' NewObjectName is shared with the caller: a parent dialog that opened this one
                ' through its New button selects this name after OK.
                NewObjectName = TextBox1.Text
                LoadConditions(Me)

                ' The OK result is what ValuesCB_EditorButtonClick in a parent dialog waits for
                ' before it reloads its list.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If


            ' This is also reached when opendb fails, and after Close on success.
            reader = Nothing
            cmd1 = Nothing
            closedb(connection)
            connection = Nothing

        Catch
            ' Errors are logged and shown to the user; the dialog stays open.
            writelog(2, "Unable to save Condition " + Err.Description)
            closedb(connection)
            Dim errMsg As New Notification
            errMsg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save Condition", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
        End Try
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' The New button opens a blank dialog for the current object type. On OK the value list is
    ''' reloaded and, if the dialog left a name in NewObjectName, that name is selected. The Edit
    ''' button opens the chosen object through UpdateObject(1).
    ''' </summary>
    Private Sub ValuesCB_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles ValuesCB.EditorButtonClick
        Dim drs As Windows.Forms.DialogResult

        If e.Button.Key = "New" Then
            ' Cleared so that a name left by an earlier dialog is not selected when this one sets
            ' none.
            NewObjectName = ""
            Dim ParentText As String = ValuesCB.Text
            Dim ParentType As Integer = 0
            Dim ParentNumber As Integer = 0
            ' These type numbers are the same as in GetObjectTypeIDByName.
            Select Case ObjectTypeCB.Text
                Case "Subject"
                    ParentType = 2
                Case "Destination"
                    ParentType = 6
                Case "Source"
                    ParentType = 1
                Case "Message Body"
                    ParentType = 3
                Case "Device"
                    ParentType = 7
                Case "Classification"
                    ParentType = 8
                Case "Service"
                    ParentType = 9
                Case "Problem"
                    ParentType = 10
                Case "Condition"
                    ParentType = 11
                Case "Variable"
                    ParentType = 12
                Case "Incident"
                    ParentType = 13
                Case "Time Frame"
                    ParentType = 14
            End Select

            ParentNumber = GetInfo.get_object_number_global(ValuesCB.Text, ParentType)

            Select Case ObjectTypeCB.Text

                Case "Source"
                    Dim w As New Objects(0, False, 1)
                    drs = w.ShowDialog(Me)
                Case "Destination"
                    Dim w As New Objects(0, False, 2)
                    drs = w.ShowDialog(Me)
                Case "Subject"
                    Dim w As New Objects(0, False, 3)
                    drs = w.ShowDialog(Me)
                Case "Message Body"
                    Dim w As New Objects(0, False, 4)
                    drs = w.ShowDialog(Me)
                Case "Device"
                    Dim w As New Hosts(0, False)
                    drs = w.ShowDialog(Me)
                Case "Service"
                    Dim w As New Services(0, False)
                    drs = w.ShowDialog(Me)
                Case "Classification"
                    Dim w As New classifications(0, False)
                    drs = w.ShowDialog(Me)
                Case "Incident"
                    ' A new incident opens the incidents form, while editing one in UpdateObject
                    ' uses IncidentProperties.
                    Dim w As New incidents(0, False)
                    drs = w.ShowDialog(Me)
                Case "Problem"
                    Dim w As New Problems(0, False)
                    drs = w.ShowDialog(Me)
                Case "Condition"
                    ' A nested condition is created in the same mode as this one.
                    Dim w As New Conditions(0, False, ConditionMode)
                    drs = w.ShowDialog(Me)
                Case "Time Frame"
                    Dim w As New TimeFrames(0, False)
                    drs = w.ShowDialog(Me)
            End Select
            ' drs keeps its default None when no case matched, so nothing is reloaded.
            If drs = Windows.Forms.DialogResult.OK Then
                LoadList()
                If NewObjectName <> "" Then
                    ValuesCB.Text = NewObjectName
                End If

            End If
        End If
        If e.Button.Key = "Edit" Then
            UpdateObject(1)
        End If
    End Sub

    Private Sub AddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click
        Try

            Dim msg As New Notification

            If ValuesCB.Text = "" Then
                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Value is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            ' Type, operator and value are taken as the texts shown in the selectors. AddNewRow
            ' resolves them to IDs.
            AddNewRow(ObjectTypeCB.Text, ComboBox2.Text, ValuesCB.Text)


        Catch
            writelog(2, "Unable to add condition criterion " + Err.Description)
            Dim errMsg As New Notification
            errMsg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to add criterion", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)

        End Try


    End Sub
    ''' <summary>
    ''' Appends one criterion at the end of the grid. It refuses a row whose type, operator and
    ''' value text all match an existing row. For standard criteria other than Regex, it also
    ''' refuses a value name that does not resolve to an object. For example, adding Source / Equals
    ''' / a name already listed with Equals is refused, but the same name with Not Equals is added.
    ''' </summary>
    Sub AddNewRow(ByVal ObjectTypeName As String, ByVal OperatorName As String, ByVal ValueText As String)
        Dim msg As New Notification
        Dim i As Integer
        Dim ValueID As Integer = 0
        Dim TypeID As Integer = 0
        For i = 1 To GridControl1.RowCount
            If GridControl1(i, 3).CellValue = ObjectTypeName AndAlso GridControl1(i, 5).CellValue = ValueText AndAlso OperatorName = GridControl1(i, 4).CellValue Then
                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "The object is already included in the list", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
        Next
        If RadioButton1.Checked = True Then
            TypeID = GetObjectTypeIDByName(ObjectTypeName)
            If OperatorName <> "Regex" Then ValueID = GetInfo.get_object_number_global(ValueText, TypeID)
            ' A standard value other than a Regex pattern must name an existing object; a result
            ' of 0 means the name was not found.
            If ValueID = 0 AndAlso OperatorName <> "Regex" Then
                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Object does not exist", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
        End If
        ' The new row goes after the last row, unlike LoadTable, which inserts at the top.
        Dim r As Integer = GridControl1.RowCount + 1
        GridControl1.Rows.InsertRange(r, 1)
        GridControl1.RowHeights(r) = 25
        For j As Integer = 1 To GridControl1.ColCount
            GridControl1(r, j).Enabled = False
            GridControl1(r, j).Font.Facename = "Arial"
            GridControl1(r, j).Font.Size = 9
            GridControl1(r, j).VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Next
        If RadioButton1.Checked = True Then
            ' The column 5 tag takes the object number, or 0 for a Regex pattern.
            GridControl1(r, 5).Tag = ValueID
        End If
        If RadioButton2.Checked = True Then
            ' Type 12 gives the variable icon. The column 5 tag is the parameter number found from
            ' the name chosen in ObjectTypeCB.
            TypeID = 12
            GridControl1(r, 5).Tag = GetInfo.get_parameter_number(ObjectTypeName)
        End If
        ' 0 marks a row not yet saved. Column 1 is not written back by OKBtn_Click.
        GridControl1(r, 1).CellValue = 0
        GridControl1(r, 2).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image
        GridControl1(r, 2).CellValue = GetObjectTypeImage(TypeID)
        GridControl1(r, 2).Tag = TypeID
        GridControl1(r, 3).CellValue = ObjectTypeName
        ' For a variable row the name is a parameter name, so this tag can be 0. That is why
        ' OKBtn_Click checks the column 2 tag first.
        GridControl1(r, 3).Tag = GetObjectTypeIDByName(ObjectTypeName)
        GridControl1(r, 4).CellValue = OperatorName
        ' Operator IDs come from the name, for example Regex gives 9, which is the value LoadTable
        ' tests for.
        GridControl1(r, 4).Tag = GetOperatorIDByName(OperatorName)
        GridControl1(r, 5).CellValue = ValueText

    End Sub

    Private Sub GridControl1_CellDoubleClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellDoubleClick

        ' A double-click opens the object of the selected row through UpdateObject(2).
        UpdateObject(2)
    End Sub

    ''' <summary>
    ''' Copies a clicked data row back into the selectors so it can be changed and saved with
    ''' Update. The radio button is set first because its handler refills ObjectTypeCB; setting the
    ''' texts afterwards then selects the row's type, operator and value. A click on row 0 (the
    ''' header) turns both buttons off.
    ''' </summary>
    Private Sub GridControl1_CellClick(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellClick
        If e.RowIndex > 0 Then
            UpdateBtn.Enabled = True
            RemoveBtn.Enabled = True
            If GridControl1(e.RowIndex, 2).Tag = 12 Then 'variable
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
            End If
            ObjectTypeCB.Text = GridControl1(e.RowIndex, 3).CellValue
            ComboBox2.Text = GridControl1(e.RowIndex, 4).CellValue
            ValuesCB.Text = GridControl1(e.RowIndex, 5).CellValue
        Else
            UpdateBtn.Enabled = False
            RemoveBtn.Enabled = False
        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Only the button that became checked reloads the type list, so a switch between the two
        ' buttons loads the list once rather than twice.
        If RadioButton1.Checked = True Then

            LoadStandardObjectType()
        End If

    End Sub


    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then

            LoadVariableObjectType()
        End If

    End Sub

    ''' <summary>
    ''' Fills ObjectTypeCB with the standard types. Mode 1 or the free edition gets five types;
    ''' otherwise there are eleven. Selecting index 0 fires the type handler, which reloads the
    ''' operators and values.
    ''' </summary>
    Sub LoadStandardObjectType()
        ObjectTypeCB.Items.Clear()

        If ConditionMode = 1 Or brilaVikFreeEdition = True Then

            ObjectTypeCB.Items.Add("Condition")
            ObjectTypeCB.Items.Add("Destination")
            ObjectTypeCB.Items.Add("Message Body")
            ObjectTypeCB.Items.Add("Source")
            ObjectTypeCB.Items.Add("Subject")
        Else
            ObjectTypeCB.Items.Add("Classification")
            ObjectTypeCB.Items.Add("Condition")
            ObjectTypeCB.Items.Add("Destination")
            ObjectTypeCB.Items.Add("Device")
            ObjectTypeCB.Items.Add("Incident")
            ObjectTypeCB.Items.Add("Message Body")
            ObjectTypeCB.Items.Add("Problem")
            ObjectTypeCB.Items.Add("Service")
            ObjectTypeCB.Items.Add("Source")
            ObjectTypeCB.Items.Add("Subject")
            ObjectTypeCB.Items.Add("Time Frame")
        End If

        ObjectTypeCB.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Fills ObjectTypeCB with the names of the global parameters, in the order the query returns
    ''' them. When the table is empty nothing is selected, and the operator list keeps its previous
    ''' items.
    ''' </summary>
    Sub LoadVariableObjectType()
        ObjectTypeCB.Items.Clear()
        Using connection As New SqlConnection(connectionstring)
            connection.Open()
            Using com As New SqlCommand("SELECT Name FROM TBL_Global_Parameters", connection)
                Using reader As SqlDataReader = com.ExecuteReader()
                    While reader.Read
                        ObjectTypeCB.Items.Add(reader("Name"))
                    End While

                End Using
            End Using
        End Using


        If ObjectTypeCB.Items.Count > 0 Then
            ObjectTypeCB.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Turns a stored type ID into its display name, as the reverse of GetObjectTypeIDByName. IDs 1
    ''' to 3 and 6 to 14 are mapped; any other ID returns Nothing.
    ''' </summary>
    Function GetObjectTypeName(ByVal TypeID As Integer) As String
        Select Case TypeID
            Case 2
                Return ("Subject")
            Case 6
                Return ("Destination")
            Case 1
                Return ("Source")
            Case 3
                Return ("Message Body")
            Case 7
                Return ("Device")
            Case 8
                Return ("Classification")
            Case 9
                Return ("Service")
            Case 10
                Return ("Problem")
            Case 11
                Return ("Condition")
            Case 12
                Return ("Variable")
            Case 13
                Return ("Incident")
            Case 14
                Return ("Time Frame")
        End Select

    End Function

    ''' <summary>
    ''' Any name not listed returns 0, and that includes parameter names used as variable types.
    ''' </summary>
    Function GetObjectTypeIDByName(ByVal ObjectTypeName As String) As Integer
        Select Case ObjectTypeName
            Case "Subject"
                Return 2
            Case "Destination"
                Return 6
            Case "Source"
                Return 1
            Case "Message Body"
                Return 3
            Case "Device"
                Return 7
            Case "Classification"
                Return 8
            Case "Service"
                Return 9
            Case "Problem"
                Return 10
            Case "Condition"
                Return 11
            Case "Variable"
                Return 12
            Case "Incident"
                Return 13
            Case "Time Frame"
                Return 14
        End Select

    End Function

    ''' <summary>
    ''' Gives the grid icon for a type ID. An unmapped ID returns Nothing and the cell shows no
    ''' image.
    ''' </summary>
    Function GetObjectTypeImage(ByVal TypeID As Integer) As Bitmap
        Select Case TypeID
            Case 2
                Return My.Resources.header_mail_24.ToBitmap
            Case 6
                Return My.Resources.mail_box_next_24.ToBitmap
            Case 1
                Return My.Resources.mail_box_back_24.ToBitmap
            Case 3
                Return My.Resources.mail_body_24.ToBitmap
            Case 7
                Return My.Resources.server_24.ToBitmap
            Case 8
                Return My.Resources.attributes_24.ToBitmap
            Case 9
                Return My.Resources.process_24.ToBitmap
            Case 10
                Return My.Resources.fix_24.ToBitmap
            Case 11
                Return My.Resources.maths_24.ToBitmap
            Case 12
                Return My.Resources.activex_24.ToBitmap
            Case 13
                Return My.Resources.loop_cut_24.ToBitmap
            Case 14
                Return My.Resources.filed_clock_24.ToBitmap

        End Select

    End Function


    ''' <summary>
    ''' Turns a stored operator ID 1 to 9 into its name, as the reverse of GetOperatorIDByName. Any
    ''' other ID returns Nothing.
    ''' </summary>
    Function GetOperatorName(ByVal OperatorID As Integer) As String
        Select Case OperatorID
            Case 1
                Return ("Equals")
            Case 2
                Return ("Not Equals")
            Case 3
                Return (">")
            Case 4
                Return ("=>")
            Case 5
                Return ("<")
            Case 6
                Return ("<=")
            Case 7
                Return ("Contains")
            Case 8
                Return ("Not Contains")
            Case 9
                Return ("Regex")
        End Select

    End Function

    ''' <summary>
    ''' Any name not listed returns 0.
    ''' </summary>
    Function GetOperatorIDByName(ByVal OperatorName As String) As Integer
        Select Case OperatorName
            Case "Equals"
                Return (1)
            Case "Not Equals"
                Return (2)
            Case ">"
                Return (3)
            Case "=>"
                Return (4)
            Case "<"
                Return (5)
            Case "<="
                Return (6)
            Case "Contains"
                Return (7)
            Case "Not Contains"
                Return (8)
            Case "Regex"
                Return (9)
        End Select

    End Function

    Private Sub RemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtn.Click
        Dim conditionid As Integer

        conditionid = get_selected_row()
        If conditionid > 0 Then
            ' With the same start and end row, exactly the selected row is removed. The deletion
            ' reaches the database only when OK rewrites all criteria.
            GridControl1.Rows.RemoveRange(conditionid, conditionid)
        End If

        RemoveBtn.Enabled = False
        UpdateBtn.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns the row of the first selected range. The row is taken from the range's string form
    ''' minus its first character and converted to Integer implicitly. An empty selection, or any
    ''' exception including text that does not convert, gives 0, which callers treat as no row.
    ''' </summary>
    Function get_selected_row() As Integer
        Dim r As Syncfusion.Windows.Forms.Grid.GridRangeInfo
        Dim rs As Syncfusion.Windows.Forms.Grid.GridRangeInfoList

        Try
            GridControl1.Selections.GetSelectedRanges(rs, True)

            For Each r In rs

                Return (Mid(r.ToString, 2, Len(r.ToString)))
            Next
        Catch

        End Try
        Return (0)
    End Function

    ''' <summary>
    ''' Checks that a value is present, then rewrites the selected row from the selectors.
    ''' </summary>
    Private Sub UpdateBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateBtn.Click
        Dim msg As New Notification

        If ValuesCB.Text = "" Then
            msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Value is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Exit Sub
        End If
        If RadioButton1.Checked = True Then
            UpdateRow(get_selected_row, 0, ObjectTypeCB.Text, ComboBox2.Text, ValuesCB.Text)
        End If
        If RadioButton2.Checked = True Then
            UpdateRow(get_selected_row, 1, ObjectTypeCB.Text, ComboBox2.Text, ValuesCB.Text)
        End If

    End Sub
    ''' <summary>
    ''' Rewrites an existing row in place from the selectors. ValueID holds the type ID here, either
    ''' from the type name or 12 for variables, and sets the icon and both type tags. The column 5
    ''' tag gets the object number or the parameter number. No duplicate or existence check is made
    ''' here.
    ''' </summary>
    Sub UpdateRow(ByVal RowIndex As Integer, ByVal TypeID As Integer, ByVal ObjectTypeName As String, ByVal OperatorName As String, ByVal ValueText As String)
        Dim ValueID As Integer
        If (RadioButton1.Checked) Then
            ValueID = GetObjectTypeIDByName(ObjectTypeName)
            GridControl1(RowIndex, 5).Tag = GetInfo.get_object_number_global(ValueText, ValueID)
        End If
        If RadioButton2.Checked = True Then
            ValueID = 12
            GridControl1(RowIndex, 5).Tag = GetInfo.get_parameter_number(ObjectTypeName)
        End If


        GridControl1(RowIndex, 2).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image
        GridControl1(RowIndex, 2).CellValue = GetObjectTypeImage(ValueID)
        GridControl1(RowIndex, 2).Tag = ValueID
        GridControl1(RowIndex, 3).CellValue = ObjectTypeName
        GridControl1(RowIndex, 3).Tag = ValueID
        GridControl1(RowIndex, 4).CellValue = OperatorName
        GridControl1(RowIndex, 4).Tag = GetOperatorIDByName(OperatorName)
        GridControl1(RowIndex, 5).CellValue = ValueText

    End Sub

    ''' <summary>
    ''' AddBtn and the second left editor button follow whether the value is non-blank. Trim makes
    ''' text of only spaces count as blank.
    ''' </summary>
    Private Sub ValuesCB_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValuesCB.ValueChanged
        If Trim(ValuesCB.Text) = "" Then
            ValuesCB.ButtonsLeft(1).Enabled = False
            AddBtn.Enabled = False
        Else
            ValuesCB.ButtonsLeft(1).Enabled = True
            AddBtn.Enabled = True
        End If
    End Sub

    Private Sub GridControl1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridControl1.Leave
        ' When the grid loses focus, Update stays enabled only if a row is still selected.
        If get_selected_row() = 0 Then
            UpdateBtn.Enabled = False
        Else
            UpdateBtn.Enabled = True
        End If
    End Sub


End Class
