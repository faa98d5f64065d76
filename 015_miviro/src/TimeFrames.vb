' Provides a dialog for creating, editing or viewing one row of the TimeFrames table: a name, a
' description, a validity date range, a seven-day pattern, a daily time window and a time zone id.
' The constructor stores the record key and the mode. Load then either fills defaults from server
' time or reads the row and converts the stored values into the selected zone with
' GetTimeDateLocal and DisplayTime. The checkbox and date/time handlers keep the controls
' consistent while the user edits. OKBtn validates the input, rejects duplicate names, converts
' the values back with GetTime, inserts or updates the row, and refreshes the parent form's
' conditions.
Imports System.Data.SqlClient
Public Class TimeFrames
    Dim TimeFrameNumber As String
    ''' <summary>
    ''' Selects the update path in both Load and OKBtn. When false, the dialog builds a new record.
    ''' </summary>
    Dim UpdateData As Boolean
    ''' <summary>
    ''' When true, Load disables the three editing boxes and hides OK after filling the fields.
    ''' </summary>
    Dim ReadOnlyMode As Boolean
    ''' <summary>
    ''' RecordNumber is stored as a string, so the default 0 becomes "0" for a new record.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TimeFrameNumber = RecordNumber
        Me.UpdateData = UpdateData

        ' The gradient colours come from the shared FormBackColor1 and FormBackColor2 values, so
        ' this dialog matches the other forms.
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal

    End Sub

    Private Sub TimeFrame_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The list binds the system time zones with Id as the value. SelectedItem.DataValue
        ' therefore yields an id that FindSystemTimeZoneById accepts later.
        TimeZoneCB.DataSource = TimeZoneInfo.GetSystemTimeZones()
        TimeZoneCB.SelectedIndex = 0
        TimeZoneCB.DisplayMember = "DisplayName"
        TimeZoneCB.ValueMember = "Id"
        TimeZoneCB.DataBind()
        ' With no user zone set, the local zone is picked by matching its display text. Otherwise
        ' the entry is looked up by id.
        If UserTimeZoneID = "" Then
            TimeZoneCB.Text = TimeZoneInfo.Local.DisplayName
        Else
            TimeZoneCB.SelectedItem = TimeZoneCB.Items.ValueList.FindByDataValue(UserTimeZoneID)
        End If

        ' New record: validity runs from the current server time to ten years later, and the daily
        ' window covers the whole day. Only the HH:mm part of SVTime and EVTime is used at save,
        ' so their date part does not matter here.
        If Not UpdateData Then
            Dim CurrentServerTime As DateTime = GetServerTime()
            SVDate.Value = CurrentServerTime
            SVTime.Value = New Date(CurrentServerTime.Year, CurrentServerTime.Month, CurrentServerTime.Day, 0, 0, 0)
            EVDate.Value = DateAdd(DateInterval.Year, 10, CurrentServerTime)
            EVTime.Value = New Date(CurrentServerTime.Year, CurrentServerTime.Month, CurrentServerTime.Day, 23, 59, 59)
            STime.Value = New Date(CurrentServerTime.Year, CurrentServerTime.Month, CurrentServerTime.Day, 0, 0, 0)
            ETime.Value = New Date(CurrentServerTime.Year, CurrentServerTime.Month, CurrentServerTime.Day, 23, 59, 59)
        ElseIf (UpdateData Or ReadOnlyMode) Then
            Dim connection As New SqlConnection(connectionstring)
            ' The record is read only when opendb reports 1. Otherwise the fields keep their
            ' designer values.
            If opendb(connection) = 1 Then
                'Read the time frame to fill the fields for update
                Dim command = New SqlCommand("SELECT * FROM TimeFrames where tnumber  =  @tnumber", connection)
                command.Parameters.AddWithValue("@tnumber", TimeFrameNumber)
                Dim reader As SqlDataReader = command.ExecuteReader()
                If reader.Read() Then
                    'Time Zone
                    If Not (reader("TimeZone") Is DBNull.Value) AndAlso reader("TimeZone") <> "" Then
                        TimeZoneCB.SelectedItem = TimeZoneCB.Items.ValueList.FindByDataValue(reader("TimeZone"))
                    Else
                        TimeZoneCB.Text = TimeZoneInfo.Local.DisplayName
                    End If
                    ' Name and description are read by column position, as is the day pattern at
                    ' reader(5), so these reads depend on the table's column order.
                    NameText.Text = reader(1)
                    DescText.Text = reader(2)

                    ' Each picker pair receives the same converted value. The date picker supplies
                    ' the date and the time picker the time when OKBtn recombines them.
                    SVDate.Value = GetTimeDateLocal(reader("sdate"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                    EVDate.Value = GetTimeDateLocal(reader("edate"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                    SVTime.Value = GetTimeDateLocal(reader("sdate"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))
                    EVTime.Value = GetTimeDateLocal(reader("edate"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue))

                    ' The day pattern has seven characters, starting with Sunday. All ones sets
                    ' IsDaily, whose handler checks and locks every day. Otherwise each character
                    ' is converted to Boolean, so "1" checks the box and "0" clears it.
                    If Mid(reader(5), 1, 7) = "1111111" Then
                        IsDaily.Checked = True
                    Else
                        isSun.Checked = Mid(reader(5), 1, 1)
                        isMon.Checked = Mid(reader(5), 2, 1)
                        isTue.Checked = Mid(reader(5), 3, 1)
                        isWed.Checked = Mid(reader(5), 4, 1)
                        isThu.Checked = Mid(reader(5), 5, 1)
                        isFri.Checked = Mid(reader(5), 6, 1)
                        isSat.Checked = Mid(reader(5), 7, 1)
                    End If
                    STime.Value = DisplayTime(reader("stime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue), "")
                    ETime.Value = DisplayTime(reader("etime"), TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue), "")

                    ' Seconds are ignored, so 00:00 to 23:59:59 and 00:00 to 23:59:00 both count
                    ' as all day. Checking the box runs its handler, which resets both times and
                    ' locks them.
                    If STime.Value.Hour = 0 And STime.Value.Minute = 0 And ETime.Value.Hour = 23 And ETime.Value.Minute = 59 Then
                        AllDay.Checked = True
                    End If
                End If
                reader.Close()
                closedb(connection)
                ' Read-only mode still shows the loaded values but leaves no way to save them.
                If ReadOnlyMode = True Then
                    PropBox.Enabled = False
                    ValidityBox.Enabled = False
                    ActiveBox.Enabled = False
                    OKBtn.Visible = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checking sets all seven days and locks them. Unchecking only unlocks them and leaves every
    ''' day checked until the user clears some.
    ''' </summary>
    Private Sub IsDaily_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IsDaily.CheckedChanged
        If IsDaily.Checked Then
            isSun.Checked = True
            isMon.Checked = True
            isTue.Checked = True
            isWed.Checked = True
            isThu.Checked = True
            isFri.Checked = True
            isSat.Checked = True
        End If
        isSun.Enabled = (Not IsDaily.Checked)
        isMon.Enabled = (Not IsDaily.Checked)
        isTue.Enabled = (Not IsDaily.Checked)
        isWed.Enabled = (Not IsDaily.Checked)
        isThu.Enabled = (Not IsDaily.Checked)
        isFri.Enabled = (Not IsDaily.Checked)
        isSat.Enabled = (Not IsDaily.Checked)

    End Sub


    ''' <summary>
    ''' The window is rebuilt on today's local date as 00:00 to 23:59:00. Unchecking keeps those
    ''' times but makes them editable again.
    ''' </summary>
    Private Sub AllDay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllDay.CheckedChanged
        If AllDay.Checked Then
            STime.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 0, 0, 0)
            ETime.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 23, 59, 0)
        End If

        STime.Enabled = (Not AllDay.Checked)
        ETime.Enabled = (Not AllDay.Checked)

    End Sub

    ''' <summary>
    ''' The zero-padded 24-hour "HH:mm" strings sort in the same order as the times. For example,
    ''' with now at 14:20 and a today-only range of 09:00 to 12:00, both times become 14:20.
    ''' Assigning EVTime raises this handler again, and the second pass finds nothing earlier than
    ''' now, so it stops.
    ''' </summary>
    Private Sub EVTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EVTime.ValueChanged
        Dim TimeNow As New Date
        TimeNow = DateTime.Now
        ' This body is repeated in the three handlers below. Keep all four in step. When start and
        ' end date are both today, times earlier than now are raised to now.
        If SVDate.Value.Date = EVDate.Value.Date And SVDate.Value.Date = TimeNow.Date Then
            If Format(EVTime.Value, "HH:mm") < Format(TimeNow, "HH:mm") Then
                EVTime.Value = TimeNow
            End If
            If Format(SVTime.Value, "HH:mm") < Format(TimeNow, "HH:mm") Then
                SVTime.Value = TimeNow
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changing the end date can turn the range into a today-only range, so the same check runs
    ''' here.
    ''' </summary>
    Private Sub EVDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EVDate.ValueChanged
        Dim TimeNow As New Date
        TimeNow = DateTime.Now
        If SVDate.Value.Date = EVDate.Value.Date And SVDate.Value.Date = TimeNow.Date Then
            If Format(EVTime.Value, "HH:mm") < Format(TimeNow, "HH:mm") Then
                EVTime.Value = TimeNow
            End If
            If Format(SVTime.Value, "HH:mm") < Format(TimeNow, "HH:mm") Then
                SVTime.Value = TimeNow
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moving the start date to today with an end date of today triggers the same adjustment.
    ''' </summary>
    Private Sub SVDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SVDate.ValueChanged
        Dim TimeNow As New Date
        TimeNow = DateTime.Now
        If SVDate.Value.Date = EVDate.Value.Date And SVDate.Value.Date = TimeNow.Date Then
            If Format(EVTime.Value, "HH:mm") < Format(TimeNow, "HH:mm") Then
                EVTime.Value = TimeNow
            End If
            If Format(SVTime.Value, "HH:mm") < Format(TimeNow, "HH:mm") Then
                SVTime.Value = TimeNow
            End If
        End If
    End Sub

    ''' <summary>
    ''' Assigning SVTime inside this handler re-enters it once, and the second pass makes no further
    ''' change.
    ''' </summary>
    Private Sub SVTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SVTime.ValueChanged
        Dim TimeNow As New Date
        TimeNow = DateTime.Now
        If SVDate.Value.Date = EVDate.Value.Date And SVDate.Value.Date = TimeNow.Date Then
            If Format(EVTime.Value, "HH:mm") < Format(TimeNow, "HH:mm") Then
                EVTime.Value = TimeNow
            End If
            If Format(SVTime.Value, "HH:mm") < Format(TimeNow, "HH:mm") Then
                SVTime.Value = TimeNow
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saving follows a fixed order: validate, check that the name is unique, insert or update,
    ''' then refresh the parent form and close with OK. Any exception is logged and the dialog stays
    ''' open.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click

        Dim connection As New SqlConnection(connectionstring)
        Dim reader As SqlDataReader = Nothing
        Try
            Dim command As SqlCommand
            Dim DateTmp As String

            ' The zone is resolved once, and that one TimeZoneInfo converts all four stored times.
            Dim DisplayedTimeZoneID As String = TimeZoneCB.SelectedItem.DataValue
            Dim DisplayedTimeZoneInfo As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById(TimeZoneCB.SelectedItem.DataValue)

            If opendb(connection) = 1 Then

                ' Only the first failing check in the chain is kept, but a missing day overrides
                ' it. For example, an empty name with no days shows "Day is missing".
                Dim abc As String = ""
                If NameText.Text = "" Then
                    abc = "Time frame name is missing"
                ElseIf EVDate.Value < Today Then
                    abc = "End date should be in the future"
                ElseIf SVDate.Value > EVDate.Value Then
                    abc = "End date should be larger than start date"
                End If

                If IsDaily.Checked = False And isMon.Checked = False And isTue.Checked = False And isWed.Checked = False And _
                   isThu.Checked = False And isFri.Checked = False And isSat.Checked = False And isSun.Checked = False Then
                    abc = "Day is missing"
                End If

                Dim frmnotify As New Notification
                ' After a validation error the connection is closed and the dialog stays open for
                ' correction.
                If abc <> "" Then
                    frmnotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, abc, Notification.DialogModeEnum.ShowDialog, Me)
                    reader = Nothing
                    command = Nothing
                    closedb(connection)
                    connection = Nothing
                    Exit Sub
                End If

                'Build the Days bit pattern
                DateTmp = Int(isSun.Checked) & Int(isMon.Checked) & Int(isTue.Checked) & Int(isWed.Checked) & Int(isThu.Checked) & Int(isFri.Checked) & Int(isSat.Checked)

                ' Each date and time is rebuilt as "yyyy-MM-dd HH:mm" text and converted to Date,
                ' which drops the seconds. So 23:59:59 is saved as 23:59.
                Dim SVDateTime As Date = Format(SVDate.Value, "yyyy-MM-dd") & " " & Format(SVTime.Value, "HH:mm")
                Dim EVDateTime As Date = Format(EVDate.Value, "yyyy-MM-dd") & " " & Format(EVTime.Value, "HH:mm")
                ' The daily window keeps whatever date STime and ETime currently hold: the server
                ' date for a new record, today after AllDay, or the loaded value.
                Dim STimeSrv As Date = Format(STime.Value, "yyyy-MM-dd") & " " & Format(STime.Value, "HH:mm")
                Dim ETimeSrv As Date = Format(ETime.Value, "yyyy-MM-dd") & " " & Format(ETime.Value, "HH:mm")

                ' Any other row with the same name blocks the save. A row whose key equals
                ' TimeFrameNumber is the record being edited and is allowed.
                command = New SqlCommand("SELECT * FROM TimeFrames where name  =  @name", connection)
                command.Parameters.AddWithValue("@name", NameText.Text)
                reader = command.ExecuteReader()
                While reader.Read()
                    If reader(0) <> TimeFrameNumber Then
                        frmnotify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Time frame already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        reader.Close()
                        reader = Nothing
                        command = Nothing
                        closedb(connection)
                        connection = Nothing
                        Exit Sub
                    End If

                End While
                reader.Close()

                ' The four times go through GetTime from the displayed zone as "yyyy-MM-dd
                ' HH:mm:ss" text. The zone id is stored beside them so Load can convert them back.
                If Not UpdateData Then
                    command = New SqlCommand("insert into timeframes (name,description,sdate,edate,days,stime,etime,timezone) VALUES (@name,@description,@sdate,@edate,@days,@stime,@etime,@timezone)", connection)
                    command.Parameters.AddWithValue("@name", NameText.Text)
                    command.Parameters.AddWithValue("@description", DescText.Text)
                    command.Parameters.AddWithValue("@sdate", GetTime(SVDateTime, DisplayedTimeZoneInfo, "yyyy-MM-dd HH:mm:ss"))
                    command.Parameters.AddWithValue("@edate", GetTime(EVDateTime, DisplayedTimeZoneInfo, "yyyy-MM-dd HH:mm:ss"))
                    command.Parameters.AddWithValue("@days", DateTmp)
                    command.Parameters.AddWithValue("@stime", GetTime(STimeSrv, DisplayedTimeZoneInfo, "yyyy-MM-dd HH:mm:ss"))
                    command.Parameters.AddWithValue("@etime", GetTime(ETimeSrv, DisplayedTimeZoneInfo, "yyyy-MM-dd HH:mm:ss"))
                    command.Parameters.AddWithValue("@timezone", DisplayedTimeZoneID)
                    command.ExecuteNonQuery()
                    ' The new key is found by name, which depends on the uniqueness check above
                    ' having passed.
                    command = New SqlCommand("SELECT * FROM timeFrames where name  =  @name", connection)
                    command.Parameters.AddWithValue("@name", NameText.Text)
                    reader = command.ExecuteReader()
                    If reader.Read() Then
                        TimeFrameNumber = reader(0)
                    End If
                    reader.Close()
                ElseIf UpdateData Then
                    command = New SqlCommand("update timeframes set name = @name, description = @description, sdate = @sdate, edate = @edate, days = @days, stime = @stime, etime = @etime, timezone = @timezone where tnumber = @tnumber", connection)
                    command.Parameters.AddWithValue("@name", NameText.Text)
                    command.Parameters.AddWithValue("@description", DescText.Text)
                    command.Parameters.AddWithValue("@sdate", GetTime(SVDateTime, DisplayedTimeZoneInfo, "yyyy-MM-dd HH:mm:ss"))
                    command.Parameters.AddWithValue("@edate", GetTime(EVDateTime, DisplayedTimeZoneInfo, "yyyy-MM-dd HH:mm:ss"))
                    command.Parameters.AddWithValue("@days", DateTmp)
                    command.Parameters.AddWithValue("@stime", GetTime(STimeSrv, DisplayedTimeZoneInfo, "yyyy-MM-dd HH:mm:ss"))
                    command.Parameters.AddWithValue("@etime", GetTime(ETimeSrv, DisplayedTimeZoneInfo, "yyyy-MM-dd HH:mm:ss"))
                    command.Parameters.AddWithValue("@timezone", DisplayedTimeZoneID)
                    command.Parameters.AddWithValue("@tnumber", TimeFrameNumber)
                    command.ExecuteNonQuery()
                End If
                ' The parent form's condition list is reloaded, and NewObjectName carries the
                ' saved name back to the caller.
                LoadConditions(Me.ParentForm)
                reader = Nothing
                command = Nothing
                closedb(connection)
                connection = Nothing
                NewObjectName = NameText.Text
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch

            ' The failure is logged at level 2 with no message to the user. The reader and
            ' connection are released if they were created.
            writelog(2, "Unable to save time frame " & Err.Description)
            If reader IsNot Nothing Then reader.Close()
            If connection IsNot Nothing Then closedb(connection)


        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching the database.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
End Class
