' Loads a settings screen: it reads one settings row from SQL Server and copies values from the
' shared eyeShareSettings object into the tab controls. Settings_Load runs in a fixed order.
' Public_Subs.ReadSystemSettings is called first, then the database row sets three checkboxes.
' After that, eyeShareSettings fields fill the uptime, message, Active Directory, voice, report
' server and execution-account controls. Some stored values pass through Recover_ENCR.Deco before
' they are shown.
Imports System.Data.SqlClient
Partial Public Class SettingsControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Holds the Deco result for the Active Directory password. TextBox7 shows only a fixed mask,
    ''' and only when this value is non-empty.
    ''' </summary>
    Private MyPassword As String = ""
    Private mode As Integer = 0
    Dim objectslist As New List(Of String)


#Region "Constructor"

    ''' <summary>
    ''' Sets the gradient from the Public_Subs colours and the product key text once at
    ''' construction. All other fields wait for Settings_Load.
    ''' </summary>
    Sub New()

        InitializeComponent()

        BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        ProductNumberTxt.Text = GetMaskProductKey()
    End Sub


#End Region

    ''' <summary>
    ''' Call this after construction. Most values come from eyeShareSettings, so their state depends
    ''' on the ReadSystemSettings call made near the start.
    ''' </summary>
    Public Sub Settings_Load()

        If eyeShareFreeEdition Then
            CheckBox23.Checked = False
            CheckBox23.Enabled = False
            UltraTabControl1.Tabs(1).Enabled = False
            UltraTabControl1.Tabs(2).Enabled = False
        End If

        ' This default is overwritten later by the stored Active Directory restriction.
        ComboBox4.Text = "OUs"
        ListBox2.Items.Clear()
        ' Runs before any eyeShareSettings field is read below.
        Public_Subs.ReadSystemSettings()

        Dim objConnection As SqlConnection
        objConnection = New SqlConnection(connectionstring)

        Dim objCommand As SqlCommand
        Dim objDataReader As SqlDataReader

        ' The row is read only when opendb returns 1. Otherwise the three database-driven
        ' checkboxes keep their current state, and the rest still loads from eyeShareSettings.
        If opendb(objConnection) = 1 Then
            objCommand = New SqlCommand("SELECT * FROM settings where Settings_level = 1", objConnection)
            objDataReader = objCommand.ExecuteReader()
            Try
                ' Only the first returned row with Settings_level = 1 is used.
                If objDataReader.Read Then

                    If objDataReader.Item("Enable_sut_logs") = 1 Then
                        CheckBox11.Checked = True
                    Else
                        CheckBox11.Checked = False
                    End If

                    ' Reads the column by ordinal position, so the result depends on the settings
                    ' table's column order.
                    If objDataReader.Item(46) = 1 Then
                        CheckBox7.Checked = True
                    Else
                        CheckBox7.Checked = False
                    End If

                    If objDataReader.Item("Services") = 1 Then
                        CheckBox23.Checked = True
                    Else
                        CheckBox23.Checked = False
                    End If
                End If
            Catch
                ' On any error the reader and connection are closed and the exception is rethrown,
                ' so none of the control loading below runs.
                objDataReader.Close()
                closedb(objConnection)
                Throw
            End Try
        End If

        UpTimeCmb.Text = eyeShareSettings._ModuleUpTime
        If eyeShareSettings._ServerReportUpTime = "True" Then
            ReportsChb2.Checked = True
        Else
            ReportsChb2.Checked = False
        End If



        UpTimeCmb2.Text = eyeShareSettings._ServerUpTime

        ' A stored value of -1 is shown as "Unlimited". Any other number is shown as-is.
        If eyeShareSettings._ServerMaxAlert = -1 Then
            MaxAlertCmb2.Text = "Unlimited"
        Else
            MaxAlertCmb2.Text = eyeShareSettings._ServerMaxAlert
        End If

        DownMsgTxt1.Text = eyeShareSettings._ModuleMsgDown
        UpmsgTxt1.Text = eyeShareSettings._ModuleMsgUP

        DownMsgTxt2.Text = eyeShareSettings._ServerMsgDown
        UpmsgTxt2.Text = eyeShareSettings._ServerMsgUp

        TextBox14.Text = eyeShareSettings._ActiveDirectoryDomain
        TextBox16.Text = eyeShareSettings._ActiveDirectoryServerIP
        TextBox8.Text = eyeShareSettings._ActiveDirectoryAdministrator
        Try
            ' If Deco throws, the error is swallowed and MyPassword keeps its prior value, which
            ' starts as an empty string.
            MyPassword = Recover_ENCR.Deco(eyeShareSettings._ActiveDirectoryPassword, 0)
        Catch
        End Try

        If MyPassword <> "" Then
            TextBox7.Text = "***<VALUE>***"
        End If


        ComboBox2.Text = eyeShareSettings._ActiveDirectoryAuthentication

        If eyeShareSettings._ActiveDirectoryImportEvery = 0 Then
            ' Writes the default back into the shared settings object, not just the textbox. A
            ' stored 0 therefore shows as 24 and stays 24 in memory.
            eyeShareSettings._ActiveDirectoryImportEvery = 24
        End If

        TextBox17.Text = eyeShareSettings._ActiveDirectoryImportEvery
        ' A missing value or one Date.Parse cannot read both fall back to a fixed 02:00 time.
        Try
            If eyeShareSettings._ActiveDirectoryImportTime IsNot Nothing Then
                STime.Value = Date.Parse(eyeShareSettings._ActiveDirectoryImportTime)
            Else
                STime.Value = "01/01/2000 02:00"
            End If

        Catch
            STime.Value = "01/01/2000 02:00"
        End Try

        ' CheckBox22 is only ever ticked here, never cleared. Enablement is recomputed from its
        ' state further down.
        If eyeShareSettings._ActiveDirectoryImport = "1" Then
            CheckBox22.Checked = True
        Else
            TextBox17.Enabled = False
            STime.Enabled = False
        End If


        If eyeShareSettings._CheckForUpdates = "1" Then
            ChkAutomaticUpdates.Checked = True
        Else
            ChkAutomaticUpdates.Checked = False
        End If

        'Voice Control
        If eyeShareSettings._VoiceList <> "" Then
            Dim Splt_Words As Array
            ComboBoxAdv1.Items.Clear()
            ' Splits on the literal "<CBCRLF>" marker. For example, "A<CBCRLF>B" adds A and B, and
            ' a trailing marker adds an empty item.
            Splt_Words = Split(eyeShareSettings._VoiceList, "<CBCRLF>")
            Dim Words1 As String
            For Each Words1 In Splt_Words
                ComboBoxAdv1.Items.Add(Words1)
            Next
            If ComboBoxAdv1.Items.Count > 0 Then
                ' A saved voice name wins; otherwise the first listed voice is selected.
                If eyeShareSettings._SelectVoice <> "" Then
                    ComboBoxAdv1.Text = eyeShareSettings._SelectVoice
                Else
                    ComboBoxAdv1.SelectedIndex = 0
                End If

            End If
        End If

        ' Val returns 0 for non-numeric text, so an empty stored volume or speed gives 0.
        TrackBarEx2.Value = CInt(Val(eyeShareSettings._VoiceVolume))
        TrackBarEx3.Value = CInt(Val(eyeShareSettings._VoiceSpeed))
        'End Voice Control

        'AD Import Fields

        If eyeShareSettings._ActiveDirectoryImportDescription = "1" Then
            ' The Active Directory field checkboxes are set only when the stored value is "1";
            ' nothing here unchecks them.
            CheckBox26.Checked = True
        End If

        If eyeShareSettings._ActiveDirectoryImportOffice = "1" Then
            CheckBox27.Checked = True
        End If


        If eyeShareSettings._ActiveDirectoryImportHomePhone = "1" Then
            CheckBox28.Checked = True
        End If


        If eyeShareSettings._ActiveDirectoryImportOfficePhone = "1" Then
            CheckBox29.Checked = True
        End If


        If eyeShareSettings._ActiveDirectoryImportMobile = "1" Then
            CheckBox30.Checked = True
        End If

        If eyeShareSettings._ActiveDirectoryImportEmail = "1" Then
            CheckBox33.Checked = True
        End If

        'End AD Import Fields

        If eyeShareSettings._UpdateSMSNumber = "1" Then
            CheckBox9.Checked = True
        End If

        ' ComboBox3, the phone-type choice, is usable only when phone-number updating is on.
        If eyeShareSettings._UpdatePhoneNumber = "1" Then
            CheckBox34.Checked = True
            Me.ComboBox3.Enabled = True
        Else
            Me.ComboBox3.Enabled = False
        End If

        ' A non-empty employee-number attribute name turns the option on and makes TextBox15
        ' editable and white. Otherwise the box is disabled and greyed.
        If eyeShareSettings._ActiveDirectoryEmployeeNumber <> "" Then
            CheckBox24.Checked = True
            Me.TextBox15.Enabled = True
            Me.TextBox15.BackColor = Color.White
            TextBox15.Text = eyeShareSettings._ActiveDirectoryEmployeeNumber
        Else
            Me.TextBox15.Enabled = False
            Me.TextBox15.BackColor = Color.Gainsboro
        End If

        ComboBox4.Text = eyeShareSettings._ActiveDirectoryRestriction
        Dim Splt_Words3 As Array
        Dim Words3 As String

        Dim Words0 As String = eyeShareSettings._UpdatePhoneNumberType
        ' Maps the stored codes 1, 2 and 3 to combo texts. Any other code leaves ComboBox3's text
        ' unchanged.
        If Words0 = "1" Then
            ComboBox3.Text = "Mobile Number"
        ElseIf Words0 = "2" Then
            ComboBox3.Text = "Home Phone Number"
        ElseIf Words0 = "3" Then
            ComboBox3.Text = "Work Phone Number"
        End If



        If CheckBox22.Checked Then
            TextBox17.Enabled = True
            STime.Enabled = True
        Else
            TextBox17.Enabled = False
            STime.Enabled = False
        End If

        ' ListBox2 was cleared at the start, so this disables RemoveBtn. The check is repeated
        ' after the list is filled.
        If ListBox2.Items.Count > 0 Then
            RemoveBtn.Enabled = True
        Else
            RemoveBtn.Enabled = False
        End If

        ' The restriction chooses which stored list fills ListBox2. Any value other than "OUs" or
        ' "Groups" leaves the list empty.
        Select Case eyeShareSettings._ActiveDirectoryRestriction
            Case "OUs"

                ' Entries are separated by "<Value>" and empty pieces are skipped. For example,
                ' "A<Value><Value>B" adds just A and B.
                Splt_Words3 = Split(eyeShareSettings._ActiveDirectoryOus, "<Value>")
                Words3 = ""
                For Each Words3 In Splt_Words3
                    If Words3 <> "" Then
                        ListBox2.Items.Add(Words3)
                    End If

                Next


            Case "Groups"

                Splt_Words3 = Split(eyeShareSettings._ActiveDirectoryGroups, "<Value>")
                Words3 = ""
                For Each Words3 In Splt_Words3
                    If Words3 <> "" Then
                        ListBox2.Items.Add(Words3)
                    End If

                Next

        End Select

        ' Turning on Sorted reorders the items already added, alphabetically.
        ListBox2.Sorted = True
        If ListBox2.Items.Count > 0 Then
            RemoveBtn.Enabled = True
        Else
            RemoveBtn.Enabled = False
        End If

        ' A connection status of 1 enables the dependent buttons; any other value disables them.
        If eyeShareSettings._ActiveDirectoryConnectionStatus = 1 Then
            enablebuttons()
        Else
            disablebuttons()
        End If

        ReportServerDomain.Text = eyeShareSettings._ReportServerDomain
        ' This raw value is replaced below by the Deco result when that call succeeds.
        ReportServerPassword.Text = eyeShareSettings._ReportServerPassword
        ReportServerUser.Text = eyeShareSettings._ReportServerUser
        ReportServerURL.Text = eyeShareSettings._eyeShareReportServerBaseUrl
        ReportServerWebService.Text = eyeShareSettings._ReportServerUrl
        ReportInstanceName.Text = eyeShareSettings._ReportServerInstance
        ShiftManagementURL.Text = eyeShareSettings._ralroVikBaseUrl

        TextBox3.Text = eyeShareSettings._DefaultWExecutionDomain
        TextBox2.Text = eyeShareSettings._DefaultWExecutionUserName

        Try
            ' A failing Deco call is ignored, and the textbox keeps whatever text it had.
            TextBox1.Text = Recover_ENCR.Deco(eyeShareSettings._DefaultWExecutionPassword, 0)
        Catch
        End Try

        TextBox5.Text = eyeShareSettings._DefaultUExecutionUserName

        Try
            TextBox4.Text = Recover_ENCR.Deco(eyeShareSettings._DefaultUExecutionPassword, 0)
        Catch
        End Try

        Try
            ' If Deco throws, the raw stored value set earlier stays in the box.
            ReportServerPassword.Text = Recover_ENCR.Deco(eyeShareSettings._ReportServerPassword, 0)
        Catch
        End Try
        ' Drops the reader and command references, then closes the connection through closedb.
        objDataReader = Nothing : objCommand = Nothing : closedb(objConnection) : objConnection = Nothing
    End Sub


End Class
