' Edits the Active Directory connection settings, loads the OU or group list from the directory,
' starts user synchronization, and installs or resets the license. ConnectBtn_Click checks the
' form, writes the settings to tbl_settings and asks Server to connect. If the connection status
' comes back as 1, the list controls are unlocked and refreshlist loads the list for the current
' mode. refreshlist runs getlist on a worker thread, and the two share three class fields: mode,
' OUList and getlistFailed. mode must be set before refreshlist is called, because the worker
' reads it when it starts.
Imports eyeshareCommonsCommunication.ObjectDefinitions
Imports Infragistics.Win.UltraWinGrid
Imports System.Threading
Partial Public Class SettingsControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The four required fields are checked in a fixed order: domain, IP, administrator, password.
    ''' The first empty one shows its own error and ends the handler, so nothing is stored or sent
    ''' until all four are filled.
    ''' </summary>
    Private Sub ConnectBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectBtn.Click
        Dim msgx As New Notification

        If TextBox14.Text = "" Then
            msgx.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Domain name is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Exit Sub
        End If

        If TextBox16.Text = "" Then
            msgx.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "IP address is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Exit Sub
        End If

        If TextBox8.Text = "" Then
            msgx.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Administrator name is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Exit Sub
        End If


        If TextBox7.Text = "" Then
            msgx.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Password is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Exit Sub
        End If

        eyeShareSettings._ActiveDirectoryDomain = TextBox14.Text
        eyeShareSettings._ActiveDirectoryServerIP = TextBox16.Text
        eyeShareSettings._ActiveDirectoryAdministrator = TextBox8.Text
        ' When the password box still holds this exact placeholder text, MyPassword is encrypted
        ' instead of the box contents. Any other text, even if unchanged, is taken as a new
        ' password.
        If TextBox7.Text = "***<VALUE>***" Then
            eyeShareSettings._ActiveDirectoryPassword = Recover_ENCR.Enc(MyPassword, 0)
        Else
            eyeShareSettings._ActiveDirectoryPassword = Recover_ENCR.Enc(TextBox7.Text, 0)
        End If
        eyeShareSettings._ActiveDirectoryRestriction = ComboBox4.Text

        ' Each statement updates the tbl_settings row whose name matches the setting. Single
        ' quotes in typed values are doubled so they stay inside the SQL string literal; for
        ' example, O'Neil is written as O''Neil.
        Database.ExecuteSQLStmt("update tbl_settings set value = '" & Replace(eyeShareSettings._ActiveDirectoryDomain, "'", "''") & "' where name = 'ActiveDirectoryDomain'")
        Database.ExecuteSQLStmt("update tbl_settings set value  = '" & Replace(eyeShareSettings._ActiveDirectoryServerIP, "'", "''") & "' where name = 'ActiveDirectoryServerIP'")
        Database.ExecuteSQLStmt("update tbl_settings set value  = '" & Replace(eyeShareSettings._ActiveDirectoryAdministrator, "'", "''") & "' where name = 'ActiveDirectoryAdministrator'")
        Database.ExecuteSQLStmt("update tbl_settings set value  = '" & Replace(eyeShareSettings._ActiveDirectoryPassword, "'", "''") & "' where name = 'ActiveDirectoryPassword'")
        Database.ExecuteSQLStmt("update tbl_settings set value  = '" & eyeShareSettings._ActiveDirectoryAuthentication & "' where name = 'ActiveDirectoryAuthentication'")
        Database.ExecuteSQLStmt("update tbl_settings set value  = '" & Replace(eyeShareSettings._ActiveDirectoryRestriction, "'", "''") & "' where name = 'ActiveDirectoryRestriction'")
        ' The timestamp serves as the event id for this request and is also given to the
        ' notification through Theeventnumber.
        Dim ev As String = get_time_stamp()
        Server.ADConnection(ev, Me.ParentForm)
        msgx.Theeventnumber = ev
        msgx.CommandNumber = 99999999
        msgx.LoadNotification(Notification.IsOKCancelEnum.CancelOnly, Notification.MessageTypeEnum.Message, "Sending connection request", Notification.DialogModeEnum.DataRetriver, Me.ParentForm)
        ' The connection status is read only after the notification call above returns. A value of
        ' 1 locks the connection fields and opens the list controls; any other value does the
        ' reverse.
        If eyeShareSettings._ActiveDirectoryConnectionStatus = 1 Then
            enablebuttons()
            ' A restriction other than "OUs" or "Groups" still unlocks the controls, but no list
            ' is loaded.
            Select Case ComboBox4.Text
                Case "OUs"
                    mode = 1
                    refreshlist()
                Case "Groups"
                    mode = 2
                    refreshlist()
            End Select
        Else
            disablebuttons()
        End If
    End Sub

    ''' <summary>
    ''' Set by the worker thread in getlist and read by refreshlist after that thread has ended.
    ''' </summary>
    Private getlistFailed As Boolean

    ''' <summary>
    ''' Rebuilds UltraComboEditor1 from a fresh directory read. The control stays disabled while the
    ''' worker thread runs, and a wait notification shows progress. Errors from reading or filling
    ''' the list end in one generic error dialog.
    ''' </summary>
    Private Sub refreshlist()
        Try
            UltraComboEditor1.Items.Clear()
            Dim f As Integer
            Dim n As New Notification
            n.LoadNotification(Notification.IsOKCancelEnum.CancelOnly, Notification.MessageTypeEnum.Message, "Please wait while importing active directory data...", Notification.DialogModeEnum.Show, Me.ParentForm)

            Me.Enabled = False
            Dim g As New Thread(New ThreadStart(AddressOf getlist))

            ' Cleared before the thread starts, so an earlier failure cannot block this refresh.
            getlistFailed = False
            g.Start()
            ' This loop polls the worker until it ends. DoEvents keeps the window painting and
            ' lets the Cancel button be processed, and the label appends
            ' ActiveDirectoryConnection.ThreadCounter as a live count.
            Do While True
                If g.IsAlive = False Then
                    Exit Do
                End If
                n.Label1.Text = "Please wait while importing active directory data..." & ActiveDirectoryConnection.ThreadCounter.ToString
                n.TopLevel = True
                Application.DoEvents()
                ' Once NotificationResult becomes 1, the worker is aborted. Its
                ' ThreadAbortException is caught in getlist without setting getlistFailed, so the
                ' loop exits and the list is filled from whatever OUList holds.
                If NotificationResult = 1 Then
                    g.Abort()
                End If
            Loop
            n.Close()
            Me.Enabled = True
            ' Throwing here sends control to the Catch below, which re-enables the control and
            ' shows the error dialog.
            If getlistFailed Then
                Throw New Exception("Unable to read active directory list")
            End If

            ' Only entries not already selected in ListBox2 are offered. Example: OUList {A, B, C}
            ' with ListBox2 {B} adds A and C to both UltraComboEditor1 and objectslist.
            If OUList.Count > 0 Then
                For xx As Integer = 0 To OUList.Count - 1 Step 1
                    f = 0
                    For x As Integer = 0 To ListBox2.Items.Count - 1 Step 1
                        If ListBox2.Items(x) = OUList(xx) Then
                            f = 1
                            Exit For
                        End If
                    Next
                    If f = 0 Then
                        UltraComboEditor1.Items.Add(OUList(xx))
                        objectslist.Add(OUList(xx))
                    End If
                Next
                ' Ascending sort is applied before choosing index 0, so the first entry
                ' alphabetically starts out selected.
                If UltraComboEditor1.Items.Count > 0 Then
                    UltraComboEditor1.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
                    UltraComboEditor1.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception
            ' Re-enables the control when an exception leaves the normal path early.
            Me.Enabled = True

            Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to connect to active dirctory", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by refreshlist and reads the mode set before that thread
    ''' started. Any error is recorded in getlistFailed, so refreshlist shows an error instead of
    ''' listing the entries OUList held before.
    ''' </summary>
    Public Function getlist()
        Try
            ' Mode 1 reads organizational units and mode 2 reads groups, each with the stored
            ' password decoded. Any other mode, or a status other than 1, leaves OUList unchanged.
            Select Case mode
                Case 1
                    If eyeShareSettings._ActiveDirectoryConnectionStatus = 1 Then
                        OUList = ActiveDirectoryConnection.GetOUList(eyeShareSettings._ActiveDirectoryDomain, eyeShareSettings._ActiveDirectoryAdministrator, Recover_ENCR.Deco(eyeShareSettings._ActiveDirectoryPassword, 0), eyeShareSettings._ActiveDirectoryServerIP)
                    End If
                Case 2
                    If eyeShareSettings._ActiveDirectoryConnectionStatus = 1 Then
                        OUList = ActiveDirectoryConnection.GetGroupList(eyeShareSettings._ActiveDirectoryDomain, eyeShareSettings._ActiveDirectoryAdministrator, Recover_ENCR.Deco(eyeShareSettings._ActiveDirectoryPassword, 0), eyeShareSettings._ActiveDirectoryServerIP)
                    End If
            End Select
        Catch ex As ThreadAbortException

        Catch
            getlistFailed = True
        End Try
    End Function

    ''' <summary>
    ''' Synchronization needs the confirmation to return 2. If ListBox2 is empty, a second warning
    ''' must also return 2, because with no selection the sync removes every directory user. Both
    ''' paths save with save(True) and then send the sync request under a new timestamp event id.
    ''' </summary>
    Private Sub SyncBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SyncBtn.Click
        qmsgr = 0
        Dim msgx As New Notification

        msgx.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Do you want to synchronize users now?", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
        If NotificationResult = 2 Then

            ' An empty selection triggers the extra warning before anything is saved or sent.
            If ListBox2.Items.Count = 0 Then
                msgx.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageWarning, "No ous/groups were selected. All active directory users in eyeShare will be deleted!", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                If NotificationResult = 2 Then
                    save(True)
                    Dim ev As String = get_time_stamp()
                    Server.SyncActiveDirectory(ev, Me.ParentForm)
                    msgx.CommandNumber = 99999998
                    msgx.Theeventnumber = ev

                    msgx.LoadNotification(Notification.IsOKCancelEnum.CancelOnly, Notification.MessageTypeEnum.Message, "Users synchronization, please wait...", Notification.DialogModeEnum.DataRetriver, Me.ParentForm)
                End If
            Else
                save(True)
                Dim ev As String = get_time_stamp()
                Server.SyncActiveDirectory(ev, Me.ParentForm)
                msgx.CommandNumber = 99999998
                msgx.Theeventnumber = ev
                msgx.LoadNotification(Notification.IsOKCancelEnum.CancelOnly, Notification.MessageTypeEnum.Message, "Users synchronization, please wait...", Notification.DialogModeEnum.DataRetriver, Me.ParentForm)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Puts the page in its not-connected state. The connection fields and ConnectBtn become
    ''' editable, and every list, sync and schedule control is locked. ComboBox2 is reset to a fixed
    ''' value, CheckBox24 is unchecked, and TextBox15 is emptied and greyed.
    ''' </summary>
    Sub disablebuttons()
        ComboBox4.Enabled = True
        TextBox16.Enabled = True
        TextBox14.Enabled = True
        TextBox7.Enabled = True
        TextBox8.Enabled = True
        ConnectBtn.Enabled = True

        ResetBtn.Enabled = False
        RefreshBtn.Enabled = False
        UltraComboEditor1.Enabled = False
        AddBtn.Enabled = False
        RemoveBtn.Enabled = False
        ListBox2.Enabled = False
        ComboBox2.Text = "eyeShare"
        ComboBox2.Enabled = False
        SyncBtn.Enabled = False
        CheckBox22.Enabled = False
        CheckBox24.Enabled = False
        CheckBox26.Enabled = False
        CheckBox27.Enabled = False
        CheckBox28.Enabled = False
        CheckBox29.Enabled = False
        CheckBox30.Enabled = False
        CheckBox33.Enabled = False
        CheckBox9.Enabled = False
        CheckBox34.Enabled = False
        TextBox17.Enabled = False
        STime.Enabled = False
        ComboBox3.Enabled = False
        CheckBox24.Checked = False
        CheckBox24.Enabled = False
        TextBox15.Text = ""
        TextBox15.Enabled = False
        TextBox15.BackColor = Color.Gainsboro


    End Sub
    ''' <summary>
    ''' Mirrors disablebuttons for the connected state. STime and TextBox17 are enabled only when
    ''' CheckBox22 is checked. TextBox15 is always enabled, but it is white only when it already has
    ''' text.
    ''' </summary>
    Sub enablebuttons()
        ComboBox4.Enabled = False
        TextBox16.Enabled = False
        TextBox14.Enabled = False
        TextBox7.Enabled = False
        TextBox8.Enabled = False
        ConnectBtn.Enabled = False
        ResetBtn.Enabled = True
        RefreshBtn.Enabled = True
        UltraComboEditor1.Enabled = True
        AddBtn.Enabled = True
        RemoveBtn.Enabled = True
        ListBox2.Enabled = True
        ComboBox2.Enabled = True
        SyncBtn.Enabled = True
        CheckBox22.Enabled = True
        CheckBox24.Enabled = True
        CheckBox26.Enabled = True
        CheckBox27.Enabled = True
        CheckBox28.Enabled = True
        CheckBox29.Enabled = True
        CheckBox30.Enabled = True
        CheckBox33.Enabled = True
        CheckBox24.Enabled = True

        If TextBox15.Text <> "" Then
            TextBox15.Enabled = True
            TextBox15.BackColor = Color.White
        Else
            TextBox15.Enabled = True
            TextBox15.BackColor = Color.Gainsboro
        End If
        If CheckBox22.Checked = True Then
            STime.Enabled = True
            TextBox17.Enabled = True
        End If
        CheckBox34.Enabled = True
        CheckBox9.Enabled = True
        ComboBox3.Enabled = True

    End Sub
    ''' <summary>
    ''' Reloads the list using the current restriction. Like ConnectBtn_Click, it sets mode first so
    ''' the worker thread reads the right value.
    ''' </summary>
    Private Sub RefreshBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshBtn.Click
        Select Case ComboBox4.Text
            Case "OUs"
                mode = 1
                refreshlist()
            Case "Groups"
                mode = 2
                refreshlist()
        End Select
    End Sub
    ''' <summary>
    ''' Renames the two list captions to match the chosen restriction. Other values leave the
    ''' captions unchanged.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Select Case ComboBox4.Text
            Case "OUs"
                Label26.Text = "OU List"
                Label27.Text = "Selected OUs"
            Case "Groups"
                Label26.Text = "Group List"
                Label27.Text = "Selected Groups"
        End Select
    End Sub


    ''' <summary>
    ''' Unchecking clears TextBox15 and greys it. Checking enables it with a white background.
    ''' </summary>
    Private Sub CheckBox24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox24.CheckedChanged
        If CheckBox24.Checked = False Then
            TextBox15.Text = ""
            TextBox15.Enabled = False
            TextBox15.BackColor = Color.Gainsboro
        Else
            TextBox15.Enabled = True
            TextBox15.BackColor = Color.White
        End If
    End Sub


    ''' <summary>
    ''' The License tab is driven by InstallBtn, so the shared Save button is hidden there and shown
    ''' on every other tab.
    ''' </summary>
    Private Sub UltraTabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        If e.Tab.Text = "License" Then
            SaveBtn.Visible = False
        Else
            SaveBtn.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Marking every key press as handled stops typing into ProductNumberTxt, so it shows only the
    ''' masked key set in code.
    ''' </summary>
    Private Sub UltraTextEditor1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ProductNumberTxt.KeyPress
        e.Handled = True

    End Sub

    ''' <summary>
    ''' An empty path shows an error. The word "reset", in any letter case, asks the server to reset
    ''' the license and reloads the masked product key. Any other text is treated as a file path
    ''' whose contents are sent to Server.InstallLicense.
    ''' </summary>
    Private Sub InstallBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallBtn.Click
        Try
            Dim kg As New Notification
            If LicensePathTxt.Text = "" Then


                kg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "License is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)

                Exit Sub
            End If

            If LCase(LicensePathTxt.Text) = "reset" Then
                Server.ResetLicense(Me.ParentForm)
                productkey = engineInstance.GetProductKey()
                ProductNumberTxt.Text = GetMaskProductKey()
                Exit Sub
            End If

            Dim key1 As String = ""
            Try
                ' The file read is the path in LicensePathTxt, typed by hand or chosen with Browse.
                Dim b As New System.IO.StreamReader(LicensePathTxt.Text)
                Dim x As String = b.ReadToEnd()
                b.Close()

                ' Strips the wrapping license-key tags, spaces and CRLF pairs; for example, "AB12
                ' CD34" on two lines becomes "AB12CD34". A bare line feed or a tab is not removed.
                x = x.Replace("<eyeShareLicenseKey>", "")
                x = x.Replace("</eyeShareLicenseKey>", "")
                x = x.Replace(" ", "")
                x = x.Replace(vbCrLf, "")
                key1 = x

            Catch ex As Exception
                kg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to read license file", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End Try

            Dim result As String = Server.InstallLicense(key1, Me.ParentForm)

            ' Success is detected only by the word "successfully" appearing anywhere in the
            ' server's reply text.
            If InStr(result, "successfully") <> 0 Then

                kg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, result, Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                ' After success, the global license state is refreshed and tabs 1 and 2 are
                ' enabled. The edition check runs, and menus are enabled unless the mode is
                ' "Free".
                LicenseMode = engineInstance.LicenseMode()
                eyeShareFreeEdition = False
                LicenseInstalled = True
                CheckBox23.Enabled = True
                UltraTabControl1.Tabs(1).Enabled = True
                UltraTabControl1.Tabs(2).Enabled = True
                Loader.eyeShareEditionCheck()
                If LicenseMode <> "Free" Then
                    Public_Subs.Management.EnableMenus()
                End If
            Else
                ' A blank reply is replaced with a generic message, so the error dialog is never
                ' empty.
                If result.Trim = "" Then
                    result = "Unknown license error"
                End If
                kg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, result, Notification.DialogModeEnum.ShowDialog, Me.ParentForm)

            End If

        Catch
            ' Errors outside the file read are written to the log at level 2, and no dialog is
            ' shown.
            writelog(2, "Unable to save license " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog offers only .xml files. The path is copied into LicensePathTxt only when the file
    ''' exists; otherwise an error is shown and the old path stays.
    ''' </summary>
    Private Sub BrowseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseBtn.Click
        Try
            Dim n As New Notification
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "XML Files|*.xml"
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If IO.File.Exists(OpenFileDialog1.FileName) Then
                    LicensePathTxt.Text = OpenFileDialog1.FileName
                Else
                    n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "License file not found", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                End If
            End If


        Catch
        End Try
    End Sub

    ''' <summary>
    ''' This button and the three UltraButton handlers below call save(False), while the sync path
    ''' calls save(True).
    ''' </summary>
    Private Sub SaveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveBtn.Click
        save(False)
    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton2.Click
        save(False)
    End Sub

    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton1.Click
        save(False)
    End Sub


    Private Sub UltraButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton3.Click
        save(False)
    End Sub
End Class
