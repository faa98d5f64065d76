Imports System.Data.SqlClient
Public Class Sites
    Private UpdateData As Boolean
    Private SiteNumber As Integer
    ''' <summary>
    ''' RecordNumber selects the site row to edit, and UpdateData switches the form between editing
    ''' that row and creating a new one, so the defaults of 0 and False open a blank form for a new
    ''' site.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)

        InitializeComponent()
        SiteNumber = RecordNumber
        Me.UpdateData = UpdateData

        ' The panel gradient takes its two colours from the shared FormBackColor1 and
        ' FormBackColor2 values.
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalBump

    End Sub

    Private Sub sites_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Add stays disabled until PrefixTxt holds non-blank text, as handled in
        ' PrefixTxt_TextChanged.
        AddBtn.Enabled = False
        ' The combo lists every system time zone, shows DisplayName and keeps the zone Id as the
        ' value, so the Id is what gets saved and looked up.
        TimeZoneCB.DataSource = TimeZoneInfo.GetSystemTimeZones()
        TimeZoneCB.SelectedIndex = 0
        TimeZoneCB.DisplayMember = "DisplayName"
        TimeZoneCB.ValueMember = "Id"
        TimeZoneCB.DataBind()
        ' With no user zone set, the local zone is picked by its display text; otherwise the
        ' user's zone Id is matched against the bound values.
        If UserTimeZoneID = "" Then
            TimeZoneCB.Text = TimeZoneInfo.Local.DisplayName
        Else
            TimeZoneCB.SelectedItem = TimeZoneCB.Items.ValueList.FindByDataValue(UserTimeZoneID)
        End If

        Dim Connection As SqlConnection
        Connection = New SqlConnection(connectionstring)
        Dim threadCTR As Integer


        Dim Command As SqlCommand
        Dim Reader As SqlDataReader
        ' The grid holds one editable-in-code column of prefixes, and it becomes the full prefix
        ' list written back on OK.
        DataGridView1.Columns.Clear()
        DataGridView1.Rows.Clear()


        DataGridView1.AllowUserToDeleteRows = False           'removes delete option to grid
        DataGridView1.AllowUserToResizeRows = False               'disable resize rows
        DataGridView1.AllowUserToAddRows = False               'disable adding of rows
        DataGridView1.EditMode = DataGridViewEditMode.EditProgrammatically       ' making the datagridview  read only
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect   'Selects full row only no individual row
        DataGridView1.Columns.Add("Prefix", "Prefix")
        DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill


        RemoveBtn.Enabled = False

        ' Site data is loaded only when opendb returns 1 and the form is in edit mode; a new site
        ' keeps empty fields.
        If opendb(Connection) = 1 Then
            If UpdateData = True Then
                Try
                    Command = New SqlCommand("SELECT * FROM sites where number = " & SiteNumber, Connection)
                    Reader = Command.ExecuteReader
                    If Reader.Read Then
                        TextBox1.Text = Reader("Name")
                        TextBox2.Text = Reader("Description")
                        ' AndAlso stops the comparison with "" from running on a DBNull value; a
                        ' null or empty zone falls back to the local zone.
                        If Reader("TimeZone") IsNot DBNull.Value AndAlso Reader("TimeZone") <> "" Then
                            TimeZoneCB.SelectedItem = TimeZoneCB.Items.ValueList.FindByDataValue(Reader("TimeZone"))
                        Else
                            TimeZoneCB.Text = TimeZoneInfo.Local.DisplayName
                        End If
                    End If
                    Reader.Close()
                    ' threadCTR stays 0, so each prefix is inserted at the top and the grid ends
                    ' up in reverse read order, e.g. rows read as 10, 20, 30 show as 30, 20, 10.
                    threadCTR = 0

                    Command = New SqlCommand("SELECT * FROM siteprefix where sitenumber = " & SiteNumber, Connection)
                    Reader = Command.ExecuteReader
                    While Reader.Read

                        DataGridView1.Rows.Insert(threadCTR)
                        DataGridView1.Item(0, threadCTR).Value = Reader("Prefix")
                    End While



                    Reader.Close()
                    SiteDictionary = Load_Sites()

                    ' Remove is only enabled when at least one prefix was loaded.
                    If DataGridView1.Rows.Count > 0 Then
                        RemoveBtn.Enabled = True
                    End If


                Catch
                    ' A load failure is logged and OK is disabled, so a partly loaded site cannot
                    ' be saved over the stored one.
                    writelog(2, "Unable to open site settings " & Err.Description)
                    OKBtn.Enabled = False
                End Try
            End If
        End If
        ' Cleanup runs whether or not the connection opened.
        Reader = Nothing
        Command = Nothing
        closedb(Connection)
        Connection = Nothing
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PrefixTxt.KeyPress
        ' Only digits, space, backspace (ChrW(8)), comma and plus are accepted from the keyboard,
        ' so "+44 20,30" can be typed while a letter is dropped.
        If e.KeyChar <> " "c And e.KeyChar <> ChrW(8) And e.KeyChar <> ","c And e.KeyChar <> "+"c Then
            If Not IsNumeric(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim Connection As SqlConnection
        Connection = New SqlConnection(connectionstring)
        Dim Reader As SqlDataReader = Nothing
        Try
            Dim Command As SqlCommand
            Dim BadDead As New Notification
            Dim RecordNumber, i As Integer

            If TextBox1.Text = "" Then
                BadDead.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Site name is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If opendb(Connection) = 1 Then
                ' The zone Id is read once here and used for both insert and update.
                Dim zone As String = TimeZoneCB.SelectedItem.DataValue
                Command = New SqlCommand("SELECT * FROM sites where status = 0 and name  =  @name", Connection)
                Command.Parameters.AddWithValue("@name", TextBox1.Text)
                Reader = Command.ExecuteReader
                While Reader.Read
                    ' The first column of each active site with the same name is compared with
                    ' SiteNumber, so when editing, the site's own row is not counted as a
                    ' duplicate.
                    If Reader.Item(0) <> SiteNumber Then
                        BadDead.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Site name already exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                        Reader.Close()
                        Reader = Nothing
                        Command = Nothing
                        closedb(Connection)
                        Connection = Nothing
                        Exit Sub
                    End If
                End While

                Reader.Close()

                ' A new site is inserted, and SCOPE_IDENTITY returns its generated key in the same
                ' batch.
                If UpdateData = False Then
                    Try


                        Command = New SqlCommand("insert into sites (name,description,status,timezone) VALUES (@name,@description,0,@timezone); SELECT CAST(SCOPE_IDENTITY() AS int)", Connection)
                        Command.Parameters.AddWithValue("@name", TextBox1.Text)
                        Command.Parameters.AddWithValue("@description", TextBox2.Text)
                        Command.Parameters.AddWithValue("@timezone", zone)
                        ' Storing the new key in SiteNumber lets the prefix inserts below attach
                        ' to the new site.
                        SiteNumber = CInt(Command.ExecuteScalar())
                    Catch
                        writelog(2, "Unable to save new site " & Err.Description)
                        ' Rethrowing sends the error to the outer Catch, which logs it a second
                        ' time and leaves the form open.
                        Throw
                    End Try

                End If


                If UpdateData = True Then

                    Try
                        Command = New SqlCommand("update sites set name = @name , description = @description , timezone = @timezone where number = @number", Connection)
                        Command.Parameters.AddWithValue("@name", TextBox1.Text)
                        Command.Parameters.AddWithValue("@description", TextBox2.Text)
                        Command.Parameters.AddWithValue("@timezone", zone)
                        Command.Parameters.AddWithValue("@number", SiteNumber)
                        Command.ExecuteNonQuery()

                    Catch
                        writelog(2, "Unable to update site " & Err.Description)
                        Throw
                    End Try

                End If

                ' Existing prefixes are deleted and the grid rows re-inserted, so the saved list
                ' exactly matches the grid; an empty grid leaves the site with no prefixes.
                ExecuteSQLStmt("Delete from SitePrefix where SiteNumber = " & SiteNumber)
                RecordNumber = 0
                For i = 0 To DataGridView1.Rows.Count - 1

                    ' Each prefix is stored with PrefixType 0.
                    Command = New SqlCommand("insert into SitePrefix (SiteNumber,PrefixType,Prefix) VALUES (@sitenumber,0,@prefix)", Connection)
                    Command.Parameters.AddWithValue("@sitenumber", SiteNumber)
                    Command.Parameters.AddWithValue("@prefix", CStr(DataGridView1.Item(0, i).Value))
                    Command.ExecuteNonQuery()

                Next
                closedb(Connection)
                Connection = Nothing

                ' After saving, the parent's site list, the user's time zone and SiteDictionary
                ' are refreshed before the form reports OK and closes.
                LoadSites(Me.ParentForm)

                GetTimeZone(LoggedInUserSiteNumber)
                SiteDictionary = Load_Sites()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If


        Catch
            writelog(2, "Unable to save site " & Err.Description)
            If Reader IsNot Nothing Then Reader.Close()
            If Connection IsNot Nothing Then closedb(Connection)
        End Try
    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click

        Me.Close()

    End Sub

    Private Sub UltraButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click

        Dim BadDead As New Notification
        Dim RecordNumber As Integer
        ' An empty prefix is refused with a message.
        If PrefixTxt.Text = "" Then
            BadDead.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Phone prefix is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Exit Sub
        End If


        ' Using the current row count as the index appends the prefix at the end, e.g. with 3 rows
        ' it goes in at index 3.
        RecordNumber = DataGridView1.Rows.Count
        DataGridView1.Rows.Insert(RecordNumber)
        DataGridView1.Item(0, RecordNumber).Value = PrefixTxt.Text
        RemoveBtn.Enabled = True
    End Sub

    Private Sub UltraButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtn.Click
        Dim row As DataGridViewRow

        For Each row In DataGridView1.SelectedRows

            DataGridView1.Rows.RemoveAt(row.Index)

        Next
        ' Remove is disabled once the grid is empty so it cannot act on nothing.
        If DataGridView1.Rows.Count = 0 Then
            RemoveBtn.Enabled = False
        End If
    End Sub

    Private Sub PrefixTxt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrefixTxt.TextChanged
        ' Trim means a prefix of only spaces leaves Add disabled.
        If Trim(PrefixTxt.Text) = "" Then
            AddBtn.Enabled = False
        Else
            AddBtn.Enabled = True
        End If
    End Sub
End Class
