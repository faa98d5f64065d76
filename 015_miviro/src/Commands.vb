' Provides a dialog for creating or editing a stored command row in TBL_Commands. On load it fills
' the device list from hosts that are not deleted and, when editing, copies the existing row into
' the fields. Save checks the name, path and device, and refuses a name that another row already
' uses. It then updates or inserts the row; after an insert it reads back the new row's number so
' that later saves become updates. The OK button saves and closes, while the run button saves
' without closing and then runs the saved command by its number, so CommandNumber and UpdateData
' tie loading, saving and running to one row.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports System.Data.SqlClient
Imports System.Drawing
Imports Infragistics.Win
Public Class Commands
#Region " Local Definitions "
    ''' <summary>
    ''' Row number of the command being edited. It is 0 for a new command until Save inserts the row
    ''' and reads its number back.
    ''' </summary>
    Dim CommandNumber As Integer
    ''' <summary>
    ''' When True, Save issues an UPDATE on CommandNumber; when False, it inserts a new row. Save
    ''' sets this to True after an insert.
    ''' </summary>
    Dim UpdateData As Boolean
#End Region
#Region " Properties "
#End Region
#Region " Public Fields & Events "
    Public incident_number As Integer
#End Region
#Region " Constructor & Destructor "
    ''
    ''<summary>
    ''Creates and initializes the Commands dialog
    ''</summary>
    ''
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        Me.InitializeComponent()
        Me.CommandNumber = RecordNumber
        Me.UpdateData = UpdateData

        ' The background uses the shared form colors as a backward diagonal gradient.
        Me.BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = GradientStyle.BackwardDiagonal
    End Sub
#End Region
#Region " Private Members "
    Private itmx As ListViewItem
    Private counter As Integer
    Private Combostate As Integer = 0
    Private Sort As String
    Private incidentsNumber As New ArrayList
    Private incidentsType As New ArrayList
    Private countit As Integer = 0
    Private button_9 As Integer = 0
    Private button_10 As Integer = 0
    Private button_11 As Integer = 0
    Private button_12 As Integer = 0
    Private comb1 As Integer = 0
    Private Sub Commands_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim connection As SqlConnection = New SqlConnection(connectionstring)
        Dim SQLcmd As SqlCommand
        Dim DataReadercmd, DataReaderdevice, DataReader As SqlDataReader
        ' Output mode starts at STD Out and locked. Only a device whose platform is 10 unlocks it,
        ' in DeviceCB_ValueChanged.
        ComboBox10.SelectedIndex = 0
        ComboBox10.Text = "STD Out"
        ComboBox10.Enabled() = False
        Try
            If (miviro.opendb(connection) = 1) Then

                ' A blank first entry lets the user choose no device.
                Me.DeviceCB.Items.Add("")
                ' Only hosts that are not deleted and have devicetype 0 are offered, in name
                ' order.
                SQLcmd = New SqlCommand("SELECT hname FROM hosts where deleted = 0 and devicetype = 0 order by hname", connection)
                DataReaderdevice = SQLcmd.ExecuteReader

                While DataReaderdevice.Read
                    Me.DeviceCB.Items.Add(DataReaderdevice("hName"))
                End While
                DataReaderdevice.Close()

                ' Fields are filled only when editing; a new command keeps blank fields.
                If UpdateData = True Then
                    SQLcmd = New SqlCommand("SELECT * FROM TBL_Commands where number = " & Me.CommandNumber, connection)
                    DataReadercmd = SQLcmd.ExecuteReader
                    If DataReadercmd.Read Then
                        TextBox1.Text = DataReadercmd("Name")
                        TextBox2.Text = DataReadercmd("Description")
                        TextBox3.Text = DataReadercmd("Commandrun")
                        TextBox4.Text = DataReadercmd("CommandParameters")
                        TextBox12.Text = DataReadercmd("Administrator")
                        ' The stored password passes through Recover_ENCR.Deco with 0 before it is
                        ' shown, matching the Enc call with 0 used when saving.
                        TextBox13.Text = Recover_ENCR.Deco(DataReadercmd("Password"), 0)
                        DeviceCB.Text = GetDeviceName(DataReadercmd("DeviceNumber"))
                        ' Maps stored codes back to the combo text: 1 is STD Out, 2 is STD Error
                        ' and 3 is Exit Code; any other value leaves the text as set before. This
                        ' runs after the device is set, so the stored mode is the last value
                        ' written to the combo.
                        Select Case DataReadercmd("OutputMode")
                            Case 1
                                ComboBox10.Text = "STD Out"
                            Case 2
                                ComboBox10.Text = "STD Error"
                            Case 3
                                ComboBox10.Text = "Exit Code"
                        End Select

                    End If
                    DataReadercmd.Close()
                End If
            End If
        Catch
            ' A failure is only logged, and the dialog stays open with whatever fields were filled
            ' before the error.
            writelog(2, "Unable to open commands menu " & Err.Description)
        End Try
        DataReadercmd = Nothing
        DataReaderdevice = Nothing
        DataReader = Nothing
        SQLcmd = Nothing
        closedb(connection)
        connection = Nothing
    End Sub
