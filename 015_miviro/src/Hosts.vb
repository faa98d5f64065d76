' Provides a dialog for adding a host device or editing an existing one in the hosts table. The
' constructor stores the record number and the mode. Load fills the site and OS lists, picks
' default values and, in update mode, loads the stored row and remembers its name. OK checks the
' name, rejects a duplicate among devicetype 0 hosts, then inserts or updates. An update also
' renames matching incident rows, and a successful save closes the dialog with DialogResult OK.
Imports System.Data.SqlClient
Public Class Hosts

    ''' <summary>
    ''' Holds the hnumber of the record being edited and excludes it from the duplicate-name check.
    ''' It defaults to 0 for a new device, so any other row with the same name conflicts unless that
    ''' row's HNumber is also 0.
    ''' </summary>
    Dim HostNumber As Integer
    Dim UpdateData As Boolean
    ''' <summary>
    ''' Set only when an existing record is loaded. The update uses it to find incidents that still
    ''' carry the name the device had when the dialog opened.
    ''' </summary>
    Dim original_Device_name As String = ""
    ''' <summary>
    ''' Only stores the arguments and styles the panel. All database reads wait until Load, so the
    ''' record number must be passed here.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        HostNumber = RecordNumber
        Me.UpdateData = UpdateData
        Me.BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.GlassLight75
    End Sub


    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As SqlCommand
        Dim connection As New SqlConnection(Public_Subs.connectionstring)
        Dim dataReader As SqlClient.SqlDataReader

        ' A return of 1 means the connection opened. Otherwise both lists stay empty, and the
        ' cleanup after the If still runs on the unassigned reader and command.
        If opendb(connection) = 1 Then
            Dim default_site As String = ""
            ' Only sites with status 0 are listed. The one whose Number is 0 becomes the default;
            ' if none matches, default_site stays empty and no site is preselected.
            cmd = New SqlCommand("SELECT Number , Name FROM Sites where status = 0 order by name", connection)
            dataReader = cmd.ExecuteReader()
            While (dataReader.Read() = True)
                If dataReader("Number") = 0 Then
                    default_site = dataReader("Name")
                End If
                Me.ComboBox16.Items.Add(dataReader("Name"))

            End While
            dataReader.Close()

            cmd = New SqlCommand("SELECT OSName FROM TBL_Operatingsystems order by OSName", connection)
            dataReader = cmd.ExecuteReader()
            While (dataReader.Read() = True)
                Me.ComboBox1.Items.Add(dataReader("OSName"))
            End While
            dataReader.Close()

            If ComboBox1.Items.Count > 0 Then
                ' The configured default platform number is turned into a name only when there are
                ' OS entries to select from.
                ComboBox1.Text = GetOSName(eyeShareSettings._DefaultPlatform)
            End If
            ComboBox16.Text = default_site


            ' Stored values overwrite the defaults just set. Only Adminu and AdminP are tested for
            ' DBNull, and the other columns are assigned directly.
            If UpdateData = True Then
                Try
                    cmd = New SqlCommand("SELECT * FROM hosts where  hnumber = " & HostNumber, connection)

                    dataReader = cmd.ExecuteReader()
                    If dataReader.Read() Then
                        TextBox1.Text = dataReader("HName")
                        original_Device_name = TextBox1.Text
                        TextBox2.Text = dataReader("HDescription")
                        ComboBox16.Text = GetSiteName(dataReader("Site"))
                        TextBox3.Text = dataReader("IPAddress")
                        If Not dataReader("Adminu") Is System.DBNull.Value Then TextBox4.Text = dataReader("Adminu")
                        ' The stored password goes through Recover_ENCR.Deco before it is shown.
                        ' Saving passes the text back through Recover_ENCR.Enc with the same 0
                        ' argument.
                        If Not dataReader("AdminP") Is System.DBNull.Value Then TextBox5.Text = Recover_ENCR.Deco(dataReader("AdminP"), 0)
                        ComboBox1.Text = GetOSName(dataReader("Platform"))
                    End If
                    dataReader.Close()


                Catch

                    ' A read failure is logged and saving is disabled. The dialog still opens with the default site
                    ' and OS.
                    writelog(2, "Unable to open hosts for updates " & Err.Description)
                    OKBtn.Enabled = False
                End Try
            End If

        End If
        ' Cleanup runs whether or not the connection opened or the record loaded.
        dataReader = Nothing
        cmd = Nothing
        closedb(connection)
        connection = Nothing

    End Sub


    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Try

            Dim cmd As SqlCommand
            Dim connection As New SqlConnection(Public_Subs.connectionstring)
            Dim Notification As Notification
            Dim counter As Integer = 0
            Dim dataReader As SqlClient.SqlDataReader
            ' Resolved once here for the update statement, while the insert looks the site number
            ' up again through GetInfo.
            Dim sitenumber As Integer = get_site_number(Me.ComboBox16.Text)
            Notification = New Notification

            ' Only an empty box is rejected. A name made of spaces passes this check, but it is
            ' trimmed before the lookup and the save.
            If TextBox1.Text = "" Then
                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Device name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If


            If opendb(connection) = 1 Then

                ' A matching row whose HNumber equals HostNumber is the record being edited, so
                ' keeping the same name is allowed. Example: editing host 12 as "srv1", where only
                ' row 12 has that name, raises no error. If row 7 also has it, the error is shown,
                ' the connection is closed and the dialog stays open.
                cmd = New SqlCommand("SELECT HNumber FROM hosts where  hname  =  @hname and devicetype = 0", connection)
                cmd.Parameters.AddWithValue("@hname", Trim(TextBox1.Text))

                dataReader = cmd.ExecuteReader()
                While (dataReader.Read())
                    If dataReader("HNumber") <> HostNumber Then
                        Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Device name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        dataReader.Close()
                        dataReader = Nothing
                        cmd = Nothing
                        closedb(connection)
                        connection = Nothing

                        Exit Sub
                    End If
                End While
                dataReader.Close()
                Dim platform As Integer = 0
                Select Case ComboBox1.Text
                    Case "Windows"
                        platform = 0
                    Case "Unix"
                        platform = 1
                End Select


                ' Insert errors are logged and the dialog stays open.
                If UpdateData = False Then
                    Try
                        cmd = New SqlCommand("insert into hosts (hname,hdescription,AdminU,AdminP,Deleted,DeviceType,Site,IPAddress,Platform) VALUES ( @hname, @hdescription, @adminu, @adminp, @deleted, @devicetype, @site, @ipaddress, @platform)", connection)
                        cmd.Parameters.AddWithValue("@hname", Trim(TextBox1.Text))
                        cmd.Parameters.AddWithValue("@hdescription", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@adminu", TextBox4.Text)
                        cmd.Parameters.AddWithValue("@adminp", Recover_ENCR.Enc(TextBox5.Text, 0))
                        cmd.Parameters.AddWithValue("@deleted", 0)
                        cmd.Parameters.AddWithValue("@devicetype", 0)
                        cmd.Parameters.AddWithValue("@site", GetInfo.get_site_number(Me.ComboBox16.Text))
                        cmd.Parameters.AddWithValue("@ipaddress", TextBox3.Text)
                        cmd.Parameters.AddWithValue("@platform", GetInfo.GetOSNumber(ComboBox1.Text))
                        cmd.ExecuteNonQuery()
                    Catch
                        writelog(2, "Unable to save new device " & Err.Description)
                        Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save device", Notification.DialogModeEnum.ShowDialog, Me)
                        closedb(connection)
                        Exit Sub
                    End Try

                End If
                ' Renaming the host also rewrites object_name on incidents with isproblem 0 and
                ' object_type 0 that used the name loaded at open. This keeps those rows pointing
                ' at the device.
                If UpdateData = True Then

                    Try
                        cmd = New SqlCommand("update hosts set hname = @hname, site = @site , hdescription = @hdescription , Adminu = @adminu" & _
                            " , AdminP = @adminp , IPAddress = @ipaddress" & _
                            " , platform = @platform where hnumber = @hnumber", connection)
                        cmd.Parameters.AddWithValue("@hname", Trim(TextBox1.Text))
                        cmd.Parameters.AddWithValue("@site", sitenumber)
                        cmd.Parameters.AddWithValue("@hdescription", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@adminu", TextBox4.Text)
                        cmd.Parameters.AddWithValue("@adminp", Recover_ENCR.Enc(TextBox5.Text, 0))
                        cmd.Parameters.AddWithValue("@ipaddress", TextBox3.Text)
                        cmd.Parameters.AddWithValue("@platform", GetInfo.GetOSNumber(ComboBox1.Text))
                        cmd.Parameters.AddWithValue("@hnumber", HostNumber)
                        cmd.ExecuteNonQuery()

                        cmd = New SqlCommand("update incidents set object_name = @newname where object_name = @oldname and isproblem = 0 and object_type = 0", connection)
                        cmd.Parameters.AddWithValue("@newname", Trim(TextBox1.Text))
                        cmd.Parameters.AddWithValue("@oldname", original_Device_name)
                        cmd.ExecuteNonQuery()

                        ' Runs only after both update statements succeed. It passes the parent
                        ' form so its modules reload with the changed device.
                        ReLoadAllModules(Me.ParentForm)
                    Catch
                        writelog(2, "Unable to update device " & Err.Description)
                        Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to update device", Notification.DialogModeEnum.ShowDialog, Me)
                        closedb(connection)
                        Exit Sub
                    End Try

                End If


                ' This is set after a successful insert or update.
                NewObjectName = Trim(TextBox1.Text)
                ' Lets the caller tell a save apart from a plain close. The caller can then read
                ' the new name it should use.
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
            ' Also reached when opendb fails. In that case nothing is saved, no message is shown
            ' and the dialog stays open.
            dataReader = Nothing
            cmd = Nothing
            closedb(connection)
            connection = Nothing

        Catch
            ' Any other error in the handler is only logged. The user sees no message and the
            ' dialog remains open.
            writelog(2, "Unable to save device " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Closing a modal form this way leaves DialogResult at Cancel, so the caller sees no save.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub


End Class
