' A dialog for recording or importing a voice clip, playing it back and storing it as a WAV blob
' in TBL_wavfile. All audio work goes through one working file, InstallationPath + VoiceNumber +
' ".wav". On load that file is either extracted from an existing row (when UpdateData is set), or
' a fresh VoiceNumber is taken for a new clip. Timer1 drives the progress bar and ends recording
' or playback, and Timermode selects which of the two it is tracking. OK validates the name, reads
' the working file into bytes, inserts or updates the row depending on UpdateData and then deletes
' the file; Cancel deletes it without touching the database.
Imports System.IO
Imports TAPIEx.WaveExNet
Imports System.Data.SqlClient
Public Class Voices
#Region "Variables"
    ''' <summary>
    ''' ID of the TBL_wavfile row being edited, 0 by default; it is used by the SELECT on load, the
    ''' duplicate-name check and the UPDATE's WHERE clause.
    ''' </summary>
    Private WaveNumber As Int32
    Private intWavLength As Int32
    ''' <summary>
    ''' Number of Timer1 ticks since the current recording or playback started; Start and Play reset
    ''' it to 0.
    ''' </summary>
    Private TimeCounter As Int32 = 0
    ''' <summary>
    ''' 1 while recording and 0 while playing; Timer1_Tick uses it to choose which end condition
    ''' applies.
    ''' </summary>
    Private Timermode As Int32 = 0
    ''' <summary>
    ''' Length of the last recording in ticks, captured from TimeCounter by Stop or by the 30-tick
    ''' limit; playback ends once TimeCounter reaches it.
    ''' </summary>
    Private WaveTime As Int32 = 0
    ''' <summary>
    ''' Base name of the working WAV file, also written to the FileName column when saving.
    ''' </summary>
    Private VoiceNumber As String
    ''' <summary>
    ''' True when an existing row is edited: Load then reads the clip from the database, and saving
    ''' issues an UPDATE instead of an INSERT.
    ''' </summary>
    Private UpdateData As Boolean
#End Region
#Region "Properties"

#End Region
#Region "Methods"
    ''' <summary>
    ''' Both values must be set before the form loads, because Voices_Load reads them to decide
    ''' between editing and creating.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Int32 = 0, Optional ByVal UpdateData As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        WaveNumber = RecordNumber
        Me.UpdateData = UpdateData
        ' Paints the back panel with a vertical gradient between the two shared form colours.
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Choosing a name in the list routes the wave control's recording to that input device.
    ''' </summary>
    Private Sub CBInputs_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBInputs.TextChanged
        WaveExCtrl1.WaveInDevice = CBInputs.Text
    End Sub
    ''' <summary>
    ''' Same as the input list, for the playback device.
    ''' </summary>
    Private Sub CBOutputs_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBOutputs.TextChanged
        WaveExCtrl1.WaveOutDevice = CBOutputs.Text
    End Sub
    ''' <summary>
    ''' Fills the device lists, disables buttons that have no device to use, then prepares the
    ''' working file from the database or a fresh number.
    ''' </summary>
    Private Sub Voices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        StopBtn.Enabled = False
        PlayBtn.Enabled = False
        ' With no input devices the loop does not run and the list stays empty.
        For i As Integer = 0 To WaveExCtrl1.WaveInNumDevs - 1
            CBInputs.Items.Add(WaveExCtrl1.WaveInGetDeviceName(i))
        Next
        If WaveExCtrl1.WaveInNumDevs > 0 Then
            CBInputs.SelectedIndex = 0
        End If
        For i As Integer = 0 To WaveExCtrl1.WaveOutNumDevs - 1
            CBOutputs.Items.Add(WaveExCtrl1.WaveOutGetDeviceName(i))
        Next
        If WaveExCtrl1.WaveOutNumDevs > 0 Then
            CBOutputs.SelectedIndex = 0
        End If
        ' Without an input device recording is impossible, so Start stays disabled.
        If CBInputs.Items.Count = 0 Then
            Me.StartBtn.Enabled = False
        End If
        If CBOutputs.Items.Count = 0 Then
            Me.PlayBtn.Enabled = False

        End If
        ' Connects the spectrum view to the wave control as its source.
        Me.SpectrumViewCtrl1.Source = WaveExCtrl1

        Dim connection As New SqlConnection(connectionstring)
        ' The database steps run only when opendb returns 1.
        If opendb(connection) = 1 Then
            If UpdateData = True Then
                Dim command As New SqlCommand("SELECT * FROM TBL_wavfile where ID = " & WaveNumber, connection)
                Dim reader As SqlDataReader
                reader = command.ExecuteReader
                ' When the row exists, its name, description and file name fill the form, and the
                ' Binary column is written out as the working WAV so that it can be played or
                ' replaced; Play is enabled because a file now exists.
                If reader.Read Then
                    PlayBtn.Enabled = True
                    NameText.Text = reader.Item("Name")
                    DescText.Text = reader.Item("Description")
                    ' Retrieve the content from the current row.
                    VoiceNumber = reader.Item("FileName")
                    Dim result As Byte() = CType(reader("Binary"), Byte())
                    File.WriteAllBytes(InstallationPath + VoiceNumber + ".wav", result)
                End If
                reader.Close()
            Else
                ' A new clip gets its file name from GetNextFreeVoiceNumber; Play stays disabled
                ' until something is recorded or loaded.
                VoiceNumber = GetNextFreeVoiceNumber()
            End If
        End If
        connection.Close()
    End Sub

    ''' <summary>
    ''' Recording and playback are stopped first so that the working file is complete before it is
    ''' read. The name is then checked in order: empty, containing an apostrophe or percent sign,
    ''' then already used by another row.
    ''' </summary>
    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        '     OK Button
        Dim writtenNum As Int32 = 0
        WaveExCtrl1.RecordStop()
        WaveExCtrl1.PlayStop()
        Dim connection As New SqlConnection(connectionstring)
        Dim notifyForm As New Notification


        Try
            If opendb(connection) = 1 Then
                If Me.NameText.Text = "" Then
                    notifyForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Recording name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    closedb(connection)
                    Exit Sub
                ElseIf InStr(Me.NameText.Text, "'") Or InStr(Me.NameText.Text, "%") Then
                    notifyForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Recording name contains invalid characters", Notification.DialogModeEnum.ShowDialog, Me)
                    closedb(connection)
                    Exit Sub
                Else
                    Dim command As New SqlCommand("SELECT ID FROM TBL_wavfile where name  =  @name", connection)
                    command.Parameters.AddWithValue("@name", cont(NameText.Text))
                    Dim reader As SqlDataReader
                    reader = command.ExecuteReader
                    ' A matching row whose ID differs from WaveNumber blocks the save, so an
                    ' edited row may keep its own name; for a new clip WaveNumber is 0, so any
                    ' match blocks.
                    While reader.Read
                        If reader.Item("ID") <> WaveNumber Then
                            notifyForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Recording name alrady exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                            reader.Close()
                            reader = Nothing
                            command = Nothing
                            closedb(connection)
                            connection = Nothing
                            Exit Sub
                        End If
                    End While
                    reader.Close()
                    ' This connection is closed before PrepareWavFile, because the save methods
                    ' open their own.
                    closedb(connection)
                    PrepareWavFile()
                    ' The saved name is handed out through NewObjectName, and DialogResult OK
                    ' tells the caller the save succeeded.
                    NewObjectName = Me.NameText.Text

                    ' The working file is only needed until its bytes are in the table, so it is
                    ' removed after the save.
                    If File.Exists(InstallationPath & VoiceNumber & ".wav") Then
                        File.Delete(InstallationPath & VoiceNumber & ".wav")
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        Catch
            ' Any exception from validation or saving, including those rethrown by the save
            ' methods, is logged here and the form stays open.
            writelog(2, "Unable to save recording " + Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Stops audio, discards the working file and closes without any database change.
    ''' </summary>
    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        '     Cancel button
        WaveExCtrl1.RecordStop()
        WaveExCtrl1.PlayStop()
        If File.Exists(InstallationPath & VoiceNumber & ".wav") Then
            File.Delete(InstallationPath & VoiceNumber & ".wav")
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Play requires a name and an existing working file.
    ''' </summary>
    Private Sub UltraButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayBtn.Click
        '     Play Button
        WaveExCtrl1.PlayStop()
        Dim notifyForm As New Notification
        If Me.NameText.Text = "" Then
            notifyForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Recording name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        ElseIf Not File.Exists(InstallationPath + VoiceNumber.ToString + ".wav") Then
            My.Forms.Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "No such recording file", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        ' Every button, Stop included, is disabled, so playback ends only through Timer1_Tick.
        PlayBtn.Enabled = False
        StopBtn.Enabled = False
        StartBtn.Enabled = False
        LoadBtn.Enabled = False


        UltraProgressBar1.Value = 0
        TimeCounter = 0
        ' Timermode 0 makes Timer1_Tick end playback when TimeCounter reaches WaveTime.
        Timermode = 0
        Timer1.Enabled = True
        WaveExCtrl1.Play(InstallationPath + VoiceNumber + ".wav")


    End Sub
    ''' <summary>
    ''' Reads the working file into bytes and passes them to the insert or update; if the file is
    ''' missing or unreadable, wavstoredata stays Nothing and is passed on as is.
    ''' </summary>
    Private Sub PrepareWavFile()

        Dim wavefile As String
        Dim wavstoredata() As Byte = Nothing
        wavefile = InstallationPath + VoiceNumber + ".wav"

        Try
            If File.Exists(wavefile) Then
                Try

                    wavstoredata = File.ReadAllBytes(wavefile)

                Finally
                End Try
            End If
        Catch
            writelog(2, "Unable to read ready wave file to binary" + Err.Description)
        End Try

        ' UpdateData alone chooses between inserting a new row and updating the row WaveNumber.
        If UpdateData = False Then
            SaveWavToSQLTable(wavstoredata)
        End If
        If UpdateData = True Then
            UpdateWavToSQLTable(wavstoredata)
        End If

    End Sub


    ''' <summary>
    ''' Inserts a row using its own connection and parameters; WaveDate receives the current time as
    ''' a string.
    ''' </summary>
    Public Sub SaveWavToSQLTable(ByVal bwavfile As Byte())
        Dim cmdWaveFile As New SqlCommand

        Dim stSqlCommand As String


        cmdWaveFile.Connection = New SqlConnection(connectionstring)
        stSqlCommand = "INSERT INTO TBL_wavfile(Name, Description, binary,WaveDate,FileName) values (@name, @description, @wavefile,  @wavedate,  @filename)"
        cmdWaveFile.CommandText = stSqlCommand

        With cmdWaveFile.Parameters
            .Clear()
            .Add("@name", cont(NameText.Text))
            .Add("@description", cont(DescText.Text))
            .Add("@wavefile", bwavfile)
            .Add("@wavedate", Date.Now.ToString)
            .Add("@filename", VoiceNumber)
        End With
        ' On failure the connection is closed and the exception rethrown, so the OK handler logs
        ' it and does not delete the working file or close the form.
        cmdWaveFile.Connection.Open()
        Try
            cmdWaveFile.ExecuteNonQuery()
        Catch ex As Exception
            cmdWaveFile.Connection.Close()
            Throw
        End Try

        cmdWaveFile.Connection.Close()

        cmdWaveFile = Nothing
    End Sub
    ''' <summary>
    ''' Same as SaveWavToSQLTable, but it overwrites every column of the row whose ID is WaveNumber.
    ''' </summary>
    Public Sub UpdateWavToSQLTable(ByVal bwavfile As Byte())
        Dim cmdWaveFile As New SqlCommand

        Dim stSqlCommand As String


        cmdWaveFile.Connection = New SqlConnection(connectionstring)
        stSqlCommand = "update TBL_wavfile set name = @name , description =  @description , binary = @wavefile , wavedate = @wavedate , filename = @filename  where id = " & WaveNumber
        cmdWaveFile.CommandText = stSqlCommand

        With cmdWaveFile.Parameters
            .Clear()
            .Add("@name", cont(NameText.Text))
            .Add("@description", cont(DescText.Text))
            .Add("@wavefile", bwavfile)
            .Add("@wavedate", Date.Now.ToString)
            .Add("@filename", VoiceNumber)
        End With
        cmdWaveFile.Connection.Open()
        Try
            cmdWaveFile.ExecuteNonQuery()
        Catch ex As Exception
            cmdWaveFile.Connection.Close()
            Throw
        End Try

        cmdWaveFile.Connection.Close()

        cmdWaveFile = Nothing
    End Sub

    ''' <summary>
    ''' Recording requires a name; Stop becomes the only way to end it early, since the timer
    ''' otherwise stops it at 30 ticks.
    ''' </summary>
    Private Sub StartBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartBtn.Click
        '     Wave start recording

        WaveExCtrl1.PlayStop()
        Dim notifyForm As New Notification
        If Me.NameText.Text = "" Then
            notifyForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Recording name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        PlayBtn.Enabled = False
        StopBtn.Enabled = True
        StartBtn.Enabled = False
        LoadBtn.Enabled = False
        TimeCounter = 0
        UltraProgressBar1.Value = 0
        Timermode = 1
        Timer1.Enabled = True


        ' Records as 8 kHz, 16-bit mono PCM into the working file.
        WaveExCtrl1.RecordFormat.FormatIndex = WAVE_FORMAT_INDEX.FORMAT_PCM_8000_16_MONO
        WaveExCtrl1.Record(InstallationPath + VoiceNumber.ToString + ".wav")


    End Sub


    ''' <summary>
    ''' Captures the recorded length in ticks for later playback and re-enables Start and Play only
    ''' when matching devices exist.
    ''' </summary>
    Private Sub UltraButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click

        '     Wave Stop recording

        WaveTime = TimeCounter

        StopBtn.Enabled = False
        LoadBtn.Enabled = True
        If CBInputs.Items.Count > 0 Then
            StartBtn.Enabled = True
        End If
        If CBOutputs.Items.Count > 0 Then
            PlayBtn.Enabled = True
        End If

        Timer1.Enabled = False
        UltraProgressBar1.Value = 0
        ' Both recording and playback are stopped, because the handler runs in either state.
        WaveExCtrl1.RecordStop()
        WaveExCtrl1.PlayStop()
    End Sub

    ''' <summary>
    ''' Advances the tick count and progress bar once per tick and ends recording or playback when
    ''' its limit is reached.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        TimeCounter = TimeCounter + 1
        If Timermode = 0 Then
            UltraProgressBar1.Maximum = WaveTime
        End If
        If Timermode = 1 Then
            UltraProgressBar1.Maximum = 30
        End If
        ' The 30 set here applies in both modes, so the bar tops out at 30 ticks whatever was set
        ' just above.
        UltraProgressBar1.Maximum = 30
        ' The maximum is 30 here, so the bar advances until it reaches 30.
        If UltraProgressBar1.Value < UltraProgressBar1.Maximum Then
            UltraProgressBar1.Value = UltraProgressBar1.Value + 1
        End If
        ' The bar starts at 0 and gains one per tick, so it reaches 30 on the thirtieth tick;
        ' recording then stops automatically and WaveTime becomes 30.
        If UltraProgressBar1.Value >= 30 AndAlso Timermode = 1 Then
            StopBtn.Enabled = False
            If CBInputs.Items.Count > 0 Then
                StartBtn.Enabled = True
            End If
            If CBOutputs.Items.Count > 0 Then
                PlayBtn.Enabled = True
            End If
            LoadBtn.Enabled = True

            Timer1.Enabled = False
            WaveExCtrl1.RecordStop()
            WaveTime = TimeCounter
        End If
        ' After a 12-tick recording, playback ends on the twelfth tick, with the bar reset to 0
        ' and the buttons restored.
        If Timermode = 0 And TimeCounter >= WaveTime Then
            Timer1.Enabled = False
            UltraProgressBar1.Value = 0
            StopBtn.Enabled = False
            If CBInputs.Items.Count > 0 Then
                StartBtn.Enabled = True
            End If
            If CBOutputs.Items.Count > 0 Then
                PlayBtn.Enabled = True
            End If
            LoadBtn.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Imports a WAV from disk by copying its bytes to a new working file; the clip is then stored
    ''' under a fresh VoiceNumber, even when an existing row is being edited.
    ''' </summary>
    Private Sub UltraButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadBtn.Click
        Dim FileName As String

        WaveExCtrl1.PlayStop()
        OpenFileDialog1.InitialDirectory = "C:\"

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Wav Files|*.wav"

        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso File.Exists(OpenFileDialog1.FileName) Then
            ' The user selected an existing file.

            FileName = OpenFileDialog1.FileName
            ' The new VoiceNumber is also what the later INSERT or UPDATE writes to the FileName
            ' column.
            VoiceNumber = GetNextFreeVoiceNumber()
            Dim result As Byte() = File.ReadAllBytes(FileName)
            File.WriteAllBytes(InstallationPath & VoiceNumber.ToString + ".wav", result)
            If CBOutputs.Items.Count > 0 Then
                PlayBtn.Enabled = True
            End If
        End If
    End Sub
#End Region
End Class
