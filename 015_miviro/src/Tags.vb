Imports Telerik.WinControls.Primitives
Imports System.CodeDom.Compiler
Imports System.Runtime.InteropServices
Imports System.Reflection


Imports Syncfusion.Windows.Forms.Edit
Imports Syncfusion.Windows.Forms.Edit.Implementation
Imports Syncfusion.Windows.Forms.Edit.Implementation.Config
Imports Syncfusion.Windows.Forms.Edit.Implementation.Parser
Imports Syncfusion.Windows.Forms.Edit.Enums

''' <summary>
''' A dialog that edits one tag: its name and description, its list of trigger rows, and its code
''' template with test inputs. Tag fields are stored in the parameters table and trigger rows in
''' TBL_Parameters_Sources.
''' </summary>
Public Class Tags
    ''' <summary>
    ''' When True, the load reads the existing row for TagNumber and OK runs UPDATE statements. When
    ''' False, OK inserts a new row and adopts the number returned for it.
    ''' </summary>
    Dim UpdateData As Boolean

    ''' <summary>
    ''' pnumber key of the tag being edited. It is 0 for a new tag until the insert in OKBtn_Click
    ''' assigns it. LoadTable, the update statements and the trigger rows are all keyed on it.
    ''' </summary>
    Dim TagNumber As Integer

    Private m_oCompilerErrors As New System.CodeDom.Compiler.CompilerErrorCollection

    Public Property CompilerErrors() As System.CodeDom.Compiler.CompilerErrorCollection
        Get
            Return m_oCompilerErrors
        End Get
        Set(ByVal value As System.CodeDom.Compiler.CompilerErrorCollection)
            m_oCompilerErrors = value
        End Set
    End Property

    ''' <summary>
    ''' With both arguments left at their defaults the dialog opens for a new tag. The gradient
    ''' colours come from the shared Public_Subs settings so this form matches the others.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TagNumber = RecordNumber
        Me.UpdateData = UpdateData

        BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal

        ' White is the unchecked look. CheckBox2_CheckedChanged switches between White and
        ' Gainsboro as the one-time option is toggled.
        GridControl1.Properties.BackgroundColor = System.Drawing.Color.White

    End Sub



    ''' <summary>
    ''' LoadGrid must run before both the record read and LoadTable, because LoadTable writes into
    ''' columns 1 to 5 that LoadGrid defines and sizes. LoadTable opens its own connection, so
    ''' trigger rows load even when opendb does not return 1.
    ''' </summary>
    Private Sub Tags_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim command3 As SqlClient.SqlCommand
        Dim reader3 As SqlClient.SqlDataReader
        ' VB.NET is only the default; an edited tag overwrites it with its stored Language further
        ' down.
        UltraComboEditor1.Text = "VB.NET"
        ' These three values are shared outside this class. They are cleared on load, after a save
        ' and on cancel, so one tag's values never carry into the next dialog.
        pvaluedown = ""
        pvalueup = ""
        pvaluewarning = ""


        LoadGrid()


        If opendb(connection) = 1 Then

            If UpdateData Then
                Try
                    ' modetp is 1 while stored values are copied into the controls and is put back
                    ' to 0 after the last field is read.
                    modetp = 1
                    command3 = New SqlClient.SqlCommand("SELECT * FROM parameters where pnumber = " & TagNumber, connection)
                    reader3 = command3.ExecuteReader()
                    If reader3.Read Then
                        ' The CreateIncident column carries the tag's order number. OKBtn_Click
                        ' writes TagOrder back into the same column on update.
                        TagOrder = reader3("CreateIncident")
                        TextBox1.Text = reader3("name")
                        TextBox3.Text = reader3("description")
                        pvaluedown = reader3("pdownvalue")
                        pvalueup = reader3("pupvalue")
                        pvaluewarning = reader3("pwarningvalue")
                        ' onumber 1 is the one-time option. It is shown by ticking CheckBox2 and
                        ' greying out the trigger grid, and OKBtn_Click then accepts an empty
                        ' trigger list.
                        If reader3("onumber") = 1 Then
                            CheckBox2.Checked = True
                            GridControl1.Enabled = False
                            GridControl1.Properties.BackgroundColor = Color.Gainsboro

                            GridControl1.TableStyle.BackColor = Color.Gainsboro
                        End If

                        codeEditor.Text = reader3("Template")

                        TextBox2.Text = reader3("TestSubject")
                        TextBox4.Text = reader3("TestMessage")
                        ' Status holds the saved code validity, where 1 means the code failed its
                        ' checks. OKBtn_Click recomputes it before writing it back.
                        CodeValidity = reader3("Status")
                        UltraComboEditor1.Text = reader3("Language")
                        modetp = 0
                    End If
                    reader3.Close()
                Catch ex As Exception
                    ' A read failure is only logged. The dialog stays open with whatever fields
                    ' were filled before the exception.
                    writelog(2, "Unable to open tags for updates " & Err.Description)
                End Try
            End If
        End If
        ' The pickers default to Source objects with the Equals operator.
        ObjectTypeCB.Text = "Source"
        ComboBox2.Text = "Equals"
        LoadTable()
        reader3 = Nothing
        command3 = Nothing
        closedb(connection)
        connection = Nothing
    End Sub
    ''' <summary>
    ''' Lays out five visible data columns. Column 1 holds the hidden stored Number. Column 2 shows
    ''' the type icon and column 3 the type name, and both carry the type id in their Tag. Column 4
    ''' shows the operator. Column 5 shows the object name and carries the object number in its Tag.
    ''' Setting RowCount to 0 discards any rows already in the grid.
    ''' </summary>
    Public Sub LoadGrid()
        GridControl1.BeginUpdate()
        GridControl1.ColCount = 5
        GridControl1.RowCount = 0
        GridControl1.Cols.HeaderCount = -1

        GridControl1.Model.Cols.Hidden(0) = True

        GridControl1.ListBoxSelectionMode = SelectionMode.One

        GridControl1.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled

        GridControl1(0, 1).Text = "Number"
        GridControl1(0, 1).Clickable = False
        GridControl1(0, 1).Enabled = False

        ' Zero width plus Hidden keeps the stored Number in each row without showing it.
        GridControl1.ColWidths.Item(1) = 0
        GridControl1.Model.Cols.Hidden(1) = True

        GridControl1(0, 2).Text = "Type"
        GridControl1(0, 2).Clickable = False
        GridControl1(0, 2).Enabled = False


        GridControl1.ColWidths.Item(2) = 40

        GridControl1(0, 3).Text = "Object"
        GridControl1(0, 3).Clickable = False
        GridControl1(0, 3).Enabled = False

        GridControl1.ColWidths.Item(3) = 120

        GridControl1(0, 4).Text = "Operator"
        GridControl1(0, 4).Clickable = False
        GridControl1(0, 4).Enabled = False

        GridControl1.ColWidths.Item(4) = 120


        GridControl1(0, 5).Text = "Value"
        GridControl1(0, 5).Clickable = True
        GridControl1(0, 5).Enabled = False

        ' The Value column takes whatever width is left after the fixed columns, which total 40 +
        ' 120 + 120 = 280. For example, a grid 600 wide gives Value a width of 320.
        GridControl1.ColWidths.Item(5) = GridControl1.Width - 280


        GridControl1.EndUpdate()
    End Sub
    ''' <summary>
    ''' Reads every TBL_Parameters_Sources row for TagNumber and turns each into a grid row. The
    ''' type, operator and object name are resolved from the stored numbers. The object number is
    ''' kept in the Value cell's Tag, and that Tag is what OKBtn_Click saves back.
    ''' </summary>
    Public Sub LoadTable()
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)

                Using command As New SqlClient.SqlCommand("SELECT * FROM TBL_Parameters_Sources where pnumber= " & TagNumber, connection)

                    connection.Open()

                    Using reader As SqlClient.SqlDataReader = command.ExecuteReader()

                        While reader.Read()
                            ' Each row is inserted at position 1, which pushes earlier rows down.
                            ' Reader rows A, B, C therefore show as C, B, A.
                            GridControl1.Rows.InsertRange(1, 1)
                            GridControl1.RowHeights.Item(1) = 25

                            Dim Ix As Integer
                            For Ix = 1 To GridControl1.ColCount
                                GridControl1(1, Ix).Enabled = False
                                GridControl1(1, Ix).Font.Facename = "Arial"
                                GridControl1(1, Ix).Font.Size = 9
                                GridControl1(1, Ix).VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
                            Next


                            GridControl1(1, 1).CellValue = reader("Number")


                            Dim TypeID As Integer
                            ' otype 0 marks a plain object, whose type is looked up from its
                            ' number. Any other value is treated as a condition with type id 11.
                            ' This mirrors OKBtn_Click, which writes otype 1 only for rows typed
                            ' "Condition".
                            If reader("otype") = 0 Then
                                TypeID = GetInfo.get_object_type(reader("Snumber"))
                            Else
                                TypeID = 11
                            End If

                            GridControl1(1, 2).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image
                            GridControl1(1, 2).CellValue = GetObjectTypeImage(TypeID)
                            GridControl1(1, 2).Tag = TypeID

                            GridControl1(1, 3).CellValue = GetObjectTypeName(TypeID)
                            GridControl1(1, 3).Tag = TypeID

                            ' Part stores the operator id, where 0 means Equals and 1 means
                            ' Contains, as mapped by GetOperatorName.
                            GridControl1(1, 4).CellValue = GetOperatorName(reader("Part"))
                            GridControl1(1, 5).CellValue = GetInfo.get_object_name_global(reader("Snumber"), TypeID)
                            ' The visible name is used for display and for duplicate checks. The
                            ' number in Tag is what identifies the object when saving and when
                            ' refreshing names after an edit.
                            GridControl1(1, 5).Tag = reader("Snumber")
                        End While

                    End Using

                End Using


            End Using

        Catch ex As Exception
            ' OK rewrites the whole trigger table from the grid. Disabling it prevents a partly
            ' loaded list from being saved over the stored triggers.
            writelog(2, "Unable to load conditions list table " & Err.Description)
            OKBtn.Enabled = False
        End Try

    End Sub
    ''' <summary>
    ''' Conditions only offer Equals; every other type offers Contains and Equals. The operator is
    ''' reset to Equals and the value list is rebuilt for the newly chosen type.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjectTypeCB.SelectedIndexChanged
        ComboBox2.Items.Clear()
        If ObjectTypeCB.Text = "Condition" Then

            ComboBox2.Items.Add("Equals")


        Else

            ComboBox2.Items.Add("Contains")
            ComboBox2.Items.Add("Equals")

        End If
        ComboBox2.Text = "Equals"
        LoadList()
    End Sub
    ''' <summary>
    ''' Fills ValuesCB with the names available for the chosen type. The four object types are read
    ''' from objects by their otype: Source 1, Destination 6, Subject 2, Message Body 3. Condition
    ''' reads the Conditions table instead. The first entry is then selected.
    ''' </summary>
    Public Sub LoadList()
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim command3 As SqlClient.SqlCommand
        Dim reader3 As SqlClient.SqlDataReader
        Dim ktype As Integer
        Dim Statement As String = ""

        ValuesCB.Items.Clear()
        ValuesCB.Text = ""

        If opendb(connection) = 1 Then

            ' ktype also tells the read loop below whether the filtering for conditions applies.
            Select Case ObjectTypeCB.Text
                Case "Source"
                    ktype = 1
                    Statement = "SELECT tname FROM objects where otype = " & ktype & " order by tname"
                Case "Destination"
                    ktype = 6
                    Statement = "SELECT tname FROM objects where otype = " & ktype & " order by tname"
                Case "Subject"
                    ktype = 2
                    Statement = "SELECT tname FROM objects where otype = " & ktype & " order by tname"
                Case "Message Body"
                    ktype = 3
                    Statement = "SELECT tname FROM objects where otype = " & ktype & " order by tname"
                Case "Condition"
                    ktype = 11
                    Statement = "SELECT  name  , Number FROM Conditions order by name"
            End Select
            command3 = New SqlClient.SqlCommand(Statement, connection)

            reader3 = command3.ExecuteReader()

            While reader3.Read
                If ktype = 11 Then
                    ' A condition is offered only when Complex_Condition returns 0 for its Number.
                    ' All other rows are added without a check.
                    If Complex_Condition(reader3("Number"), 0) = 0 Then
                        ValuesCB.Items.Add(reader3(0))
                    End If
                Else
                    ValuesCB.Items.Add(reader3(0))
                End If

            End While
            reader3.Close()
            ' An empty list leaves ValuesCB.Text blank, which AddBtn_Click and UpdateBtn_Click
            ' then reject as a missing value.
            If ValuesCB.Items.Count > 0 Then
                ValuesCB.SelectedIndex = 0
            End If

        End If
        reader3 = Nothing
        command3 = Nothing
        closedb(connection)
        connection = Nothing

    End Sub

    ''' <summary>
    ''' A blank value is rejected with a dialog. Any exception raised while adding the row is
    ''' swallowed without a message.
    ''' </summary>
    Private Sub AddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click
        Try
            Dim UserNotification As New Notification
            If ValuesCB.Text = "" Then
                UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Value is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            AddNewRow(ObjectTypeCB.Text, ComboBox2.Text, ValuesCB.Text)


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Appends a trigger row built from the picker texts. A row is refused only when its type name,
    ''' operator and value all match an existing row. For example, if Source/Equals/X exists, adding
    ''' Source/Contains/X succeeds but adding Source/Equals/X again shows the error. Unlike
    ''' LoadTable, new rows go at the end.
    ''' </summary>
    Public Sub AddNewRow(ByVal ObjectTypeName As String, ByVal OperatorName As String, ByVal ValueText As String)
        Dim UserNotification As New Notification
        Dim TypeID As Integer

        For rx As Integer = 1 To GridControl1.RowCount
            If GridControl1(rx, 3).CellValue = ObjectTypeName AndAlso GridControl1(rx, 5).CellValue = ValueText AndAlso OperatorName = GridControl1(rx, 4).CellValue Then
                UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "The object is already included in the list", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
        Next
        ' With three rows the new row becomes row 4.
        Dim Newrow As Integer = GridControl1.RowCount + 1
        GridControl1.Rows.InsertRange(Newrow, 1)

        GridControl1.RowHeights.Item(Newrow) = 25

        For Ix As Integer = 1 To GridControl1.ColCount
            GridControl1(Newrow, Ix).Enabled = False
            GridControl1(Newrow, Ix).Font.Facename = "Arial"
            GridControl1(Newrow, Ix).Font.Size = 9
            GridControl1(Newrow, Ix).VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Next

        TypeID = GetObjectTypeIDByName(ObjectTypeName)
        ' A new row has no stored Number yet. OKBtn_Click does not read column 1 when saving.
        GridControl1(Newrow, 1).CellValue = 0


        GridControl1(Newrow, 2).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image
        GridControl1(Newrow, 2).CellValue = GetObjectTypeImage(TypeID)
        GridControl1(Newrow, 2).Tag = TypeID

        GridControl1(Newrow, 3).CellValue = ObjectTypeName
        GridControl1(Newrow, 3).Tag = TypeID

        GridControl1(Newrow, 4).CellValue = OperatorName
        GridControl1(Newrow, 4).Tag = GetOperatorIDByName(OperatorName)

        GridControl1(Newrow, 5).CellValue = ValueText
        ' The object number is resolved from the name and type now, because the save reads it from
        ' this Tag rather than from the text.
        GridControl1(Newrow, 5).Tag = GetInfo.get_object_number_global(ValueText, TypeID)
    End Sub
    ''' <summary>
    ''' Removes the selected trigger row when there is one. Both buttons then stay disabled until
    ''' CellClick selects another row.
    ''' </summary>
    Private Sub RemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtn.Click
        Dim row As Integer = get_selected_row()
        If row > 0 Then

            ' Using the same index for both ends of the range removes exactly that one row.
            GridControl1.Rows.RemoveRange(row, row)

        End If
        RemoveBtn.Enabled = False
        UpdateBtn.Enabled = False
    End Sub
    ''' <summary>
    ''' Returns the first selected range converted to a row number. It relies on the range's text
    ''' being one letter followed by the number, which VB converts to Integer on return. Single
    ''' selection mode means the first range is the chosen row. With no selection, or a failed
    ''' conversion, the function falls through and returns 0.
    ''' </summary>
    Function get_selected_row() As Integer
        Try
            Dim selectedRanges As Syncfusion.Windows.Forms.Grid.GridRangeInfoList = Nothing
            GridControl1.Selections.GetSelectedRanges(selectedRanges, True)
            For Each aRange As Syncfusion.Windows.Forms.Grid.GridRangeInfo In selectedRanges
                Return Mid(aRange.ToString, 2, Len(aRange.ToString))
            Next
        Catch

        End Try
    End Function
    ''' <summary>
    ''' Overwrites the selected row with the picker values, after the same missing-value check that
    ''' AddBtn_Click makes.
    ''' </summary>
    Private Sub UpdateBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateBtn.Click
        Dim UserNotification As New Notification
        If ValuesCB.Text = "" Then
            UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Value is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Exit Sub
        End If

        UpdateRow(get_selected_row, ObjectTypeCB.Text, ComboBox2.Text, ValuesCB.Text)
    End Sub
    ''' <summary>
    ''' Rewrites the type, operator and value cells of RowIndex along with their Tags; the hidden
    ''' Number in column 1 is left unchanged. UpdateBtn is only enabled after CellClick on a row
    ''' above 0.
    ''' </summary>
    Public Sub UpdateRow(ByVal RowIndex As Integer, ByVal ObjectTypeName As String, ByVal OperatorName As String, ByVal ValueText As String)
        Dim TypeID As Integer


        TypeID = GetObjectTypeIDByName(ObjectTypeName)

        GridControl1(RowIndex, 2).CellType = Syncfusion.Windows.Forms.Grid.GridCellTypeName.Image
        GridControl1(RowIndex, 2).CellValue = GetObjectTypeImage(TypeID)

        GridControl1(RowIndex, 2).Tag = TypeID

        GridControl1(RowIndex, 3).CellValue = ObjectTypeName
        GridControl1(RowIndex, 3).Tag = TypeID

        GridControl1(RowIndex, 4).CellValue = OperatorName
        GridControl1(RowIndex, 4).Tag = GetOperatorIDByName(OperatorName)

        GridControl1(RowIndex, 5).CellValue = ValueText
        GridControl1(RowIndex, 5).Tag = GetInfo.get_object_number_global(ValueText, TypeID)


    End Sub
    ''' <summary>
    ''' Six arguments for EvaluateIt, in this order: test message, test subject, then four fixed
    ''' label strings.
    ''' </summary>
    Dim someParams(5) As Object

    Dim modetp As Integer = 0
    Dim thestring1 As String = ""
    Dim currentsource As String = ""
    Dim tp As Integer = 1
    Dim ot As Integer
    Dim itmx As ListViewItem
    ''' <summary>
    ''' Loaded from CreateIncident when editing. For a new tag, OKBtn_Click sets it to one past
    ''' Get_Last_Tag_Order.
    ''' </summary>
    Dim TagOrder As Integer = 0

    ''' <summary>
    ''' Compiles the editor text through EvaluateCode in the selected language and marks it valid.
    ''' With RunMode False it stops there; OK uses this to recheck validity. With RunMode True it
    ''' calls EvaluateIt on the compiled object and checks the returned dictionary for the required
    ''' keys. Any exception marks the code invalid, but the error is shown only in test mode.
    ''' </summary>
    Private Sub RunCode(Optional ByVal RunMode As Boolean = False)
        Dim grules As Dictionary(Of String, String)

        Dim modules As Object = Nothing
        Try
            ' If compiling throws, control jumps to the Catch block with CodeValidity set to 1.
            modules = EvaluateCode(codeEditor.Text, UltraComboEditor1.Text, GlobalParameters)

            CodeValidity = 0
            If RunMode = False Then
                Exit Sub
            End If


            someParams(0) = TextBox4.Text
            someParams(1) = TextBox2.Text
            someParams(2) = "Source"
            someParams(3) = "Destination"
            someParams(4) = "EventNumber"
            someParams(5) = "ConnectionString"


            ' The method is looked up by name on the compiled object's type. If there is no public
            ' EvaluateIt, oMethodInfo is Nothing and Invoke throws. The same applies when the
            ' result is not a Dictionary(Of String, String). Both cases land in the Catch block.
            oType = modules.GetType
            'Define the method to invoke, enclose the name in quotes 
            oMethodInfo = oType.GetMethod("EvaluateIt")
            grules = oMethodInfo.Invoke(modules, someParams)

            Dim rs As String = ""
            Dim device As Boolean = False
            Dim theevent As Boolean = False

            Dim process1 As Boolean = False
            Dim state As Boolean = False
            Dim stateValue As String = ""

            ' Collects a "key = value" line for every entry with a non-empty value and compares
            ' keys case-insensitively. An entry whose value is empty counts as missing. For
            ' example, EventName=Disk, Classification="" and State=Up yields two lines with device
            ' and state set. "Classification is not defined" then follows, and CodeValidity
            ' becomes 1.
            For Each kvp As KeyValuePair(Of String, String) In grules
                If kvp.Value.ToString <> "" Then
                    rs = rs & kvp.Key.ToString & " = " & kvp.Value.ToString & vbCrLf
                    If LCase(kvp.Key.ToString) = "eventname" Or LCase(kvp.Key.ToString) = "device" Then
                        device = True
                    End If

                    If LCase(kvp.Key.ToString) = "process" Or LCase(kvp.Key.ToString) = "service" Then
                        process1 = True
                    End If
                    If LCase(kvp.Key.ToString) = "classification" Then
                        theevent = True
                    End If
                    If LCase(kvp.Key.ToString) = "state" Then
                        state = True
                        stateValue = kvp.Value.ToString
                    End If
                End If

            Next

            Dim UserNotification As New Notification
            ' With no non-empty values the run stops here, and CodeValidity keeps the 0 set after
            ' compiling.
            If rs = "" Then
                UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "No results", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            Else
                msg.msgg(rs, 4, "Results", "")
            End If
            ' At least one of eventname, device, process or service must be present.
            If device = False And process1 = False Then
                UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "EventName or Process are not defined", Notification.DialogModeEnum.ShowDialog, Me)
                CodeValidity = 1
            End If
            If theevent = False Then
                UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Classification is not defined", Notification.DialogModeEnum.ShowDialog, Me)
                CodeValidity = 1
            End If
            If state = False Then
                UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "State is not defined", Notification.DialogModeEnum.ShowDialog, Me)
                CodeValidity = 1
            End If
            If state = True Then
                ' Accepts down, up or warning in any letter case; any other state text marks the
                ' code invalid.
                If LCase(stateValue) <> "down" And LCase(stateValue) <> "up" And LCase(stateValue) <> "warning" Then
                    UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "State must return down, warning or up", Notification.DialogModeEnum.ShowDialog, Me)
                    CodeValidity = 1
                End If
            End If


        Catch
            CodeValidity = 1
            If RunMode = True Then
                MsgBox(Err.Description, MsgBoxStyle.Critical, "Errors")
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Switches the editor's syntax configuration to match the chosen language. Other values keep
    ''' the current configuration.
    ''' </summary>
    Private Sub UltraComboEditor1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraComboEditor1.ValueChanged
        Dim SelectedRuleType As String = UltraComboEditor1.Text
        Select Case SelectedRuleType
            Case "C#"
                codeEditor.ApplyConfiguration(Syncfusion.Windows.Forms.Edit.Enums.KnownLanguages.CSharp)
            Case "VB.NET"
                codeEditor.ApplyConfiguration(Syncfusion.Windows.Forms.Edit.Enums.KnownLanguages.VB)
        End Select
    End Sub
    ''' <summary>
    ''' Reused by every RunCode call, so they always refer to the most recent run.
    ''' </summary>
    Dim oType As Type
    Dim oMethodInfo As MethodInfo = Nothing

    ''' <summary>
    ''' Saves the tag. It rechecks the code, validates the required fields and checks that the name
    ''' is unique. It then inserts or updates the parameters row and replaces every stored trigger
    ''' row with the grid's rows. Finally it refreshes the server's tag list and closes with OK.
    ''' Code that fails its checks is still saved, with Status 1 and a warning.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click

        Dim ConditionTypeID As Integer
        ' Runs first so that the CodeValidity saved below reflects the current editor text, not an
        ' earlier test run.
        RunCode(False)
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim UserNotification As New Notification

        If TextBox1.Text = "" Then
            UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Tag name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        ' A trigger row is required unless the one-time option (CheckBox2) is ticked.
        If GridControl1.RowCount = 0 And CheckBox2.Checked = False Then
            UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Tag trigger is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        If codeEditor.Text = "" Then
            UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Tag code is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        Dim command3 As SqlClient.SqlCommand
        Dim reader3 As SqlClient.SqlDataReader


        If opendb(connection) = 1 Then
            Try

                Dim once As Integer = 0

                If CheckBox2.Checked = True Then
                    once = 1
                Else
                    once = 0
                End If

                If UpdateData = False Then
                    Try
                        ' For a new tag the name must not match any existing row.
                        command3 = New SqlClient.SqlCommand("SELECT * FROM parameters where name = '" & cont(TextBox1.Text) & "'", connection)
                        reader3 = command3.ExecuteReader()
                        If reader3.Read Then
                            UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Tag name already exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                            reader3.Close()
                            closedb(connection)
                            Exit Sub
                        Else
                            reader3.Close()

                        End If

                        ' A new tag goes one place after the last existing order.
                        TagOrder = GetInfo.Get_Last_Tag_Order() + 1

                        ' Values follow the column list in order, with indicator written as an
                        ' empty string. The returned number becomes TagNumber, which the trigger
                        ' rows inserted below are keyed on.
                        TagNumber = ExecuteSQLStmt2("insert into parameters (name,Description,onumber,PDownValue,PWarningValue,PUpValue,indicator,template,CreateIncident,TestSubject,TestMessage,Status,Language) VALUES ( '" & cont(TextBox1.Text) & "','" & cont(TextBox3.Text) & "','" & once & "','" & cont(pvaluedown) & "','" & cont(pvaluewarning) & "','" & cont(pvalueup) & "','" & "','" & cont(codeEditor.Text) & "','" & TagOrder & "','" & cont(TextBox2.Text) & "','" & cont(TextBox4.Text) & "','" & CodeValidity & "','" & UltraComboEditor1.Text & "')")

                        Server.RecalcLicense(Me.ParentForm)
                        ' ExecuteSQLStmt2 logs a failed insert and gives 0.
                        If TagNumber = 0 Then Throw New Exception("Insert failed")

                    Catch ex As Exception
                        writelog(2, "Unable to save new Tags " & Err.Description)
                        UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save tag", Notification.DialogModeEnum.ShowDialog, Me)
                        closedb(connection)
                        Exit Sub
                    End Try
                End If

                If UpdateData = True Then
                    Try
                        ' Excluding the tag's own pnumber lets an unchanged name pass while still
                        ' catching a clash with another tag.
                        command3 = New SqlClient.SqlCommand("SELECT * FROM parameters where name = '" & cont(TextBox1.Text) & "' and pnumber <> " & TagNumber, connection)
                        reader3 = command3.ExecuteReader()
                        If reader3.Read Then
                            UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Tag name already exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                            reader3.Close()
                            closedb(connection)
                            Exit Sub
                        Else
                            reader3.Close()

                        End If
                        ExecuteSQLStmt("update parameters set name = '" & cont(TextBox1.Text) & "' , Description = '" & cont(TextBox3.Text) & "' where pnumber = " & TagNumber)
                        ExecuteSQLStmt("update parameters set onumber = " & once & " where pnumber = " & TagNumber)
                        ExecuteSQLStmt("update parameters set CreateIncident = " & TagOrder & " where pnumber = " & TagNumber)
                        ' On update these three columns are written with the literals down, up and
                        ' warning. The insert path uses the pvalue fields instead.
                        ExecuteSQLStmt("update parameters set pdownvalue = '" & "down" & "' , pupvalue = '" & "up" & "' , pwarningvalue = '" & "warning" & "'  where pnumber = " & TagNumber)
                        ExecuteSQLStmt("update parameters set Template = '" & cont(codeEditor.Text) & "' where pnumber = " & TagNumber)

                        ExecuteSQLStmt("update parameters set TestSubject = '" & cont(TextBox2.Text) & "' , TestMessage = '" & cont(TextBox4.Text) & "' , Status = '" & CodeValidity & "' where pnumber = " & TagNumber)
                        ExecuteSQLStmt("update parameters set Language = '" & UltraComboEditor1.Text & "' where pnumber = " & TagNumber)
                    Catch ex As Exception
                        writelog(2, "Unable to update Tags " & Err.Description)
                        UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save tag", Notification.DialogModeEnum.ShowDialog, Me)
                        closedb(connection)
                        Exit Sub
                    End Try

                End If

                ' Deleting all stored triggers and reinserting one per grid row makes the grid the
                ' complete list. Removed rows disappear, and the hidden Number column plays no
                ' part in the save.
                ExecuteSQLStmt("delete from TBL_Parameters_Sources where pnumber  =  " & TagNumber)

                For t As Integer = 1 To GridControl1.RowCount
                    ConditionTypeID = 0
                    ' otype is 1 for Condition rows and 0 for all others, matching how LoadTable
                    ' interprets it.
                    If GridControl1(t, 3).CellValue = "Condition" Then
                        ConditionTypeID = 1
                    End If

                    ' snumber comes from the Value cell's Tag and part from the operator name, so
                    ' both are numbers resolved when the row was added or loaded.
                    ExecuteSQLStmt("insert into TBL_Parameters_Sources (pnumber,snumber,otype,part) VALUES ( '" & TagNumber & "','" & GridControl1(t, 5).Tag & "','" & ConditionTypeID & "','" & GetOperatorIDByName(GridControl1(t, 4).CellValue) & "')")
                Next
                ' This is a warning only; the tag and its triggers have already been written.
                If CodeValidity = 1 Then
                    UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageWarning, "Tag is not valid and will be disabled", Notification.DialogModeEnum.ShowDialog, Me)
                End If

                pvaluedown = ""
                pvalueup = ""
                pvaluewarning = ""
            Catch ex As Exception
                writelog(2, "Unable to save tag " & Err.Description)
                UserNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save tag", Notification.DialogModeEnum.ShowDialog, Me)
            End Try
        End If
        reader3 = Nothing
        command3 = Nothing
        closedb(connection)
        connection = Nothing
        ' The server's tag list is reloaded before the dialog closes with OK.
        Server.LoadTags(Me.ParentForm)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Double-clicking a row opens the editor for that row's object (mode 2 of UpdateObject).
    ''' </summary>
    Private Sub GridControl1_CellDoubleClick(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellDoubleClick
        UpdateObject(2)
    End Sub

    ''' <summary>
    ''' Clicking a data row copies its type, operator and value into the pickers so UpdateBtn can
    ''' edit it. Clicking the header row (row 0) disables the edit buttons.
    ''' </summary>
    Private Sub GridControl1_CellClick(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellClick
        If e.RowIndex > 0 Then
            UpdateBtn.Enabled = True
            RemoveBtn.Enabled = True
            ObjectTypeCB.Text = GridControl1(e.RowIndex, 3).CellValue
            ComboBox2.Text = GridControl1(e.RowIndex, 4).CellValue
            ValuesCB.Text = GridControl1(e.RowIndex, 5).CellValue
        Else
            UpdateBtn.Enabled = False
            RemoveBtn.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Opens the edit dialog for an object. Mode 1 takes it from the pickers and mode 2 from the
    ''' selected grid row. Afterwards the value list is reloaded. Every grid row of the same type
    ''' that points at the same object number shows the name read back after editing, so a rename
    ''' made in the dialog appears everywhere.
    ''' </summary>
    Public Sub UpdateObject(ByVal tp As Integer)
        Dim Row As Integer = get_selected_row()

        ' Mode 1 needs a value in the picker and mode 2 needs a selected row. For example, mode 2
        ' with nothing selected gets Row 0 and returns here.
        If Not ((ValuesCB.Text <> "" And tp = 1) Or (tp = 2 And Row > 0)) Then Exit Sub

        Dim x2 As String = ""

        Dim x3 As Integer = 0
        Dim ktype As String = ""

        Dim objectname As String = ""
        Dim TypeID As Integer

        Select Case tp
            Case 1
                x2 = ValuesCB.Text
                objectname = ValuesCB.Text
                TypeID = GetObjectTypeIDByName(ObjectTypeCB.Text)
                ktype = ObjectTypeCB.Text
            Case 2
                x2 = GridControl1(Row, 5).CellValue
                objectname = GridControl1(Row, 5).CellValue
                TypeID = GetObjectTypeIDByName(GridControl1(Row, 3).CellValue)
                ktype = GridControl1(Row, 3).CellValue
        End Select

        x3 = GetInfo.get_object_number_global(objectname, TypeID)
        Select Case ktype
            Case "Source"
                Dim ss As New Objects(x3, True, 1)
                ss.ShowDialog(Me)

            Case "Destination"
                Dim hh As New Objects(x3, True, 2)
                hh.ShowDialog(Me)
            Case "Subject"
                Dim hh1 As New Objects(x3, True, 3)
                hh1.ShowDialog(Me)
            Case "Message Body"
                Dim hh2 As New Objects(x3, True, 4)
                hh2.ShowDialog(Me)
            Case "Condition"
                Dim hh3 As New Conditions(x3, True, 1)
                hh3.ShowDialog(Me)
        End Select
        LoadList()
        ' The name is read back by number because the dialog may have renamed the object.
        ValuesCB.Text = GetInfo.get_object_name_global(x3, TypeID)


        ' Rows are matched on type name and stored object number, not on the old name, so they
        ' still match after a rename.
        For t As Integer = 1 To GridControl1.RowCount
            If GridControl1(t, 3).CellValue = ktype And GridControl1(t, 5).Tag = x3 Then
                GridControl1(t, 5).CellValue = ValuesCB.Text
            End If
        Next

    End Sub
    ''' <summary>
    ''' The "New" button opens a create dialog for the chosen type. NewObjectName is cleared first
    ''' so a name left over from an earlier dialog is never picked. On OK the list is reloaded and
    ''' the new name selected if one was set. The "Edit" button defers to UpdateObject mode 1.
    ''' </summary>
    Private Sub ValuesCB_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles ValuesCB.EditorButtonClick
        Dim Answer As DialogResult


        If e.Button.Key = "New" Then
            Dim Ktype As Integer
            NewObjectName = ""
            Dim x2 As String = ValuesCB.Text
            Dim x3 As Integer = 0

            Select Case ObjectTypeCB.Text
                Case "Subject"
                    Ktype = 2
                Case "Destination"
                    Ktype = 6
                Case "Source"
                    Ktype = 1
                Case "Message Body"
                    Ktype = 3
                Case "Condition"
                    Ktype = 11
            End Select
            x3 = get_object_number_global(ValuesCB.Text, Ktype)

            Select Case ObjectTypeCB.Text
                Case "Source"
                    Dim ss As New Objects(, False, 1)
                    Answer = ss.ShowDialog(Me)
                Case "Destination"
                    Dim hh As New Objects(, False, 2)
                    Answer = hh.ShowDialog(Me)
                Case "Subject"
                    Dim hh1 As New Objects(, False, 3)
                    Answer = hh1.ShowDialog(Me)
                Case "Message Body"
                    Dim hh2 As New Objects(, False, 4)
                    Answer = hh2.ShowDialog(Me)
                Case "Condition"
                    Dim hh3 As New Conditions(, False, 1)
                    Answer = hh3.ShowDialog(Me)
            End Select

            If Answer = System.Windows.Forms.DialogResult.OK Then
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

    ''' <summary>
    ''' Clears the shared pvalue fields the same way the load and save paths do, then closes without
    ''' saving.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        pvaluedown = ""
        pvalueup = ""
        pvaluewarning = ""
        Me.Close()
    End Sub
    ''' <summary>
    ''' 0 means the code passed its checks and 1 means it failed. It is saved into the Status
    ''' column.
    ''' </summary>
    Dim CodeValidity As Integer = 0

    ''' <summary>
    ''' Runs the full test, so results and any missing-key messages are shown.
    ''' </summary>
    Private Sub TestIntBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestIntBtn.Click
        RunCode(True)
    End Sub
    ''' <summary>
    ''' Inverse of GetObjectTypeIDByName. An id outside the five known ones returns Nothing.
    ''' </summary>
    Public Function GetObjectTypeName(ByVal TypeID As Integer) As String
        Select Case TypeID
            Case 2
                Return "Subject"
            Case 6
                Return "Destination"
            Case 1
                Return "Source"
            Case 3
                Return "Message Body"
            Case 11
                Return "Condition"

        End Select
    End Function
    ''' <summary>
    ''' An unknown name returns 0, for which GetObjectTypeImage and GetObjectTypeName also return
    ''' Nothing.
    ''' </summary>
    Public Function GetObjectTypeIDByName(ByVal ObjectTypeName As String) As Integer
        Select Case ObjectTypeName
            Case "Subject"
                Return 2
            Case "Destination"
                Return 6
            Case "Source"
                Return 1
            Case "Message Body"
                Return 3
            Case "Condition"
                Return 11

        End Select
    End Function

    ''' <summary>
    ''' Picks the icon shown in column 2 for each type id. An unknown id returns Nothing.
    ''' </summary>
    Public Function GetObjectTypeImage(ByVal TypeID As Integer) As Drawing.Bitmap
        Select Case TypeID
            Case 2
                Return My.Resources.header_mail_24.ToBitmap
            Case 6
                Return My.Resources.mail_box_next_24.ToBitmap
            Case 1
                Return My.Resources.mail_box_back_24.ToBitmap
            Case 3
                Return My.Resources.mail_body_24.ToBitmap
            Case 11
                Return My.Resources.maths_24.ToBitmap
        End Select
    End Function
    ''' <summary>
    ''' Maps the stored Part value to a label: 0 is Equals and 1 is Contains. Any other id returns
    ''' Nothing.
    ''' </summary>
    Public Function GetOperatorName(ByVal OperatorID As Integer) As String
        Select Case OperatorID
            Case 0
                Return "Equals"
            Case 1
                Return "Contains"
        End Select
    End Function
    ''' <summary>
    ''' An unrecognised name returns 0, so it is saved as Equals.
    ''' </summary>
    Public Function GetOperatorIDByName(ByVal OperatorName As String) As Integer
        Select Case OperatorName
            Case "Equals"
                Return 0
            Case "Contains"
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Ticking the one-time option disables and greys the trigger grid, the same look the load
    ''' gives a stored tag whose onumber is 1. Unticking restores the white, editable grid.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then

            GridControl1.Enabled = False
            GridControl1.Properties.BackgroundColor = Color.Gainsboro

            GridControl1.TableStyle.BackColor = Color.Gainsboro
        Else
            GridControl1.Enabled = True
            GridControl1.Properties.BackgroundColor = Color.White

            GridControl1.TableStyle.BackColor = Color.White
        End If
    End Sub

End Class
