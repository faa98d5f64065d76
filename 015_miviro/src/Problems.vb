Imports System.Data.SqlClient
Imports Syncfusion.Windows.Forms.Grid
''' <summary>
''' Dialog form for creating or editing a problem: a named rule with critical and recovery messages,
''' a time frame, critical and recovery percentages, and a grid of member incidents or problems,
''' each marked normal or key. The constructor builds the grid columns. When editing, Load then
''' fills the text boxes from TBL_Problems and the grid from TBL_Problems_Array, resolving each
''' incident number through the shared IncidentListLoader dictionary under IncidentListLock. The
''' radio buttons pick a type (0, 1 or 10) that drives the name and classification combos, and
''' AddBtn resolves the chosen pair to an object number and appends a row through AddLine. OKBtn
''' validates the fields, inserts or updates the problem, rewrites TBL_Problems_Array from the tags
''' AddLine stored on the grid cells rather than from the cell text, and asks the server and the
''' incident list to reload.
''' </summary>
Public Class Problems
    ''' <summary>
    ''' Key (pnumber) of the problem being edited. In create mode it is replaced by the value
    ''' ExecuteSQLStmt2 returns for the TBL_Problems insert, and that value then goes into the new
    ''' incidents row and every TBL_Problems_Array row.
    ''' </summary>
    Dim ProblemNumber As Integer
    ''' <summary>
    ''' Declared Integer while the constructor passes a Boolean, so True is stored as -1 and False
    ''' as 0; the later comparisons with True and False still match because VB converts True to -1.
    ''' </summary>
    Dim UpdateData As Integer
    ''' <summary>
    ''' Name as read at load time; on save, only incidents rows whose object_name still equals this
    ''' value are renamed.
    ''' </summary>
    Dim original_problem_name As String = ""
    ''' <summary>
    ''' Description as read at load time; on save, only incidents rows whose class_name still equals
    ''' this value get the new classification.
    ''' </summary>
    Dim original_class_name As String = ""
    ''' <summary>
    ''' Both arguments default, so New() with no arguments opens the form in create mode with
    ''' problem number 0.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.ProblemNumber = RecordNumber
        Me.UpdateData = UpdateData
        Me.BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.FileDialogStyle
        ' The grid columns must exist before Load calls AddLine for the stored members.
        IncidnetsTable()
        ' Index 0 makes new rows normal (blank Mode icon) until the user picks otherwise; AddBtn
        ' passes this index as the row's key flag.
        KeyIncidentCB.SelectedIndex = 0
    End Sub
    Private Sub Problems_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' No row is selected yet, so removal starts disabled; CellClick enables it.
        RemoveBtn.Enabled = False
        ' If this changes the button's state, CheckedChanged fires and fills the name and
        ' classification combos for type 0.
        RadioButton1.Checked = True
        Dim Command As SqlCommand
        Dim DBConnection As New SqlConnection(connectionstring)
        Dim DBReader As SqlDataReader
        ' The connection counts as open only when opendb returns 1; otherwise nothing is loaded
        ' and the fields stay empty.
        If opendb(DBConnection) = 1 Then
            If UpdateData = True Then
                Try
                    Command = New SqlCommand("SELECT * FROM TBL_Problems where pnumber = " & ProblemNumber, DBConnection)
                    DBReader = Command.ExecuteReader
                    If (DBReader.Read) Then
                        ' The originals are kept so OKBtn can rename only the incidents rows still
                        ' carrying the old values.
                        Me.TextBox1.Text = DBReader("Name") : Me.original_problem_name = DBReader("Name")
                        Me.TextBox2.Text = DBReader("Description") : Me.original_class_name = DBReader("Description")
                        Me.TextBox3.Text = DBReader("CriticalMessage")
                        Me.TextBox5.Text = DBReader("RecoveryMessage")
                        Me.TextBox8.Text = Trim(DBReader("TimeFrame"))
                        Me.TextBox6.Text = DBReader("CriticalPer")
                        Me.TextBox9.Text = DBReader("RecoveryPer")
                    End If
                    DBReader.Close()

                    Dim Incident As IncidentLoader = Nothing

                    ' Each member row gives an incident number and a state; the state becomes the
                    ' key flag shown in the Mode column.
                    Command = New SqlCommand("SELECT Incident_Number, state  FROM TBL_Problems_Array where pnumber = " & ProblemNumber, DBConnection)
                    DBReader = Command.ExecuteReader
                    Do While DBReader.Read

                        Dim IncidentKey As Integer = CInt(DBReader("Incident_Number"))
                        ' The dictionary is shared, so it is read under the read lock, held only
                        ' for this one lookup rather than across the reader loop.
                        IncidentListLock.EnterReadLock()
                        Dim Found As Boolean = IncidentListLoader.TryGetValue(IncidentKey, Incident)
                        IncidentListLock.ExitReadLock()
                        ' Members whose number is not in the loaded list are left out of the grid,
                        ' and because a save rewrites TBL_Problems_Array from the grid, saving
                        ' drops them.
                        If Found Then
                            Me.AddLine(Incident.Type, Incident.Name, Incident.Classification, Incident.Number, CInt(DBReader("State")))
                        End If
                    Loop
                    DBReader.Close()
                Catch
                    writelog(2, "Unable to open hosts problem for updates " & Err.Description)
                    OKBtn.Enabled = False
                End Try
            End If
        End If
        DBReader = Nothing
        Command = Nothing
        ' Reached whether or not opendb succeeded or the edit branch ran.
        closedb(DBConnection)
        DBConnection = Nothing


    End Sub
    ''' <summary>
    ''' Builds four columns and no rows; row 0 holds the headers and column 0 is hidden, so data
    ''' lives in rows 1..RowCount and columns 1..4.
    ''' </summary>
    Sub IncidnetsTable()
        GridControl1.BeginUpdate()
        GridControl1.ColCount = 4
        GridControl1.RowCount = 0
        GridControl1.Cols.HeaderCount = -1

        GridControl1.Model.Cols.Hidden.Item(0) = True
        ' Several rows can be selected at once; get_selected_rows turns that selection into row
        ' numbers for RemoveBtn.
        GridControl1.ListBoxSelectionMode = SelectionMode.MultiExtended
        GridControl1.HScrollBehavior = GridScrollbarMode.None


        '1 saves incidents type integer: device, service, process, virtual etc.
        GridControl1(0, 1).Text = "Type"
        GridControl1(0, 1).Clickable = True
        GridControl1(0, 1).Enabled = False
        GridControl1.ColWidths(1) = 40

        '2 contains incidents name 
        GridControl1(0, 2).Text = "Name"
        GridControl1(0, 2).Clickable = True
        GridControl1(0, 2).Enabled = False
        GridControl1.ColWidths(2) = 180

        '3 incident's classification
        GridControl1(0, 3).Text = "Classification"
        GridControl1(0, 3).Clickable = True
        GridControl1(0, 3).Enabled = False
        ' Column 3 gets the grid width minus 260, the 40+180+40 of the other visible columns, so
        ' the four columns fill the grid; a 600-pixel grid gives 340.
        GridControl1.ColWidths(3) = (GridControl1.Width - 260)


        '4 normal or key incident
        GridControl1(0, 4).Text = "Mode"
        GridControl1(0, 4).Clickable = True
        GridControl1(0, 4).Enabled = False
        GridControl1.ColWidths(4) = 40

        GridControl1.EndUpdate()
    End Sub
    ''' <summary>
    ''' Lets backspace, minus and digits through and swallows any other key by setting Handled.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = "-" Then
            Return
        End If
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only digits and backspace reach the time frame box; OKBtn still reads it with Val, which
    ''' takes the leading number of the text.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If e.KeyChar = ChrW(Keys.Back) Then
            Return
        End If
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Same digit-and-backspace rule for the critical percentage, which OKBtn limits to 1..100.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If e.KeyChar = ChrW(Keys.Back) Then
            Return
        End If
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Same digit-and-backspace rule for the recovery percentage, which OKBtn limits to 1..100.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If e.KeyChar = ChrW(Keys.Back) Then
            Return
        End If
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Validates every field, writes the problem in create or edit mode, rewrites its member list
    ''' from the grid, then closes with DialogResult OK; any failure leaves the dialog open.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim DBConnection As New SqlConnection(connectionstring)
        Try
            Dim Command As SqlCommand
            Dim DBReader As SqlDataReader
            ' One notification object serves every validation message; each failing check shows it
            ' modally over the parent form and exits before any database work.
            Dim NotificationWindow As New Notification
            If TextBox1.Text = "" Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem name is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If TextBox2.Text = "" Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem classification is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If TextBox3.Text = "" Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem critical message is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If TextBox5.Text = "" Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem recovery message is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If TextBox8.Text = "" Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Timeout is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            ' Val gives 0 for empty or non-numeric text, so a blank percentage fails this check.
            If Val(TextBox6.Text) < 1 Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Minimum critical percentage value must be more than zero", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If

            If Val(TextBox9.Text) < 1 Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Minimum recovery percentage value must be more than zero", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If Val(TextBox6.Text) > 100 Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Maximum critical percentage value can be 100", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If Val(TextBox9.Text) > 100 Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Maximum recovery percentage value can be 100", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            ' Critical plus recovery must exceed 100: critical 60 with recovery 40 gives 100-40 =
            ' 60 >= 60 and is rejected with "greater than 40", while recovery 41 passes.
            If 100 - Val(TextBox9.Text) >= Val(TextBox6.Text) Then
                NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Minimum recovery percentage value must greater than " & (100 - Val(TextBox6.Text)).ToString & " Percentage", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If opendb(DBConnection) = 1 Then
                If UpdateData = False Then
                    Try
                        ' In create mode, any existing problem with the trimmed name blocks the
                        ' insert.
                        Command = New SqlCommand("SELECT * FROM TBL_Problems where Name = '" & cont(Trim(TextBox1.Text)) & "'", DBConnection)
                        DBReader = Command.ExecuteReader
                        If DBReader.Read Then
                            NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem name already exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                            DBReader.Close()
                            closedb(DBConnection)
                            Exit Sub
                        End If
                        DBReader.Close()
                        Dim incidentnumber As Integer
                        ' The level-1 settings row supplies the alert defaults copied into the new
                        ' incidents row; if it is absent, neither the problem nor its incidents
                        ' row is inserted.
                        Command = New SqlCommand("SELECT * FROM settings where Settings_level = 1", DBConnection)
                        DBReader = Command.ExecuteReader
                        If DBReader.Read Then
                            'create new problem in problem table
                            Me.ProblemNumber = ExecuteSQLStmt2("insert into TBL_Problems (Name,Description,CriticalMessage,WarningMessage,RecoveryMessage,TimeFrame,CriticalMin,CriticalPer,RecoveryPer) VALUES ( '" & cont(Trim(TextBox1.Text)) & "','" & cont(Trim(TextBox2.Text)) & "','" & cont(TextBox3.Text) & "','','" & cont(TextBox5.Text) & "','" & Val(TextBox8.Text) & "','" & -1 & "','" & Val(TextBox6.Text) & "','" & Val(TextBox9.Text) & "')")
                            'create problem in incidents table
                            incidentnumber = ExecuteSQLStmt2("insert into Incidents (DateOpen,eventnumber,host_number,class_number,theevent,severity,state1,status1,AlertMethod,AlertTimes,AlertMinutes,AlertSuccess,AlertMax,AlertInitiated,AlertInCount,Last_update_date,SolutionRequest,Update_Dashboard,Alert_eventnumber,AlertIfResponded,IsProblem,AlertAllReceptions,TTRAVG,CurrentAssignObject,CurrentAssignStatus,object_name,class_name,object_type,AlertInitiatedTime,Last_Template,GroupNumber,ResetAfter,ResetAfterMinutes,StatusMessage,TagUsed,site,hash,ConditionNumber,CurrentHistoryID,SourceModule,ExternalID) VALUES ( '" & GetInfo.GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & "0000000000000000" & "','" & ProblemNumber & "','" & ProblemNumber & "','" & "" & "','" & 0 & "','" & 3 & "','" & 0 & "','" & 0 & "','" & DBReader("AlertTimes") & "','" & DBReader("AlertMinutes") & "','" & DBReader("AlertSuccess") & "','" & DBReader("AlertMax") & "','" & 0 & "','" & 1 & "','" & GetInfo.GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & DBReader("SolutionRequest") & "','" & GetInfo.get_IncidentsRefreshit(1) & "','" & "" & "','" & DBReader("AlertIfResponded") & "','" & ProblemNumber & "','" & DBReader("AlertAllReceptions") & "','" & 0 & "','" & 0 & "','" & 0 & "','" & cont(Trim(TextBox1.Text)) & "','" & cont(Trim(TextBox2.Text)) & "','" & 10 & "','" & GetInfo.GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & 0 & "','" & 0 & "','" & DBReader("ResetAfter") & "','" & DBReader("ResetAfterMinutes") & "','" & "" & "','" & 0 & "','" & LoggedInUserSiteNumber & "','" & "" & "','" & 0 & "','" & 0 & "','" & 0 & "','" & "" & "')")
                            ' The number returned by the incidents insert is written back so the
                            ' problem points at its incidents row; that row carries ProblemNumber
                            ' in host_number, class_number and IsProblem, and object_type 10.
                            ExecuteSQLStmt("Update TBL_Problems set IncidentNumber = " & incidentnumber & " where pnumber = " & ProblemNumber)
                        End If
                        DBReader.Close()
                    Catch
                        ' A failure here is logged, and the method exits with the dialog still
                        ' open before any member rows are written.
                        writelog(2, "Unable to save Problem " & Err.Description)
                        closedb(DBConnection)
                        Exit Sub
                    End Try
                End If
                ' Edit mode has no inner Try, so its errors fall to the outer Catch.
                If UpdateData = True Then
                    ' This check excludes the problem's own row, so saving under an unchanged name
                    ' is allowed.
                    Command = New SqlCommand("SELECT * FROM TBL_Problems where Name = @Name and pnumber <> @pnumber", DBConnection)
                    Command.Parameters.AddWithValue("@Name", Trim(TextBox1.Text))
                    Command.Parameters.AddWithValue("@pnumber", ProblemNumber)
                    DBReader = Command.ExecuteReader
                    If DBReader.Read Then
                        NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem name already exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                        DBReader.Close()
                        closedb(DBConnection)
                        Exit Sub
                    End If
                    DBReader.Close()
                    ExecuteSQLStmt("update TBL_Problems set Name = '" & cont(Trim(TextBox1.Text)) & "' where pnumber = " & ProblemNumber)
                    ' Only incidents of this problem (object_type 10) that still hold the name
                    ' loaded at open are renamed.
                    ExecuteSQLStmt("update incidents set object_name = '" & cont(Trim(TextBox1.Text)) & "' where object_name = '" & cont(original_problem_name) & "' and isproblem = " & ProblemNumber & " and object_type = 10")
                    ExecuteSQLStmt("update TBL_Problems set Description = '" & cont(Trim(TextBox2.Text)) & "' where pnumber = " & ProblemNumber)
                    ExecuteSQLStmt("update incidents set class_name = '" & cont(Trim(TextBox2.Text)) & "' where class_name = '" & cont(original_class_name) & "' and isproblem = " & ProblemNumber & " and object_type = 10")
                    ExecuteSQLStmt("update TBL_Problems set CriticalMessage = '" & cont(TextBox3.Text) & "' where pnumber = " & ProblemNumber)
                    ExecuteSQLStmt("update TBL_Problems set WarningMessage = '' where pnumber = " & ProblemNumber)
                    ExecuteSQLStmt("update TBL_Problems set RecoveryMessage = '" & cont(TextBox5.Text) & "' where pnumber = " & ProblemNumber)
                    ExecuteSQLStmt("update TBL_Problems set TimeFrame = " & Val(TextBox8.Text) & " where pnumber = " & ProblemNumber)
                    ' CriticalMin is written as -1 in both the create and edit paths.
                    ExecuteSQLStmt("update TBL_Problems set CriticalMin = " & -1 & " where pnumber = " & ProblemNumber)
                    ExecuteSQLStmt("update TBL_Problems set CriticalPer = " & Val(TextBox6.Text) & " where pnumber = " & ProblemNumber)
                    ExecuteSQLStmt("update TBL_Problems set RecoveryPer = " & Val(TextBox9.Text) & " where pnumber = " & ProblemNumber)
                    ' Old members are deleted here and the loop after this block inserts them
                    ' again from the grid, so the grid becomes the complete member list.
                    ExecuteSQLStmt("delete from TBL_Problems_Array where pnumber = " & ProblemNumber)
                    ' Log rows for this object number with object_type 1 take the new name,
                    ' untrimmed.
                    ExecuteSQLStmt("update log set object_name = '" & cont(TextBox1.Text) & "' where object_number = " & ProblemNumber & " and object_type = 1")
                End If
                ' The string is converted to a Date by VB, then written as yyyy-MM-dd HH:mm:ss
                ' into every member's releasetime.
                Dim TheDefaultDate As Date = "01/01/2006 00:00:00"
                Dim intcount As Integer
                ' Runs in both modes; rows start at 1 because row 0 is the header, the column 2
                ' tag is the object number and the column 4 tag is the key flag set by AddLine.
                For intcount = 1 To GridControl1.RowCount
                    'insert problem incident into problem table
                    ExecuteSQLStmt("insert into TBL_Problems_Array (pnumber,incident_number,state,eventnumber,incidentstatus,releasetime) VALUES ( '" & Me.ProblemNumber & "','" & GridControl1(intcount, 2).Tag & "','" & GridControl1(intcount, 4).Tag & "','" & 0 & "','" & 3 & "','" & TheDefaultDate.ToString("yyyy-MM-dd HH:mm:ss") & "')")
                Next
                Server.ReloadProblems(Me.ParentForm)
                Public_Subs.ReloadIncidents()
            Else
                ' When the database cannot be opened, the dialog stays open and no message is
                ' shown.
                Exit Sub
            End If
            DBReader = Nothing
            Command = Nothing
            closedb(DBConnection)
            DBConnection = Nothing
            ' The trimmed name is left in NewObjectName for the caller, and DialogResult OK tells
            ' the opener the save finished.
            NewObjectName = Trim(TextBox1.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch
            ' Errors outside the create-mode Try land here; the dialog stays open.
            writelog(2, "Unable to save Problem " & Err.Description)
            If DBConnection IsNot Nothing Then closedb(DBConnection)
        End Try
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' A new name means a different set of classifications, so the class combo is refilled.
    ''' </summary>
    Private Sub NameCB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameCB.ValueChanged
        LoadClassCombo()
    End Sub
    ''' <summary>
    ''' Fills NameCB with the names of loaded incidents of the selected type and enables or disables
    ''' the add controls depending on whether any exist.
    ''' </summary>
    Sub LoadNameCombo()
        Dim atleastone As Boolean = False
        NameCB.Items.Clear()
        NameCB.Text = ""
        Dim Type As Integer = 0
        ' The buttons map to types 0, 1 and 10, the same values AddLine draws as device, service
        ' and problem icons.
        If RadioButton1.Checked = True Then Type = 0
        If RadioButton2.Checked = True Then Type = 1
        If RadioButton3.Checked = True Then Type = 10

        Dim selectedclass As String = ""
        Dim incid As IncidentLoader
        IncidentListLock.EnterReadLock()
        For Each incid In IncidentListLoader.Values
            ' Only a name equal to the last one added is skipped, so repeats are removed when they
            ' come back to back in the dictionary's enumeration order; the list is sorted
            ' afterwards.
            If selectedclass <> incid.Name Then
                If incid.Type = Type Then
                    atleastone = True
                    Me.NameCB.Items.Add(incid.Name)
                    selectedclass = incid.Name
                End If
            End If
        Next
        IncidentListLock.ExitReadLock()
        NameCB.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        If NameCB.Items.Count > 0 Then
            NameCB.SelectedIndex = 0
        End If
        ' With no entries of this type, adding is disabled so AddBtn cannot run with empty combos.
        If atleastone = False Then
            Me.AddBtn.Enabled = False
            Me.NameCB.Enabled = False
            Me.ClassCB.Enabled = False
        Else
            Me.AddBtn.Enabled = True
            Me.NameCB.Enabled = True
            Me.ClassCB.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills ClassCB with the classifications of loaded incidents matching both the selected type
    ''' and NameCB's current text, skipping only a value equal to the previous one added.
    ''' </summary>
    Sub LoadClassCombo()
        ClassCB.Items.Clear()
        ClassCB.Text = ""

        Dim Type As Integer = 0
        If RadioButton1.Checked = True Then Type = 0
        If RadioButton2.Checked = True Then Type = 1
        If RadioButton3.Checked = True Then Type = 10

        Dim selectedclass As String = ""
        Dim incid As IncidentLoader
        IncidentListLock.EnterReadLock()
        For Each incid In IncidentListLoader.Values
            If selectedclass <> incid.Classification Then
                If incid.Type = Type Then
                    If incid.Name = NameCB.Text Then
                        Me.ClassCB.Items.Add(incid.Classification)
                        selectedclass = incid.Classification
                    End If
                End If
            End If
        Next
        IncidentListLock.ExitReadLock()
        ClassCB.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        If ClassCB.Items.Count > 0 Then
            ClassCB.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Each type button re-enables NameCB and reloads both combos; LoadNameCombo disables it again
    ''' when the type has no entries.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        NameCB.Enabled = True
        LoadNameCombo()
        LoadClassCombo()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        NameCB.Enabled = True
        LoadNameCombo()
        LoadClassCombo()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        NameCB.Enabled = True
        ' Only this button sets the label; the other buttons leave whatever text it already has.
        Label4.Text = "Classification"
        LoadNameCombo()
        LoadClassCombo()
    End Sub

    ''' <summary>
    ''' Removes every selected grid row and disables removal until another row is clicked.
    ''' </summary>
    Private Sub RemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtn.Click
        Dim kk As ArrayList = get_selected_rows()
        Dim xy As Integer
        ' Rows are removed bottom-up so one removal does not shift the numbers still to be
        ' removed; a selection of 2, 3 and 5 removes 5, then 3, then 2.
        kk.Reverse()
        For Each xy In kk
            ' RemoveRange(xy, xy) removes the single row xy; the string items of the list are
            ' converted to Integer by the loop variable.
            GridControl1.Rows.RemoveRange(xy, xy)
        Next
        RemoveBtn.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns the number after the first character of the first selected range's text, so "R3"
    ''' gives 3; with no selection or text that does not parse, the empty Catch leaves the default
    ''' 0.
    ''' </summary>
    Function get_selected_row() As Integer
        Try
            Dim rangeInfo As GridRangeInfo
            Dim rangeInfoList As GridRangeInfoList
            GridControl1.Selections.GetSelectedRanges(rangeInfoList, True)
            For Each rangeInfo In rangeInfoList
                Return CInt(Mid(rangeInfo.ToString, 2, Len(rangeInfo.ToString)))
            Next
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Expands the selected rows into a list of row-number strings, one per row.
    ''' </summary>
    Function get_selected_rows() As ArrayList
        Dim selected_rows As ArrayList = New ArrayList
        Try
            Dim rangeInfo As GridRangeInfo
            Dim rangeInfoList As GridRangeInfoList
            rangeInfoList = GridControl1.Selections.GetSelectedRows(True, False)
            For Each rangeInfo In rangeInfoList
                ' Spaces and R are stripped, so "R2:R4" becomes "2:4" and expands to 2, 3, 4,
                ' while "R7" becomes "7".
                Dim ixy As String = rangeInfo.Info
                ixy = ixy.Replace(" ", "")
                ixy = ixy.Replace("R", "")
                If ixy.Contains(":") Then
                    Dim x As Array = Split(ixy, ":")
                    Dim First As Integer = CInt(x(0))
                    Dim ilast As Integer = CInt(x(1))
                    For a As Integer = First To ilast
                        selected_rows.Add(a.ToString)
                    Next
                Else
                    selected_rows.Add(ixy)
                End If
            Next
            ' On any exception the function returns Nothing rather than an empty list.
            Return selected_rows
        Catch
        End Try

    End Function

    ''' <summary>
    ''' Checks the chosen name and classification, resolves them to an object number, rejects an
    ''' unknown or already listed object, then appends a grid row.
    ''' </summary>
    Private Sub AddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click
        Dim NotificationWindow As New Notification
        If NameCB.Text = "" Then
            NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        If ClassCB.Text = "" Then
            NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Classification is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        Dim type As Integer = 0
        If RadioButton1.Checked = True Then type = 0
        If RadioButton2.Checked = True Then type = 1
        If RadioButton3.Checked = True Then type = 10
        Dim ObjectNumber As Integer = 0
        Dim _Type As Integer = 0
        Dim Number As Integer = 0
        ' A result of 0 is treated below as no match for the chosen type.
        ObjectNumber = GetIncidentNumberByNames(NameCB.Text, ClassCB.Text, type)
        Select Case type
            Case 0
                _Type = 0
            Case 1
                _Type = 1
            Case 10
                _Type = 10
        End Select
        Number = ObjectNumber
        ' Types 0 and 1 share the incident message; type 10 gets the problem message.
        If type = 0 And ObjectNumber = 0 Then
            NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incident doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        If type = 1 And ObjectNumber = 0 Then
            NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incident doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        If type = 10 And ObjectNumber = 0 Then
            NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        If ObjectNumber > 0 Then
            Number = ObjectNumber
            Select Case type
                Case 0
                    _Type = 0
                Case 1
                    _Type = 1
                Case 10
                    _Type = 10
            End Select
        End If
        ' Duplicates are found by the object number in the column 2 tags, whatever the row's type.
        For intx As Integer = 1 To GridControl1.RowCount
            If GridControl1(intx, 2).Tag = Number Then
                If type = 10 Then
                    NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem already exists in the list", Notification.DialogModeEnum.ShowDialog, Me)
                Else
                    NotificationWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incident already exists in the list", Notification.DialogModeEnum.ShowDialog, Me)
                End If
                Exit Sub
            End If
        Next
        ' The selected KeyIncidentCB index becomes the row's key flag.
        AddLine(_Type, NameCB.Text, ClassCB.Text, Number, KeyIncidentCB.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Appends one row; the tags set here are what OKBtn saves and what AddBtn checks for
    ''' duplicates, while the cell values are only for display.
    ''' </summary>
    Sub AddLine(ByVal Type As Integer, ByVal Name As String, ByVal Classification As String, ByVal ObjectNumber As Integer, ByVal KeyIncident As Integer)
        ' Always appends after the last row: with 3 rows, the new row is 4.
        Dim newrow As Integer = GridControl1.RowCount + 1
        GridControl1.Rows.InsertRange(newrow, 1)
        GridControl1.RowHeights(newrow) = 25
        For intcount As Integer = 1 To GridControl1.ColCount
            GridControl1(newrow, intcount).Enabled = False
            GridControl1(newrow, intcount).Font.Facename = "Arial"
            GridControl1(newrow, intcount).Font.Size = 9
            GridControl1(newrow, intcount).VerticalAlignment = GridVerticalAlignment.Middle
        Next
        GridControl1(newrow, 1).CellType = GridCellTypeName.Image
        Select Case Type
            Case 0 ' Device incidents
                GridControl1(newrow, 1).CellValue = My.Resources.server_24.ToBitmap
            Case 1 ' Service incidents
                GridControl1(newrow, 1).CellValue = My.Resources.process_24.ToBitmap
            Case 10 ' Problem incident
                GridControl1(newrow, 1).CellValue = My.Resources.fix_24.ToBitmap
        End Select
        ' Column 1 keeps the type, column 2 the object number and column 4 the key flag as tags.
        GridControl1(newrow, 1).Tag = Type
        GridControl1(newrow, 2).CellValue = Name
        GridControl1(newrow, 2).Tag = ObjectNumber
        GridControl1(newrow, 3).CellValue = Classification
        GridControl1(newrow, 4).CellType = GridCellTypeName.Image
        ' Any non-zero flag shows the key icon; 0 shows the clear icon.
        If KeyIncident = 0 Then
            GridControl1(newrow, 4).CellValue = My.Resources.Clear24ico.ToBitmap
        Else
            GridControl1(newrow, 4).CellValue = My.Resources.primary_key_24.ToBitmap
        End If
        GridControl1(newrow, 4).Tag = KeyIncident
    End Sub


    ''' <summary>
    ''' Clicking the header row (index 0) disables removal; clicking a data row enables it.
    ''' </summary>
    Private Sub GridControl1_CellClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles GridControl1.CellClick
        If e.RowIndex > 0 Then
            RemoveBtn.Enabled = True
        Else
            RemoveBtn.Enabled = False
            Exit Sub
        End If
    End Sub
End Class