#End Region
#Region " Public Members "
    ''' <summary>
    ''' Returns True when it stops early: a missing name or path, an unknown device, a name used by
    ''' another row, or an exception logged in Catch. A completed save reaches the end without a
    ''' Return and yields False. TP 0 closes the dialog with OK after saving; any other value keeps
    ''' it open, as the run button needs.
    ''' </summary>
    Public Function Save(ByVal TP As Integer) As Boolean
        Dim connection As SqlConnection = New SqlConnection(connectionstring)
        Try
            Dim SQLcmd As SqlCommand
            Dim DataReaderMember As SqlDataReader
            Dim OutputM As Integer
            Dim MyNotification As New Notification
            Dim UNC As Integer = 0
            Dim cmd As Integer = 0
            If TextBox1.Text = "" Then
                MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Command name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Return True
            End If

            If TextBox3.Text = "" Then
                MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Command path is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Return True
            End If
            ' An empty device is accepted, but a typed name must resolve to a nonzero device
            ' number.
            If Me.DeviceCB.Text <> "" Then
                If GetDeviceNumber(Me.DeviceCB.Text, 0) = 0 Then
                    MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Device doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
                    Return True
                End If
            End If
            If (miviro.opendb(connection) = 1) Then
                SQLcmd = New SqlCommand("SELECT * FROM TBL_Commands where name  =  @name", connection)
                SQLcmd.Parameters.AddWithValue("@name", TextBox1.Text)
                DataReaderMember = SQLcmd.ExecuteReader
                ' A row with this name whose first column differs from CommandNumber is a clash.
                ' For a new command CommandNumber is 0, so any existing row with the name blocks
                ' the save, while an edit may keep its own name.
                While DataReaderMember.Read
                    If DataReaderMember(0) <> CommandNumber Then
                        MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Command name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        DataReaderMember.Close()
                        DataReaderMember = Nothing
                        SQLcmd = Nothing
                        closedb(connection)
                        ' The connection is set to Nothing here so the Finally block does not
                        ' close it a second time.
                        connection = Nothing
                        Return True

                    End If
                End While
                DataReaderMember.Close()
            End If
            ' This is the reverse of the mapping in Load: STD Out gives 1, STD Error 2 and Exit
            ' Code 3. Any other text leaves OutputM at 0.
            Select Case ComboBox10.Text
                Case "STD Out"
                    OutputM = 1
                Case "STD Error"
                    OutputM = 2
                Case "Exit Code"
                    OutputM = 3
            End Select
            If UpdateData = True Then
                SQLcmd = New SqlCommand("update TBL_Commands set name = @name , description = @description , commandrun = @commandrun , commandparameters = @commandparameters , cmd = @cmd , unc = @unc , OutputMode = @OutputMode , DeviceNumber = @DeviceNumber , password = @password , administrator = @administrator where number = @number", connection)
                ' UNC and cmd are always 0 at this point.
                AddCommandParameters(SQLcmd, OutputM, UNC, cmd)
                SQLcmd.Parameters.AddWithValue("@number", Me.CommandNumber)
                SQLcmd.ExecuteNonQuery()
            Else
                SQLcmd = New SqlCommand("insert into TBL_Commands (name,description,commandrun,commandparameters,administrator,password,DeviceNumber,outputmode,unc,cmd) VALUES (@name,@description,@commandrun,@commandparameters,@administrator,@password,@DeviceNumber,@OutputMode,@unc,@cmd)", connection)
                AddCommandParameters(SQLcmd, OutputM, UNC, cmd)
                SQLcmd.ExecuteNonQuery()
                ' The new row's number is read back by its name, which the check above found
                ' unused. UpdateData then turns True, so saving again, for example by pressing run
                ' twice, updates this row instead of inserting another.
                SQLcmd = New SqlCommand("SELECT * FROM TBL_Commands where name  =  @name", connection)
                SQLcmd.Parameters.AddWithValue("@name", TextBox1.Text)
                DataReaderMember = SQLcmd.ExecuteReader
                If DataReaderMember.Read Then
                    Me.CommandNumber = DataReaderMember(0)
                End If
                DataReaderMember.Close()
                Me.UpdateData = True
            End If
            If TP = 0 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch
            writelog(2, "Unable to save command " & Err.Description)
            Return True
        Finally
            If connection IsNot Nothing Then closedb(connection)
        End Try
    End Function

    Private Sub AddCommandParameters(ByVal SQLcmd As SqlCommand, ByVal OutputM As Integer, ByVal UNC As Integer, ByVal cmd As Integer)
        SQLcmd.Parameters.AddWithValue("@name", TextBox1.Text)
        SQLcmd.Parameters.AddWithValue("@description", TextBox2.Text)
        SQLcmd.Parameters.AddWithValue("@commandrun", TextBox3.Text)
        SQLcmd.Parameters.AddWithValue("@commandparameters", TextBox4.Text)
        SQLcmd.Parameters.AddWithValue("@administrator", TextBox12.Text)
        SQLcmd.Parameters.AddWithValue("@password", Recover_ENCR.Enc(TextBox13.Text, 0))
        SQLcmd.Parameters.AddWithValue("@DeviceNumber", GetDeviceNumber(Me.DeviceCB.Text, 0))
        SQLcmd.Parameters.AddWithValue("@OutputMode", OutputM)
        SQLcmd.Parameters.AddWithValue("@unc", UNC)
        SQLcmd.Parameters.AddWithValue("@cmd", cmd)
    End Sub

    ''' <summary>
    ''' Only a device with platform 10 may choose an output mode; any other device resets the mode
    ''' to STD Out and locks the combo. Clearing the device leaves the combo as it was.
    ''' </summary>
    Private Sub DeviceCB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeviceCB.ValueChanged

        If Me.DeviceCB.Text <> "" Then
            If GetDevicePlatform(Me.DeviceCB.Text) = 10 Then
                ComboBox10.Text = "STD Out"
                ComboBox10.Enabled() = True
            Else
                ComboBox10.Text = "STD Out"
                ComboBox10.Enabled() = False
            End If

        End If

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        ' Save's result is not used here. On failure Save has already shown a message or logged
        ' the error, and the dialog stays open.
        Save(0)
    End Sub

    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton1.Click
        Try
            ' Clearing the file name first keeps an earlier choice from showing. Any error from
            ' the dialog is ignored by the empty Catch.
            Me.OpenFileDialog1.FileName = ""
            Me.OpenFileDialog1.Filter = "(*.exe;*.bat;*.vbs)|*.exe;*.bat;*.vbs|All files (*.*)|*.*"
            If Me.OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                TextBox3.Text = OpenFileDialog1.FileName

            End If

        Catch
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' A device is required here even though Save accepts an empty one, because the command is run
    ''' at once.
    ''' </summary>
    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton2.Click
        Dim MyNotification As New Notification
        If Me.DeviceCB.Text = "" Then
            MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Device name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        If GetDeviceNumber(Me.DeviceCB.Text, 0) = 0 Then
            MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Device doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        ' Save returns True when a validation message stopped the save or when the save failed
        ' inside its Catch. Only a completed save falls through and returns False, so the command
        ' runs only in that case.
        If Me.Save(1) = True Then Exit Sub

        Dim stamp As String
        stamp = get_time_stamp()



        ' CommandNumber is set here even for a new command, because Save read it back after
        ' inserting.
        RunCommand(Me.CommandNumber, stamp, Me.ParentForm)

        ' The number is trimmed to text and sent with code 20 and the same timestamp that was
        ' passed to RunCommand.
        msg.msgg(Trim(CommandNumber), 20, "Execute Command", stamp)
        Exit Sub
    End Sub
End Class
