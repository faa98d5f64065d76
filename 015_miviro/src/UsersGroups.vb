Imports System.Data.SqlClient
''' <summary>
''' Form for creating or editing one users group: its name, its description and its list of member
''' accounts. Accounts that are not members are offered in UsersCB, and members are shown in
''' ListBox1. Pressing OK writes the group row and rewrites its member rows.
''' </summary>
Public Class UsersGroups
    ''' <summary>
    ''' True when an existing group row is being edited. The save handler also sets it after a
    ''' successful insert, so a second OK press updates that row instead of inserting another one.
    ''' </summary>
    Dim UpdateData As Boolean
    ''' <summary>
    ''' ugnumber of the group. It is 0 for a new group until the insert returns the identity value.
    ''' </summary>
    Dim GroupNumber As Integer
    Dim us(10000, 2) As String
    Dim usc As Integer
    Dim x As Integer
    Dim y As Integer
    ''' <summary>
    ''' users maps unumber to the display text "First Last (uname)", and usersBack maps that same
    ''' text back to unumber. Because usersBack is keyed by text, two accounts with identical
    ''' display text share one key, and the last row read wins.
    ''' </summary>
    Dim users As New Dictionary(Of Integer, String)
    Dim usersBack As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Both parameters are optional, so calling with no arguments opens the form for a new group.
    ''' The back panel gradient uses the shared colours FormBackColor1 and FormBackColor2.
    ''' </summary>
    Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        InitializeComponent()
        GroupNumber = RecordNumber
        Me.UpdateData = UpdateData
        Me.BackPanel.Appearance.BackColor = FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
    End Sub
    ''' <summary>
    ''' Runs only when opendb reports 1. It fills both lookup dictionaries and the combo from
    ''' accounts whose deleted flag is 0. When editing, it also fills the name and description and
    ''' moves each current member from the combo into the list.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim con As SqlClient.SqlConnection = New SqlClient.SqlConnection(connectionstring)
        If opendb(con) = 1 Then
            cmd = New SqlClient.SqlCommand("SELECT * FROM accounts  where deleted = 0", con)
            reader = cmd.ExecuteReader()
            usc = 0
            While reader.Read
                ' Indexing a Dictionary by key adds or overwrites the entry, so a repeated unumber
                ' replaces its earlier text and does not throw.
                users(reader("unumber")) = reader("Fname") + " " + reader("Lname") + " (" + reader("uname") + ")"
                usersBack(reader("Fname") + " " + reader("Lname") + " (" + reader("uname") + ")") = reader("unumber")
                UsersCB.Items.Add(reader("Fname") + " " + reader("Lname") + " (" + reader("uname") + ")")
            End While
            reader.Close()
            If UpdateData Then
                cmd = New SqlClient.SqlCommand("SELECT * FROM users_groups where ugnumber = " & GroupNumber, con)
                reader = cmd.ExecuteReader()
                If reader.Read() Then
                    ' Columns are read by position: 1 is used as the group name and 2 as the
                    ' description.
                    TextBox1.Text = reader(1)
                    TextBox2.Text = reader(2)
                    reader.Close()
                    Try
                        cmd = New SqlClient.SqlCommand("SELECT * FROM users_groups_array where ugnumber  =  " & GroupNumber, con)
                        reader = cmd.ExecuteReader()
                        While reader.Read()
                            Dim del As Integer = 0
                            ' Column 2 of users_groups_array is used as the unumber. A member
                            ' whose account was not loaded is missing from users, so the lookup
                            ' throws. The Catch then logs the error, and any members after it are
                            ' not listed.
                            ListBox1.Items.Add(users(reader(2)))
                            ' FindString matches by prefix and returns the first item that starts
                            ' with the text. It returns -1 when nothing matches, which makes
                            ' RemoveAt throw into the same Catch.
                            del = UsersCB.FindString(users(reader(2)))
                            UsersCB.Items.RemoveAt(del)
                        End While
                    Catch
                        writelog(2, "Unable to load group users " + Err().Description)
                    End Try
                End If
                reader.Close()
            End If
        End If

        reader = Nothing
        cmd = Nothing
        closedb(con)
        con = Nothing
        ' Each button is enabled only while its source list has items. Calling the selection
        ' handler sets the move buttons for the current selection.
        AddBtn.Enabled = UsersCB.Items.Count <> 0
        RemoveBtn.Enabled = ListBox1.Items.Count <> 0
        ListBox1_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Button5 moves the selection up and is enabled unless the selected item is the first. Button6
    ''' moves it down and is enabled unless the selected item is the last. With three items and
    ''' index 2 selected, only Button5 is enabled.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Button5.Enabled = False
        Button6.Enabled = False
        If ListBox1.SelectedItems.Count > 0 Then
            If ListBox1.SelectedIndices(0) > 0 Then
                Button5.Enabled = True
            End If
            If ListBox1.SelectedIndices(0) < ListBox1.Items.Count - 1 Then
                Button6.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Swaps the selected item with the one above it. Trace with A,B,C and c=2: removing index 2
    ''' and then 1 leaves A; inserting B at 1 and then C at 1 gives A,C,B; index 1 (C) stays
    ''' selected.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If ListBox1.SelectedIndex > 0 Then
                Dim c As Integer = ListBox1.SelectedIndex
                Dim c1, c2
                c1 = ListBox1.Items(c)
                c2 = ListBox1.Items(c - 1)
                ListBox1.Items.RemoveAt(c)
                ListBox1.Items.RemoveAt(c - 1)
                ListBox1.Items.Insert(c - 1, c2)
                ListBox1.Items.Insert(c - 1, c1)
                ListBox1.SelectedItem = ListBox1.Items(c - 1)
            End If
        Catch
            writelog(2, "Error 192 " + Err().Description)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected item with the one below it. Trace with A,B,C and c=0: removing index 0
    ''' twice leaves C; inserting B at 0 and A at 1 gives B,A,C; index 1 (A) stays selected. With no
    ''' selection, SelectedIndex is -1, so Items(-1) throws and the error is logged.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            If ListBox1.SelectedIndex < ListBox1.Items.Count - 1 Then
                Dim c As Integer = ListBox1.SelectedIndex
                Dim c1, c2
                c1 = ListBox1.Items(c)
                c2 = ListBox1.Items(c + 1)
                ListBox1.Items.RemoveAt(c)
                ListBox1.Items.RemoveAt(c)
                ListBox1.Items.Insert(c, c2)
                ListBox1.Items.Insert(c + 1, c1)
                ListBox1.SelectedItem = ListBox1.Items(c + 1)
            End If
        Catch
            writelog(2, "Error 193 " + Err().Description)
        End Try
    End Sub

    ''' <summary>
    ''' The order of steps is: require a name, reject a name used by another group, insert the group
    ''' if it is new, replace its member rows, then write the name and description. The form closes
    ''' with DialogResult OK only if every step gets through.
    ''' </summary>
    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim ntf As New Notification
        Try
            Dim cmd As SqlClient.SqlCommand
            Dim con As SqlClient.SqlConnection = New SqlClient.SqlConnection(connectionstring)
            If TextBox1.Text = "" Then
                ntf.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Group name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If
            Dim reader As SqlClient.SqlDataReader
            If opendb(con) = 1 Then
                cmd = New SqlClient.SqlCommand("SELECT * FROM users_groups where ugname= @ugname", con)
                cmd.Parameters.AddWithValue("@ugname", TextBox1.Text)
                reader = cmd.ExecuteReader()
                While reader.Read
                    ' When editing, the group's own row matches its own name and is skipped. Only
                    ' a different ugnumber counts as a duplicate.
                    If reader(0) <> GroupNumber Then
                        ntf.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Group already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        reader = Nothing
                        cmd = Nothing
                        closedb(con)
                        con = Nothing
                        Exit Sub
                    End If
                End While
                reader.Close()
                If Not UpdateData Then
                    Try
                        ' The insert and SCOPE_IDENTITY run in one batch, so ExecuteScalar returns
                        ' the ugnumber just created in the same scope.
                        cmd = New SqlClient.SqlCommand("insert into users_groups (ugname,ugdescp,site) VALUES (@ugname,@ugdescp,@site); SELECT CAST(SCOPE_IDENTITY() AS int)", con)
                        cmd.Parameters.AddWithValue("@ugname", TextBox1.Text)
                        cmd.Parameters.AddWithValue("@ugdescp", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@site", LoggedInUserSiteNumber)
                        GroupNumber = cmd.ExecuteScalar()
                        UpdateData = True
                    Catch
                        writelog(2, "Unable to insert new users group " + Err().Description)
                        ntf.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save users group", Notification.DialogModeEnum.ShowDialog, Me)
                        closedb(con)
                        Exit Sub
                    End Try
                End If

                Try
                    ' Membership is replaced as a whole: every row for the group is deleted, then
                    ' one row is inserted for each ListBox1 item, in the list's current order.
                    ExecuteSQLStmt("delete from users_groups_array where ugnumber  =  " & GroupNumber)
                Catch
                    writelog(2, "Unable to remove old users from users group " + Err().Description)
                End Try
                For x = 0 To ListBox1.Items.Count - 1
                    ' usersBack turns each display string back into its unumber. The loop counter
                    ' is the class field x.
                    ExecuteSQLStmt("insert into users_groups_array (ugnumber,unumber) VALUES ( '" & GroupNumber & "','" & usersBack(ListBox1.Items(x)) & "')")
                Next
                Try
                    ' These updates also run straight after an insert, where they write the same
                    ' values that were just inserted.
                    cmd = New SqlClient.SqlCommand("update users_groups set ugname = @ugname where ugnumber = @ugnumber", con)
                    cmd.Parameters.AddWithValue("@ugname", TextBox1.Text)
                    cmd.Parameters.AddWithValue("@ugnumber", GroupNumber)
                    cmd.ExecuteNonQuery()
                    cmd = New SqlClient.SqlCommand("update users_groups set ugdescp = @ugdescp where ugnumber = @ugnumber", con)
                    cmd.Parameters.AddWithValue("@ugdescp", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@ugnumber", GroupNumber)
                    cmd.ExecuteNonQuery()
                Catch
                    writelog(2, "Unable to save user group changes " + Err().Description)
                    ntf.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save users group", Notification.DialogModeEnum.ShowDialog, Me)
                    closedb(con)
                    Exit Sub
                End Try
                ' DialogResult OK tells the caller the save finished. The cleanup lines after
                ' Close still run once Close returns.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
            reader = Nothing
            cmd = Nothing
            closedb(con)
            con = Nothing
        Catch
            writelog(2, "Unable to save users group " + Err().Description)
        End Try
    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only text equal to a display string in users is accepted, so typed text that matches no
    ''' account is rejected. The chosen entry is then moved from the combo to the end of the list.
    ''' </summary>
    Private Sub AddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click
        Dim ntf As New Notification
        If UsersCB.Text = "" Then
            ntf.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "No user selected", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        If users.ContainsValue(UsersCB.Text) = False Then
            ntf.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "User does not exist", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        ListBox1.Items.Add(UsersCB.Text)
        UsersCB.Items.RemoveAt(UsersCB.FindStringExact(UsersCB.Text))
        UsersCB.Text = ""
        AddBtn.Enabled = UsersCB.Items.Count <> 0
        RemoveBtn.Enabled = ListBox1.Items.Count <> 0
    End Sub

    Private Sub RemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtn.Click
        Dim ntf As New Notification
        ' With nothing selected, SelectedItem is Nothing. VB compares Nothing as equal to "", so
        ' the message is shown.
        If ListBox1.SelectedItem = "" Then
            ntf.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "User name to remove is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        ' The removed member goes back to the end of the combo, not to its earlier position.
        UsersCB.Items.Add(ListBox1.SelectedItem)
        ListBox1.Items.Remove(ListBox1.SelectedItem)
        AddBtn.Enabled = UsersCB.Items.Count <> 0
        RemoveBtn.Enabled = ListBox1.Items.Count <> 0
    End Sub
End Class
