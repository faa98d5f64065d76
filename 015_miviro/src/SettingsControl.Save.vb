' Saves the general settings page and handles the page's input filters and its Active Directory OU
' and group list editing. save checks a few inputs, copies the control values into the shared
' eyeShareSettings fields, and writes each value to its own named row in tbl_settings. It then
' sets the ReloadSettings row and calls the reload routines. The Add and Remove buttons move names
' between UltraComboEditor1, which is backed by objectslist, and ListBox2, whose contents save
' joins into a single stored value. ResetBtn_Click clears the domain connection status and can
' also clear the stored lists and flag directory accounts as deleted.
Imports eyeShare.Server
Imports Infragistics.Win.UltraWinEditors
Imports eyeShareModuleListener
Partial Public Class SettingsControl
    Inherits System.Windows.Forms.UserControl

    '******* General Settings save function

    Sub save(ByVal SaveUpdate As Boolean)
        ' A single Notification object is reused for every message in this method, including the
        ' error shown from the Catch block.
        Dim NotificationObj As New Notification
        Try
            ' Val returns 0 for empty or non-numeric text, so "" or "abc" in the period box blocks
            ' the save when user sync is on. "12" passes. With sync off, any period is accepted
            ' and is stored as typed.
            If Val(TextBox17.Text) = 0 And CheckBox22.Checked = True Then
                NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Synchronize users period equals to 0", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            ' Both uptime boxes must pass IsNumeric before the CInt conversions further down. CInt
            ' rounds decimals to the nearest whole number, with halves going to the even number,
            ' so "2.5" is stored as 2.
            If Not IsNumeric(UpTimeCmb.Text) Or Not IsNumeric(UpTimeCmb2.Text) Then
                NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Uptime value must be a number", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            ' This check means that whenever CheckBox24 is checked later in the method, TextBox15
            ' is known to be non-empty.
            If CheckBox24.Checked = True And TextBox15.Text = "" Then
                NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Employee number active directory schema field name is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            ' These three flags go to the settings table, not tbl_settings. They are updated
            ' before any other step, so they stay saved even if a later statement fails.
            If CheckBox11.Checked = True Then
                ExecuteSQLStmt("update settings set enable_sut_logs = 1")
            Else
                ExecuteSQLStmt("update settings set enable_sut_logs = 0")
            End If
            If CheckBox7.Checked = True Then
                ExecuteSQLStmt("update settings set EmailRespondRequired = 1 ")
            Else
                ExecuteSQLStmt("update settings set EmailRespondRequired = 0 ")
            End If
            If CheckBox23.Checked = True Then
                ExecuteSQLStmt("update settings set Services = 1")
            Else
                ExecuteSQLStmt("update settings set Services = 0")
            End If

            eyeShareSettings._ActiveDirectoryDomain = TextBox14.Text
            eyeShareSettings._ActiveDirectoryServerIP = TextBox16.Text
            eyeShareSettings._ActiveDirectoryAdministrator = TextBox8.Text
            ' When the box still holds this exact literal, the value kept in MyPassword is
            ' encrypted instead of the box text. Any other text, including an empty box, is
            ' encrypted and stored as the new password.
            If TextBox7.Text = "***<VALUE>***" Then
                eyeShareSettings._ActiveDirectoryPassword = Recover_ENCR.Enc(MyPassword, 0)
            Else
                eyeShareSettings._ActiveDirectoryPassword = Recover_ENCR.Enc(TextBox7.Text, 0)
            End If
            eyeShareSettings._ActiveDirectoryAuthentication = ComboBox2.Text
            ' The period is stored as raw text, so a value such as "05" reaches tbl_settings
            ' unchanged.
            eyeShareSettings._ActiveDirectoryImportEvery = TextBox17.Text
            ' The "HH:mm" format gives 24-hour time, so 2:05 PM is stored as "14:05".
            eyeShareSettings._ActiveDirectoryImportTime = Format(STime.Value, "HH:mm")
            ' Each checkbox becomes the string "1" or "0". Because these strings hold only those
            ' two values, they are concatenated into the SQL below without going through cont.
            If CheckBox22.Checked = True Then
                eyeShareSettings._ActiveDirectoryImport = "1"
            Else
                eyeShareSettings._ActiveDirectoryImport = "0"
            End If
            If CheckBox26.Checked = True Then
                eyeShareSettings._ActiveDirectoryImportDescription = "1"
            Else
                eyeShareSettings._ActiveDirectoryImportDescription = "0"
            End If
            If CheckBox27.Checked = True Then
                eyeShareSettings._ActiveDirectoryImportOffice = "1"
            Else
                eyeShareSettings._ActiveDirectoryImportOffice = "0"
            End If
            If CheckBox28.Checked = True Then
                eyeShareSettings._ActiveDirectoryImportHomePhone = "1"
            Else
                eyeShareSettings._ActiveDirectoryImportHomePhone = "0"
            End If
            If CheckBox29.Checked = True Then
                eyeShareSettings._ActiveDirectoryImportOfficePhone = "1"
            Else
                eyeShareSettings._ActiveDirectoryImportOfficePhone = "0"
            End If
            If CheckBox30.Checked = True Then
                eyeShareSettings._ActiveDirectoryImportMobile = "1"
            Else
                eyeShareSettings._ActiveDirectoryImportMobile = "0"
            End If
            If CheckBox33.Checked = True Then
                eyeShareSettings._ActiveDirectoryImportEmail = "1"
            Else
                eyeShareSettings._ActiveDirectoryImportEmail = "0"
            End If
            eyeShareSettings._ActiveDirectoryRestriction = ComboBox4.Text
            If CheckBox9.Checked = True Then
                eyeShareSettings._UpdateSMSNumber = "1"
            Else
                eyeShareSettings._UpdateSMSNumber = "0"
            End If
            If CheckBox34.Checked = True Then
                eyeShareSettings._UpdatePhoneNumber = "1"
            Else
                eyeShareSettings._UpdatePhoneNumber = "0"
            End If
            If CheckBox24.Checked = True And TextBox15.Text <> "" Then
                eyeShareSettings._ActiveDirectoryEmployeeNumber = TextBox15.Text
            Else
                eyeShareSettings._ActiveDirectoryEmployeeNumber = ""
            End If
            If ChkAutomaticUpdates.Checked = True Then
                eyeShareSettings._CheckForUpdates = "1"
            Else
                eyeShareSettings._CheckForUpdates = "0"
            End If
            Dim i As Integer
            Select Case ComboBox3.Text
                Case "Mobile Number"
                    eyeShareSettings._UpdatePhoneNumberType = "1"
                Case "Home Phone Number"
                    eyeShareSettings._UpdatePhoneNumberType = "2"
                Case "Work Phone Number"
                    eyeShareSettings._UpdatePhoneNumberType = "3"
            End Select
            ' Both list fields are emptied first. Only the one matching the restriction type is
            ' then rebuilt, so switching from OUs to Groups stores an empty OU list. Any other
            ' restriction text leaves both lists empty.
            eyeShareSettings._ActiveDirectoryOus = ""
            eyeShareSettings._ActiveDirectoryGroups = ""
            eyeShareSettings._ActiveDirectoryOus = ""
            Select Case ComboBox4.Text
                Case "OUs"
                    ' Each non-empty item is followed by the "<Value>" separator, including the
                    ' last one. Items "A", "", "B" become "A<Value>B<Value>".
                    For i = 0 To ListBox2.Items.Count - 1
                        If ListBox2.Items.Item(i) <> "" Then
                            eyeShareSettings._ActiveDirectoryOus = eyeShareSettings._ActiveDirectoryOus + ListBox2.Items.Item(i) + "<Value>"
                        End If
                    Next i
                Case "Groups"
                    For i = 0 To ListBox2.Items.Count - 1
                        If ListBox2.Items.Item(i) <> "" Then
                            eyeShareSettings._ActiveDirectoryGroups = eyeShareSettings._ActiveDirectoryGroups + ListBox2.Items.Item(i) + "<Value>"
                        End If
                    Next i
            End Select

            eyeShareSettings._SelectVoice = ComboBoxAdv1.Text
            ' The trackbar positions are stored as their integer text, for example "7".
            eyeShareSettings._VoiceVolume = TrackBarEx2.Value.ToString()
            eyeShareSettings._VoiceSpeed = TrackBarEx3.Value.ToString()
            eyeShareSettings._ReportServerDomain = ReportServerDomain.Text
            eyeShareSettings._ReportServerUser = ReportServerUser.Text
            eyeShareSettings._eyeShareReportServerBaseUrl = ReportServerURL.Text
            eyeShareSettings._ReportServerUrl = ReportServerWebService.Text
            eyeShareSettings._ReportServerInstance = ReportInstanceName.Text
            eyeShareSettings._ralroVikBaseUrl = ShiftManagementURL.Text
            eyeShareSettings._ReportServerPassword = Recover_ENCR.Enc(ReportServerPassword.Text, 0)
            eyeShareSettings._DefaultWExecutionDomain = TextBox3.Text
            eyeShareSettings._DefaultWExecutionUserName = TextBox2.Text
            eyeShareSettings._DefaultWExecutionPassword = Recover_ENCR.Enc(TextBox1.Text, 0)
            eyeShareSettings._DefaultUExecutionUserName = TextBox5.Text
            eyeShareSettings._DefaultUExecutionPassword = Recover_ENCR.Enc(TextBox4.Text, 0)
            'Tab Module Down
            eyeShareSettings._ModuleUpTime = CInt(UpTimeCmb.Text)
            If ReportsChb2.Checked Then
                eyeShareSettings._ServerReportUpTime = "True"
            Else
                eyeShareSettings._ServerReportUpTime = "False"
            End If
            'Tab Server Down
            eyeShareSettings._ServerUpTime = CInt(UpTimeCmb2.Text)
            ' The label "Unlimited" is stored as -1. Any other entry goes through CInt, and no
            ' earlier check covers this box, so non-numeric text raises an exception and ends the
            ' save in the Catch block.
            If MaxAlertCmb2.Text = "Unlimited" Then
                eyeShareSettings._ServerMaxAlert = -1
            Else
                eyeShareSettings._ServerMaxAlert = CInt(MaxAlertCmb2.Text)
            End If

            eyeShareSettings._ModuleMsgDown = DownMsgTxt1.Text
            eyeShareSettings._ModuleMsgUP = UpmsgTxt1.Text
            eyeShareSettings._ServerMsgDown = DownMsgTxt2.Text
            eyeShareSettings._ServerMsgUp = UpmsgTxt2.Text


            ' Each statement is an UPDATE keyed by the row name, so it changes only a row that
            ' already exists. A name with no row in tbl_settings is not created. Free-text values
            ' pass through cont before being placed between the quotes.
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ReportServerUser) & "' where name = 'ReportServerUser'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ReportServerPassword) & "' where name = 'ReportServerPassword'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ReportServerDomain) & "' where name = 'ReportServerDomain'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ReportServerInstance) & "' where name = 'ReportServerInstance'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ReportServerUrl) & "' where name = 'ReportServerUrl'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._eyeShareReportServerBaseUrl) & "' where name = 'eyeShareReportServerBaseUrl'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ralroVikBaseUrl) & "' where name = 'ralroVikBaseUrl'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._DefaultWExecutionDomain) & "' where name = 'DefaultWExecutionDomain'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._DefaultWExecutionUserName) & "' where name = 'DefaultWExecutionUserName'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._DefaultWExecutionPassword) & "' where name = 'DefaultWExecutionPassword'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._DefaultUExecutionUserName) & "' where name = 'DefaultUExecutionUserName'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._DefaultUExecutionPassword) & "' where name = 'DefaultUExecutionPassword'")
            ExecuteSQLStmt("update tbl_settings set value = '" & cont(eyeShareSettings._ActiveDirectoryDomain) & "' where name = 'ActiveDirectoryDomain'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + cont(eyeShareSettings._ActiveDirectoryServerIP) + "' where name = 'ActiveDirectoryServerIP'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + cont(eyeShareSettings._ActiveDirectoryAdministrator) + "' where name = 'ActiveDirectoryAdministrator'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + cont(eyeShareSettings._ActiveDirectoryPassword) + "' where name = 'ActiveDirectoryPassword'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + cont(eyeShareSettings._ActiveDirectoryAuthentication) + "' where name = 'ActiveDirectoryAuthentication'")
            ExecuteSQLStmt("update tbl_settings set value   = '" + cont(eyeShareSettings._ActiveDirectoryImportEvery) + "' where name = 'ActiveDirectoryImportEvery'")
            ' From here the string flags are concatenated directly. Their values come only from
            ' the "1"/"0" assignments above.
            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._ActiveDirectoryImport + "' where name = 'ActiveDirectoryImport'")
            ExecuteSQLStmt("update tbl_settings set Value  = '" + eyeShareSettings._ActiveDirectoryImportDescription + "' where name = 'ActiveDirectoryImportDescription'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._ActiveDirectoryImportOffice + "' where name = 'ActiveDirectoryImportOffice'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._ActiveDirectoryImportHomePhone + "' where name = 'ActiveDirectoryImportHomePhone'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._ActiveDirectoryImportOfficePhone + "' where name = 'ActiveDirectoryImportOfficePhone'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._ActiveDirectoryImportMobile + "' where name = 'ActiveDirectoryImportMobile'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._ActiveDirectoryImportEmail + "' where name = 'ActiveDirectoryImportEmail'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + cont(eyeShareSettings._ActiveDirectoryOus) + "' where name = 'ActiveDirectoryOus'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + cont(eyeShareSettings._ActiveDirectoryGroups) + "' where name = 'ActiveDirectoryGroups'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + cont(eyeShareSettings._ActiveDirectoryRestriction) + "' where name = 'ActiveDirectoryRestriction'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._ActiveDirectoryImportTime + "' where name = 'ActiveDirectoryImportTime'")

            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._UpdateSMSNumber + "' where name = 'UpdateSMSNumber'")
            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._UpdatePhoneNumber + "' where name = 'UpdatePhoneNumber'")
            ' This is "1", "2" or "3" from the ComboBox3 labels, or the value the field held
            ' before save was called.
            ExecuteSQLStmt("update tbl_settings set value  = '" + eyeShareSettings._UpdatePhoneNumberType + "' where name = 'UpdatePhoneNumberType'")


            ExecuteSQLStmt("update tbl_settings set value  = '" + cont(eyeShareSettings._ActiveDirectoryEmployeeNumber) + "' where name = 'ActiveDirectoryEmployeeNumber'")

            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._SelectVoice) & "' where name = 'SelectVoice'")
            ' The voice volume and speed are the trackbar integers as text and are written without
            ' cont.
            ExecuteSQLStmt("update tbl_settings set value  = '" & eyeShareSettings._VoiceVolume & "' where name = 'VoiceVolume'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & eyeShareSettings._VoiceSpeed & "' where name = 'VoiceSpeed'")

            '-----------------UpTime functionality
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ModuleMsgDown) & "' where name = 'ModuleDownMsg'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ModuleMsgUP) & "' where name = 'ModuleUpMsg'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ServerMsgDown) & "' where name = 'ServerDownMsg'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & cont(eyeShareSettings._ServerMsgUp) & "' where name = 'ServerUpMsg'")
            ' The integer fields are turned into text by &, so an unlimited alert count is written
            ' as '-1'.
            ExecuteSQLStmt("update tbl_settings set value  = '" & eyeShareSettings._ModuleUpTime & "' where name = 'ModuleUpTime'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & eyeShareSettings._ServerUpTime & "' where name = 'ServerUpTime'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & eyeShareSettings._ServerMaxAlert & "' where name = 'ServerMaxAlert'")
            ExecuteSQLStmt("update tbl_settings set value  = '" & eyeShareSettings._ServerReportUpTime & "' where name = 'ServerReportUpTime'")
            '------------------CheckForUpdatess----------------
            ExecuteSQLStmt("update tbl_settings set value  = '" & eyeShareSettings._CheckForUpdates & "' where name = 'CheckForUpdates'")

            '**********************reload settings

            ExecuteSQLStmt("update TBL_Settings set Value = '1' where name = 'ReloadSettings'")
            ' These reload calls run only after every row and the reload flag have been written.
            ' An exception at any earlier statement skips them.
            ReLoadSettings(Me.ParentForm)
            ReLoadAllModules(Me.ParentForm)
            ' SaveUpdate set to True suppresses only the success message. Validation and error
            ' messages still appear.
            If SaveUpdate = False Then
                NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, "Settings Saved", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            End If
        Catch
            ' Any exception ends the save at that statement, later rows are not written, the error
            ' is logged and shown, and no "Settings Saved" message appears.
            writelog(2, "Unable to save settings " + Err.Description)
            ' The logged text includes Err.Description, while the dialog shows only a fixed
            ' message.
            NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save settings", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
        End Try

    End Sub

    ''' <summary>
    ''' Only characters that IsNumeric accepts get through. A backspace is marked handled like any
    ''' other non-digit, because this handler has no backspace exception.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not IsNumeric(e.KeyChar) Then
            ' The given char is NOT numeric so mark this key press as handled
            ' so it won't show up in the TextBox control.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the same digit-only filter as TextBox9's handler, with backspace also blocked.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not IsNumeric(e.KeyChar) Then
            ' The given char is NOT numeric so mark this key press as handled
            ' so it won't show up in the TextBox control.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handler lets backspace through and otherwise accepts digits only.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Then
            ' The given char is backspace so let it pass
            ' by returning from this procedure
            Exit Sub
        End If

        ' Each key is tested on its own, so the whole text is never validated here.
        If Not IsNumeric(e.KeyChar) Then
            ' The given char is NOT numeric so mark this key press as handled
            ' so it won't show up in the TextBox control.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the same filter as TextBox11's handler: backspace and digits only.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Then
            ' The given char is backspace so let it pass
            ' by returning from this procedure
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            ' The given char is NOT numeric so mark this key press as handled
            ' so it won't show up in the TextBox control.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A minus sign also passes, and it can be typed at any position because only the single key is
    ''' checked.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Or e.KeyChar = "-" Then
            ' The given char is backspace so let it pass
            ' by returning from this procedure
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            ' The given char is NOT numeric so mark this key press as handled
            ' so it won't show up in the TextBox control.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the same filter as TextBox13's handler: backspace, minus and digits.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Or e.KeyChar = "-" Then
            ' The given char is backspace so let it pass
            ' by returning from this procedure
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            ' The given char is NOT numeric so mark this key press as handled
            ' so it won't show up in the TextBox control.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This filter covers only typed keys. Pasted text skips KeyPress, so save still tests this box
    ''' with Val and rejects 0 when user sync is on.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If e.KeyChar = ControlChars.Back Then
            ' The given char is backspace so let it pass
            ' by returning from this procedure
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            ' The given char is NOT numeric so mark this key press as handled
            ' so it won't show up in the TextBox control.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The sync period and start time can be edited only while user sync is on. save still writes
    ''' both values whatever the checkbox state.
    ''' </summary>
    Private Sub CheckBox22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox22.CheckedChanged
        If CheckBox22.Checked Then
            TextBox17.Enabled = True
            STime.Enabled = True
        Else
            TextBox17.Enabled = False
            STime.Enabled = False
        End If
    End Sub

    Private Sub RemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtn.Click
        ' ListBox2.Text is the text of the selected item, so a selection is required before
        ' anything moves.
        If ListBox2.Items.Count > 0 And ListBox2.SelectedIndex >= 0 Then
            ' The name returns to both the dropdown and objectslist, so AddBtn_Click accepts it
            ' again later.
            UltraComboEditor1.Items.Add(ListBox2.Text)
            objectslist.Add(ListBox2.Text)
            UltraComboEditor1.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
            ' Remove by text deletes the first item with that text, which is the selected one
            ' unless the list holds duplicates.
            ListBox2.Items.Remove(ListBox2.Text)
            If ListBox2.Items.Count = 0 Then
                RemoveBtn.Enabled = False
            Else
                RemoveBtn.Enabled = True
            End If
        End If
        ' RemoveClick is set on every click, including clicks where nothing was selected and
        ' nothing moved.
        RemoveClick = True
    End Sub

    Private Sub AddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click
        Dim NotificationObj As New Notification
        ' An empty name is rejected only for the OUs and Groups restriction types. With any other
        ' ComboBox4 text, an empty name continues to the existence check.
        If UltraComboEditor1.Text = "" Then
            Select Case ComboBox4.Text
                Case "OUs"
                    NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "OU name is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                    Exit Sub
                Case "Groups"
                    NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Group name is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                    Exit Sub
            End Select
        End If
        ' AddClick is set before the existence check, so it is true even when the name is then
        ' rejected.
        AddClick = True
        ' Only names still held in objectslist can be added. Moving a name into ListBox2 removes
        ' it from objectslist, so the same name cannot be added twice.
        If objectslist.Contains(UltraComboEditor1.Text) Then
            ' This removes the entry at the editor's SelectedIndex, so the typed name is expected
            ' to be the dropdown's selected entry.
            UltraComboEditor1.Items.RemoveAt(UltraComboEditor1.SelectedIndex)
            ListBox2.Items.Add(UltraComboEditor1.Text)
            objectslist.Remove(UltraComboEditor1.Text)
            UltraComboEditor1.Text = ""
        Else
            Select Case ComboBox4.Text
                Case "OUs"
                    NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "OU does not exist", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                    Exit Sub
                Case "Groups"
                    NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Group does not exist", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                    Exit Sub
            End Select
        End If
        ' Re-enabling Remove and sorting the list run only after a successful add. Each error
        ' branch exits before reaching them.
        RemoveBtn.Enabled = True
        ListBox2.Sorted = True
    End Sub

    Private Sub ResetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetBtn.Click
        Dim removeClickPressed As Boolean = False
        Dim CheckUser As Boolean = False
        Dim NotificationObj As New Notification
        ' LoadNotification is shown as a dialog, and the answer is read from the shared
        ' NotificationResult afterwards. The reset continues only when NotificationResult equals
        ' 2.
        NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Reset domain connection?", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
        If NotificationResult = 2 Then
            If GetInfo.ExistADUsers() Then
                'Between management account and excempt users we know that this is there is more than 1 user in the dbo.accounts collection is active directory users and we need to ask the user
                'if they would like to remove them
                NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Do you want to remove existing active directory users?", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                ' CheckUser records the answer here, but the accounts are not changed until the
                ' end of the method.
                If NotificationResult = 2 Then
                    CheckUser = True
                End If
            End If


            ' With an empty ListBox2 no list question is asked, and the stored OU and group rows
            ' are left as they are.
            If ListBox2.Items.Count > 0 Then
                ' NotificationResult is reset so that an earlier answer of 2 cannot clear the
                ' lists when ComboBox4 is neither OUs nor Groups and no dialog is shown.
                NotificationResult = 0
                Select Case ComboBox4.Text
                    Case "OUs"
                        NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Do you want to remove existing OU list?", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                    Case "Groups"
                        NotificationObj.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Do you want to remove existing group list?", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                End Select
                If NotificationResult = 2 Then
                    UltraComboEditor1.Items.Clear()
                    UltraComboEditor1.Text = ""
                    ListBox2.Items.Clear()
                    ' Both stored lists are cleared, whichever restriction type is selected.
                    ExecuteSQLStmt("update tbl_settings set Value = '' where name = 'ActiveDirectoryOus'")
                    ExecuteSQLStmt("update tbl_settings set Value = '' where name = 'ActiveDirectoryGroups'")
                End If
            End If
            ' The connection status is cleared in memory here and in tbl_settings below. Both
            ' branches write that same tbl_settings row.
            disablebuttons()
            eyeShareSettings._ActiveDirectoryConnectionStatus = CStr(0)

            If CheckUser Then
                ExecuteSQLStmt("update tbl_settings set value = 0 where name = 'ActiveDirectoryConnectionStatus'")
                ' Directory accounts are those with a non-empty ActiveDirectoryID. They are
                ' flagged Deleted = 1 rather than having their rows removed.
                ExecuteSQLStmt("update accounts set Deleted = 1 where ActiveDirectoryID <> ''")
            Else
                ExecuteSQLStmt("update tbl_settings set value = 0 where name = 'ActiveDirectoryConnectionStatus'")
            End If
        End If
        ' The notification is closed whatever the user answered.
        NotificationObj.Close()
    End Sub

End Class
