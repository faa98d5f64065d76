' Edits one duty record in a SQL Server database: its name, description, site, a default contact
' that is either a user or a group, two flags for when that contact is used, and its list of
' supervisors. Load fills the controls from the Sites, Duty and Duty_Users tables. The search, add
' and remove buttons then move people between a result list and a supervisor list, keeping
' PossibleUsers and Usersinduty keyed by the same display text as the list items. Removing a
' supervisor who still has future shifts queues the number in UsersToDelete, which OKBtn_Click
' settles with a prompt before it inserts or updates the duty and brings Duty_Users into line with
' the supervisor list.
Imports System.Data.SqlClient

''' <summary>
''' Dialog form whose result is signalled through DialogResult: OK after a successful save,
''' otherwise the form just closes.
''' </summary>
Public Class Duties
    ''' <summary>
    ''' True means the form edits the existing duty DutyNumber, so Load reads it and OK runs an
    ''' UPDATE; False means OK inserts a new row.
    ''' </summary>
    Private UpdateData As Boolean
    ''' <summary>
    ''' Key of the duty being edited, 0 for a new one until the INSERT's SCOPE_IDENTITY result is
    ''' stored here.
    ''' </summary>
    Private DutyNumber As Integer
    ''' <summary>
    ''' Last search results, keyed by "uname - fname lname" (the ListBox1 item text), with the
    ''' account number as a string value.
    ''' </summary>
    Public PossibleUsers As New Dictionary(Of String, String)
    ''' <summary>
    ''' Current supervisors, keyed by the same display text as the ListBox2 items and holding the
    ''' account number as a string; the two must stay in step because removal and saving look
    ''' numbers up by item text.
    ''' </summary>
    Public Usersinduty As New Dictionary(Of String, String)
    ''' <summary>
    ''' Account numbers removed from the supervisor list while they still had future shifts in this
    ''' duty; OKBtn_Click asks about each one.
    ''' </summary>
    Public UsersToDelete As New List(Of Integer)
    ''' <summary>
    ''' Filled by loadusers and loadgroups with number-to-display-text pairs; each load clears its
    ''' own dictionary first so repeated loads don't hit duplicate keys.
    ''' </summary>
    Dim users As New Dictionary(Of Integer, String)
    Dim groups As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' RecordNumber and UpdateData are only stored here; Load does the reading, so both must be
    ''' passed before the form is shown.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DutyNumber = RecordNumber

        Me.UpdateData = UpdateData

        ' The back panel takes its gradient colours from the shared FormBackColor1 and
        ' FormBackColor2 values.
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = CType(4, Infragistics.Win.GradientStyle)
    End Sub

    Private Sub Duties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting this raises RadioButton1_CheckedChanged when the value changes, which fills the
        ' default-contact combo with users before any stored value is applied.
        RadioButton1.Checked = True
        UltraComboEditor1.Items.Add("")
        Dim MyConnection As New SqlConnection(connectionstring)
        Dim MyCommand As SqlCommand
        Dim MyDR As SqlDataReader

        Button6.Enabled = 0
        ' The site whose Number is 0 becomes the initial selection for a new duty; an edited duty
        ' then overrides it with its stored site.
        Dim firstSite As String = ""

        If opendb(MyConnection) = 1 Then
            MyCommand = New SqlCommand("SELECT Number , Name FROM Sites where status = 0 order by name", MyConnection)
            MyDR = MyCommand.ExecuteReader()
            Do While MyDR.Read
                ' Each site row is added to the combo whether or not it is the default, so the
                ' default is also selectable.
                If MyDR("Number") = 0 Then
                    firstSite = MyDR("Name")
                End If
                Me.ComboBox16.Items.Add(MyDR("Name"))
            Loop
            MyDR.Close()
            ComboBox16.Text = firstSite

            ' All reads for an existing duty share one Try, so a failure in any of them is only
            ' logged and the form opens with whatever was filled so far.
            If UpdateData = True Then
                Try
                    MyCommand = New SqlCommand("SELECT * from Duty where dnumber = " & DutyNumber, MyConnection)
                    MyDR = MyCommand.ExecuteReader()
                    If MyDR.Read Then
                        TextBox1.Text = MyDR("dname")
                        TextBox2.Text = MyDR("ddescp")
                        ComboBox16.Text = GetSiteName(MyDR("Site"))

                        ' DefaultUserType 1 selects users and 2 selects groups; any other stored
                        ' value falls back to users, matching how OKBtn_Click writes only 1 or 2.
                        Select Case MyDR("DefaultUserType")
                            Case 1
                                RadioButton1.Checked = True
                            Case 2
                                RadioButton2.Checked = True
                            Case Else
                                RadioButton1.Checked = True
                        End Select

                        ' The combo text is rebuilt in the same "Full Name (uname)" form that
                        ' loadusers produces and OKBtn_Click parses back, so a user saved earlier
                        ' round-trips; 0 means no default contact.
                        If MyDR("ObjectNumber") > 0 Then
                            Select Case MyDR("DefaultUserType")
                                Case 1
                                    UltraComboEditor1.Text = get_user_full_name(MyDR("ObjectNumber")) & " (" & get_user_name(MyDR("ObjectNumber"), True) & ")"
                                Case 2
                                    UltraComboEditor1.Text = get_group_name(MyDR("ObjectNumber"))
                                Case Else
                                    UltraComboEditor1.Text = get_user_full_name(MyDR("ObjectNumber")) & " (" & get_user_name(MyDR("ObjectNumber"), True) & ")"
                            End Select
                        Else
                            UltraComboEditor1.Text = ""
                        End If

                        ' The checkboxes are only ever switched on here, so their designer
                        ' defaults stand when the stored value is not 1.
                        If MyDR("UseWhenShiftMissing") = 1 Then
                            CheckBox10.Checked = True
                        End If

                        If MyDR("AlwaysUseThisContact") = 1 Then
                            CheckBox11.Checked = True
                        End If

                    End If
                    MyDR.Close()

                    ' Only supervisor rows (PermissionId 1) that are not soft-deleted, on accounts
                    ' that are not deleted, are shown, and each display text is added both to
                    ' ListBox2 and as a Usersinduty key.
                    MyCommand = New SqlCommand("SELECT Duty_Users.UserID,  Accounts.Uname , Accounts.Fname , Accounts.Lname , Accounts.unumber as ANumber FROM Duty_Users INNER JOIN Accounts ON Duty_Users.Userid = Accounts.Unumber WHERE PermissionId = 1 and Duty_Users.DutyID = " & DutyNumber & " and accounts.deleted = 0 and Duty_Users.deleted = 0 ORDER BY Accounts.Fname , Accounts.Lname", MyConnection)
                    MyDR = MyCommand.ExecuteReader()
                    Do While MyDR.Read
                        ListBox2.Items.Add(MyDR("Uname") & " - " & MyDR("Fname") & " " & MyDR("Lname"))
                        Usersinduty.Add(MyDR("Uname") & " - " & MyDR("Fname") & " " & MyDR("Lname"), MyDR("ANumber").ToString)
                    Loop
                    MyDR.Close()
                Catch
                    writelog(2, "Unable to open duty settings " & Err.Description)
                End Try
            End If
        End If

        ' Remove is only usable when there is at least one supervisor to remove.
        If ListBox2.Items.Count > 0 Then
            Button2.Enabled = 1
        Else
            Button2.Enabled = 0
        End If

        MyDR = Nothing
        MyCommand = Nothing
        closedb(MyConnection)
        MyConnection = Nothing
    End Sub
    ''' <summary>
    ''' Searches accounts by prefix and lists those not already supervisors in ListBox1, replacing
    ''' the previous results.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Trim(TextBox3.Text) = "" Then
            Dim MyNotify As New Notification

            MyNotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "User name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        Dim MyConnection As New SqlConnection(connectionstring)
        Dim MyCommand As SqlCommand
        Dim MyDR As SqlDataReader

        ' Found only becomes 1 when a new PossibleUsers entry is made, so if every match is
        ' already a supervisor the "No match" message still appears.
        Dim Found As Integer = 0

        ListBox1.Items.Clear()
        PossibleUsers.Clear()

        If opendb(MyConnection) = 1 Then

            ' The search text is passed as a parameter and matched as a prefix of any of the three
            ' name columns; for example "jo" matches uname "jones" or fname "John".
            MyCommand = New SqlCommand("SELECT unumber, uname, fname, lname FROM Accounts where deleted = 0 and (uname LIKE @search + '%' or fname LIKE @search + '%' or lname LIKE @search + '%')", MyConnection)
            MyCommand.Parameters.AddWithValue("@search", TextBox3.Text)
            MyDR = MyCommand.ExecuteReader()
            Do While MyDR.Read
                ' Accounts already in Usersinduty are skipped, so nobody can be added twice
                ' through the result list.
                If Not Usersinduty.ContainsKey(MyDR("Uname") & " - " & MyDR("Fname") & " " & MyDR("Lname")) Then
                    ListBox1.Items.Add(MyDR("Uname") & " - " & MyDR("Fname") & " " & MyDR("Lname"))
                    ' Two accounts that produce the same display text both appear in ListBox1 but
                    ' only the first keeps its number in PossibleUsers.
                    If Not PossibleUsers.ContainsKey(MyDR("Uname") & " - " & MyDR("Fname") & " " & MyDR("Lname")) Then
                        Found = 1
                        PossibleUsers.Add(MyDR("Uname") & " - " & MyDR("Fname") & " " & MyDR("Lname"), MyDR("unumber").ToString)
                    End If
                End If
            Loop
            MyDR.Close()
        End If

        MyDR = Nothing
        MyCommand = Nothing
        closedb(MyConnection)
        MyConnection = Nothing

        ' Add is only usable while the result list still has entries.
        If ListBox1.Items.Count > 0 Then
            Button6.Enabled = 1
        Else
            Button6.Enabled = 0
        End If

        If Found = 0 Then
            Dim MyNotify As New Notification

            MyNotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "No match was found for " & TextBox3.Text, Notification.DialogModeEnum.ShowDialog, Me)
        End If

    End Sub
    ''' <summary>
    ''' Moves the selected search result into the supervisor list; any failure, such as no selection
    ''' or a display text already in Usersinduty, is swallowed by the outer Catch.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            If ListBox1.Items.Count > 0 Then
                Try
                    ' A person removed earlier and added back no longer needs the future-shift
                    ' prompt, so the number is dropped from UsersToDelete.
                    If UsersToDelete.Contains(PossibleUsers(ListBox1.SelectedItem)) Then
                        UsersToDelete.Remove(PossibleUsers(ListBox1.SelectedItem))
                    End If
                Catch
                End Try

                ' ListBox2 and Usersinduty receive the same text key, keeping the pairing that
                ' Button2_Click and OKBtn_Click rely on.
                ListBox2.Items.Add(ListBox1.SelectedItem)
                Usersinduty.Add(ListBox1.SelectedItem, PossibleUsers(ListBox1.SelectedItem))
                ListBox1.Items.Remove(ListBox1.SelectedItem)
            End If

            If ListBox1.Items.Count > 0 Then
                Button6.Enabled = 1
            Else
                Button6.Enabled = 0
            End If

            If ListBox2.Items.Count > 0 Then
                Button2.Enabled = 1
            Else
                Button2.Enabled = 0
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Removes the selected supervisor; if the duty already exists and this person has shifts
    ''' starting after now, the number is queued in UsersToDelete so the save asks what to do with
    ''' those shifts.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim UserNumber As Integer = 0
        Try
            If ListBox2.Items.Count > 0 Then
                ' The account number is found by the selected item's display text; with no
                ' selection SelectedIndex is -1, the lookup raises and the outer Catch ends the
                ' handler.
                UserNumber = Usersinduty(CStr(ListBox2.Items(ListBox2.SelectedIndex)))

                Dim found As Boolean = False
                ' A new duty has DutyNumber 0 and no dutydetails rows yet, so the check is
                ' skipped.
                If DutyNumber > 0 Then
                    Try
                        Using conn As New SqlConnection(connectionstring)
                            ' Only shifts whose starttime is later than the current time,
                            ' formatted as yyyy-MM-dd HH:mm:ss, count; one such row is enough to
                            ' queue the user.
                            Using comm As New SqlCommand("SELECT userid FROM dutydetails where dutyid = " & DutyNumber & " and userid = " & UserNumber & " and starttime > '" & GetTime(Now, "yyyy-MM-dd HH:mm:ss") & "'", conn)
                                conn.Open()

                                Using dr As SqlDataReader = comm.ExecuteReader
                                    If dr.Read Then
                                        Try
                                            If Not UsersToDelete.Contains(UserNumber) Then
                                                UsersToDelete.Add(UserNumber)
                                            End If
                                        Catch
                                        End Try
                                    End If
                                End Using
                            End Using
                        End Using
                    Catch

                        writelog(2, "Unable to check if supervisor has shifts in duty " & Err.Description)
                    End Try
                End If

                ' The entry is removed even if the shift check failed, so the list always reflects
                ' the click.
                Usersinduty.Remove(ListBox2.SelectedItem)
                ListBox2.Items.Remove(ListBox2.SelectedItem)
            End If

            If ListBox2.Items.Count > 0 Then
                Button2.Enabled = 1
            Else
                Button2.Enabled = 0
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Fires on both checking and unchecking; checking clears the combo and loads users, while the
    ''' unchecked branch loads groups.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            UltraComboEditor1.Items.Clear()
            loadusers()
        Else
            loadgroups()
        End If
    End Sub
    ''' <summary>
    ''' Fills the combo with a leading blank entry and every non-deleted account as "Fname Lname
    ''' (uname)", the format OKBtn_Click splits on the parentheses.
    ''' </summary>
    Public Sub loadusers()
        users.Clear()
        UltraComboEditor1.Items.Add("")
        Dim MyConnection As New SqlClient.SqlConnection(connectionstring)
        Dim MyCommand As SqlClient.SqlCommand
        Dim MyDR As SqlClient.SqlDataReader

        If opendb(MyConnection) = 1 Then
            MyCommand = New SqlClient.SqlCommand("select unumber , uname , lname , fname from accounts where deleted = 0 ", MyConnection)
            MyDR = MyCommand.ExecuteReader()

            Do While MyDR.Read
                ' users is keyed by account number, so a duplicate number in the result would
                ' raise here.
                users.Add(MyDR("Unumber"), MyDR("Fname") & " " & MyDR("Lname") & " (" & MyDR("uname") & ")")
                UltraComboEditor1.Items.Add(MyDR("Fname") & " " & MyDR("Lname") & " (" & MyDR("uname") & ")")
            Loop
            MyDR.Close()
            ' The blank first entry is selected, leaving no default contact until one is chosen.
            If UltraComboEditor1.Items.Count > 0 Then
                UltraComboEditor1.SelectedIndex = 0
            End If
        End If

        MyDR = Nothing
        MyCommand = Nothing
        closedb(MyConnection)
        MyConnection = Nothing
    End Sub
    ''' <summary>
    ''' Same as loadusers but for Users_Groups, showing the bare group name, which OKBtn_Click
    ''' resolves back with get_group_number.
    ''' </summary>
    Public Sub loadgroups()
        groups.Clear()
        UltraComboEditor1.Items.Add("")
        Dim MyConnection As New SqlClient.SqlConnection(connectionstring)
        Dim MyCommand As SqlClient.SqlCommand
        Dim MyDR As SqlClient.SqlDataReader

        If opendb(MyConnection) = 1 Then
            MyCommand = New SqlClient.SqlCommand("select Ugnumber, ugname from Users_Groups ", MyConnection)
            MyDR = MyCommand.ExecuteReader()

            Do While MyDR.Read
                ' groups is keyed by group number and cleared at the start, so each load rebuilds
                ' it from scratch.
                groups.Add(MyDR("Ugnumber"), MyDR("ugname"))
                UltraComboEditor1.Items.Add(MyDR("ugname"))
            Loop
            MyDR.Close()
            If UltraComboEditor1.Items.Count > 0 Then
                UltraComboEditor1.SelectedIndex = 0
            End If
        End If

        MyDR = Nothing
        MyCommand = Nothing
        closedb(MyConnection)
        MyConnection = Nothing
    End Sub
    ''' <summary>
    ''' Mirror of RadioButton1_CheckedChanged: checking clears the combo and loads groups,
    ''' unchecking loads users.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            UltraComboEditor1.Items.Clear()
            loadgroups()
        Else
            loadusers()
        End If
    End Sub
    ''' <summary>
    ''' With no default contact the two contact flags are meaningless, so both are cleared and
    ''' disabled; choosing a contact enables them again.
    ''' </summary>
    Private Sub UltraComboEditor1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraComboEditor1.ValueChanged
        If UltraComboEditor1.Text = "" Then
            CheckBox10.Checked = 0
            CheckBox10.Enabled = 0
            CheckBox11.Checked = 0
            CheckBox11.Enabled = 0
        Else
            CheckBox10.Enabled = 1
            CheckBox11.Enabled = 1
        End If
    End Sub
    ''' <summary>
    ''' CheckBox10 and CheckBox11 exclude each other: ticking one unticks and disables the other,
    ''' and unticking it enables the other again.
    ''' </summary>
    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        If CheckBox11.Checked Then
            CheckBox10.Checked = 0
            CheckBox10.Enabled = 0
        Else
            CheckBox10.Enabled = 1
        End If
    End Sub
    ''' <summary>
    ''' Same exclusion rule seen from CheckBox10, so at most one of UseWhenShiftMissing and
    ''' AlwaysUseThisContact is saved as 1.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked Then
            CheckBox11.Checked = 0
            CheckBox11.Enabled = 0
        Else
            CheckBox11.Enabled = 1
        End If
    End Sub
    ''' <summary>
    ''' Validates the form, resolves the default contact, settles queued supervisor removals, writes
    ''' the duty row and then syncs Duty_Users; any exception is logged and the form stays open.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim MyConnection As New SqlClient.SqlConnection(connectionstring)
        Dim MyDR As SqlClient.SqlDataReader = Nothing
        Try
            Dim MyCommand As SqlClient.SqlCommand

            If opendb(MyConnection) = 1 Then
                Dim DefaultUserType As Integer
                Dim ToStoreTrue As Integer
                Dim ToStoreFalse As Integer
                Dim UserToDelete As New List(Of Integer)

                ' Each validation failure shows a message, closes the connection and exits without
                ' saving, in this order: name, supervisors, site, name already used.
                If TextBox1.Text = "" Then
                    Dim MyNotify As New Notification

                    MyNotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Duty name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    MyDR = Nothing
                    MyCommand = Nothing
                    closedb(MyConnection)
                    MyConnection = Nothing
                    Exit Sub
                End If

                If ListBox2.Items.Count = 0 Then
                    Dim MyNotify As New Notification

                    MyNotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Supervisor is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    MyDR = Nothing
                    MyCommand = Nothing
                    closedb(MyConnection)
                    MyConnection = Nothing
                    Exit Sub
                End If

                If ComboBox16.Text = "" Then
                    Dim MyNotify As New Notification

                    MyNotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Site is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    MyDR = Nothing
                    MyCommand = Nothing
                    closedb(MyConnection)
                    MyConnection = Nothing
                    Exit Sub
                End If


                ' A duty name is unique: any row with the same dname whose first column is not
                ' DutyNumber blocks the save; for a new duty DutyNumber is 0.
                MyCommand = New SqlClient.SqlCommand("SELECT * FROM duty where dname  =  @dname", MyConnection)
                MyCommand.Parameters.AddWithValue("@dname", TextBox1.Text)
                MyDR = MyCommand.ExecuteReader()

                Do While MyDR.Read
                    If MyDR(0) <> DutyNumber Then
                        Dim MyNotify As New Notification

                        MyNotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Duty name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        MyDR.Close()
                        MyDR = Nothing
                        MyCommand = Nothing
                        closedb(MyConnection)
                        MyConnection = Nothing
                        Exit Sub
                    End If
                Loop
                MyDR.Close()

                Dim DefaultUser As Integer = 0

                ToStoreTrue = 0
                ToStoreFalse = 0
                DefaultUser = 0
                DefaultUserType = 0

                ' DefaultUserType is 1 for users and 2 for groups, the same codes Load reads back.
                If RadioButton1.Checked Then
                    DefaultUserType = 1
                Else
                    DefaultUserType = 2
                End If


                If CheckBox10.Checked Then
                    ToStoreTrue = 1
                Else
                    ToStoreTrue = 0
                End If

                If CheckBox11.Checked Then
                    ToStoreFalse = 1
                Else
                    ToStoreFalse = 0
                End If

                Dim tMyString As String = ""

                ' With text in the combo, the contact must resolve to a nonzero number, otherwise
                ' the save stops with "No such user" or "No such group".
                If UltraComboEditor1.Text <> "" Then
                    Try
                        If RadioButton1.Checked Then
                            Dim MyArr As Array

                            ' For "John Smith (jsmith)" the first Split gives "John Smith " and
                            ' "jsmith)", the second Split gives "jsmith" and "", so tMyString is
                            ' "jsmith"; text without "(" makes MyArr(1) raise, the empty Catch
                            ' swallows it and tMyString stays "".
                            MyArr = Split(UltraComboEditor1.Text, "(")

                            If MyArr.Length > 0 Then
                                MyArr = Split(MyArr(1), ")")
                                tMyString = Trim(MyArr(0))
                                If tMyString <> "" Then
                                    DefaultUser = get_user_number(tMyString)
                                End If
                            Else
                                Exit Try
                            End If
                        Else
                            tMyString = Trim(UltraComboEditor1.Text)
                            If tMyString <> "" Then
                                DefaultUser = get_group_number(tMyString)
                            End If
                        End If
                    Catch
                    End Try

                    ' A blank parsed name or a lookup result of 0 both mean the contact cannot be
                    ' stored.
                    If tMyString = "" Or DefaultUser = 0 Then
                        closedb(MyConnection)
                        Select Case DefaultUserType
                            Case 1
                                Dim MyNotify As New Notification

                                MyNotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "No such user", Notification.DialogModeEnum.ShowDialog, Me)
                                Exit Sub
                            Case 2
                                Dim MyNotify As New Notification

                                MyNotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "No such group", Notification.DialogModeEnum.ShowDialog, Me)
                                Exit Sub
                        End Select
                        Exit Sub
                    End If

                Else
                    DefaultUser = 0
                End If

                ' Only an existing duty can have queued removals, since Button2_Click queues
                ' nothing while DutyNumber is 0.
                If DutyNumber > 0 And UsersToDelete.Count > 0 Then
                    For Each UserNum As Integer In UsersToDelete
                        Dim MyNotify As New Notification
                        ' NotificationResult is reset before each prompt so the answer read below
                        ' comes from this dialog and not an earlier one.
                        NotificationResult = 0
                        MyNotify.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, get_user_full_name(UserNum) & " supervisor is assigned within the duty. Click ok to delete his assignment or cancel to leave it.", Notification.DialogModeEnum.ShowDialog, Me)
                        ' A result of 2 deletes this person's future shifts in the duty; any other
                        ' result keeps them and sets the Duty_Users row to PermissionId 2, so it
                        ' no longer counts as a supervisor row in the reconciliation below.
                        If NotificationResult = 2 Then
                            ExecuteSQLStmt("delete from dutydetails where dutyid =  " & DutyNumber & " and userid = " & UserNum & " and starttime > '" & GetTime(Now, "yyyy-MM-dd HH:mm:ss") & "'")
                        Else
                            ExecuteSQLStmt("update Duty_Users set PermissionId = 2 where dutyid = " & DutyNumber & " and userid = " & UserNum)
                        End If
                    Next
                End If

                If UpdateData <> True Then
                    Try
                        ' Name and description go in as parameters, and the appended SELECT
                        ' returns the new identity, which becomes DutyNumber for the rows that
                        ' follow.
                        Using InsertCommand As New SqlClient.SqlCommand("insert into duty (dname,ddescp,site,DutyTimeFramesNumber, FollowTheSun, DefaultUserType, ObjectNumber, UseWhenShiftMissing, AlwaysUseThisContact) VALUES ( @dname, @ddescp,'" & get_site_number(ComboBox16.Text) & "','" & 3 & "','" & 0 & "','" & DefaultUserType & "','" & DefaultUser & "','" & ToStoreTrue & "','" & ToStoreFalse & "'); SELECT CAST(SCOPE_IDENTITY() AS int)", MyConnection)
                            InsertCommand.Parameters.AddWithValue("@dname", TextBox1.Text)
                            InsertCommand.Parameters.AddWithValue("@ddescp", TextBox2.Text)
                            DutyNumber = CInt(InsertCommand.ExecuteScalar())
                        End Using
                        ' A new duty gets three time-frame rows, indices 0 to 2, covering one day
                        ' in eight-hour steps; a failure here is logged and stops the save with
                        ' the duty row already written.
                        ExecuteSQLStmt("insert into DutyTimeFrames (dutyid,TimeFrameIndex,StartTime,EndTime) VALUES ( '" & DutyNumber & "','" & 0 & "','" & "01/01/2001 00:00" & "','" & "01/01/2001 08:00" & "')")
                        ExecuteSQLStmt("insert into DutyTimeFrames (dutyid,TimeFrameIndex,StartTime,EndTime) VALUES ( '" & DutyNumber & "','" & 1 & "','" & "01/01/2001 08:00" & "','" & "01/01/2001 16:00" & "')")
                        ExecuteSQLStmt("insert into DutyTimeFrames (dutyid,TimeFrameIndex,StartTime,EndTime) VALUES ( '" & DutyNumber & "','" & 2 & "','" & "01/01/2001 16:00" & "','" & "01/02/2001 00:00" & "')")

                    Catch
                        writelog(2, "Unable to save new duty " & Err.Description)
                        closedb(MyConnection)
                        Exit Sub
                    End Try
                End If

                If UpdateData = True Then
                    Try
                        ' An edit updates the name, description and site first, then the
                        ' default-contact settings in a second statement; a failure in either is
                        ' logged and leaves the form open.
                        Using UpdateCommand As New SqlClient.SqlCommand("update duty set dname = @dname , ddescp = @ddescp , site = '" & get_site_number(ComboBox16.Text) & "' where dnumber = " & DutyNumber, MyConnection)
                            UpdateCommand.Parameters.AddWithValue("@dname", TextBox1.Text)
                            UpdateCommand.Parameters.AddWithValue("@ddescp", TextBox2.Text)
                            UpdateCommand.ExecuteNonQuery()
                        End Using
                        ExecuteSQLStmt("update duty set DefaultUserType = '" & DefaultUserType & "' , ObjectNumber = '" & DefaultUser & "' , UseWhenShiftMissing = '" & ToStoreTrue & "'  , AlwaysUseThisContact = '" & ToStoreFalse & "' where dnumber = " & DutyNumber)
                    Catch
                        writelog(2, "Unable to update duty " & Err.Description)
                        closedb(MyConnection)
                        Exit Sub
                    End Try
                End If

                ' Starts as every current supervisor row for the duty; each person still in
                ' ListBox2 is removed from it, so what remains is exactly the supervisors to
                ' soft-delete.
                Dim Usertodeletes As New List(Of Integer)

                MyCommand = New SqlClient.SqlCommand("SELECT userid , ID FROM Duty_Users where dutyid  =  '" & DutyNumber & "' and permissionid = 1", MyConnection)
                MyDR = MyCommand.ExecuteReader()

                Do While MyDR.Read
                    Usertodeletes.Add(MyDR("UserID"))
                Loop
                MyDR.Close()

                ' Every listed supervisor gets one Duty_Users row: an existing row for the pair,
                ' even one that is soft-deleted or has another PermissionId, is revived as an
                ' undeleted supervisor, otherwise a new one is inserted.
                For w = 0 To ListBox2.Items.Count - 1 ' when creating new
                    MyCommand = New SqlClient.SqlCommand("SELECT userid , ID FROM Duty_Users where dutyid  =  '" & DutyNumber & "' and userid = " & Usersinduty.Item(CStr(ListBox2.Items(w))), MyConnection)
                    MyDR = MyCommand.ExecuteReader()

                    If MyDR.Read Then
                        ExecuteSQLStmt("update Duty_Users set deleted = 0 ,  permissionid = 1 where id = " & MyDR("ID"))
                        ' The number comes from Usersinduty as a string and is converted for the
                        ' Integer list, so a person with a new row simply finds nothing to remove.
                        Usertodeletes.Remove(Usersinduty.Item(CStr(ListBox2.Items(w))))
                    Else
                        ExecuteSQLStmt("insert into Duty_Users (dutyid,UserID,PermissionId,Deleted) VALUES ( '" & DutyNumber & "','" & Usersinduty.Item(CStr(ListBox2.Items(w))) & "','" & 1 & "','" & 0 & "')")
                        Usertodeletes.Remove(Usersinduty.Item(CStr(ListBox2.Items(w))))
                    End If
                    MyDR.Close()
                Next

                ' Supervisors removed from the list are marked deleted = 1, not physically
                ' deleted, so Load and the next save can still find the row.
                For w = 0 To Usertodeletes.Count - 1
                    ExecuteSQLStmt("update Duty_Users set deleted = 1  where dutyid = " & DutyNumber & " and userid = " & Usertodeletes(w)) ' when updating
                Next

                closedb(MyConnection)
                ' DialogResult OK tells the caller the duty was saved and DutyNumber is final.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch
            ' Any exception in the save path lands here, the open reader and connection are
            ' closed, and DialogResult stays unset so the form remains open.
            writelog(2, "Unable to save duty " & Err.Description)
            If MyDR IsNot Nothing AndAlso Not MyDR.IsClosed Then
                MyDR.Close()
            End If
            closedb(MyConnection)
        End Try

    End Sub
    ''' <summary>
    ''' Closes without saving; when shown with ShowDialog the caller receives Cancel instead of the
    ''' OK set by OKBtn_Click.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
End Class
