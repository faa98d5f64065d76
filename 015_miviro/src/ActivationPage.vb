''' <summary>
''' Lets the user activate a license in one of three modes, chosen by radio buttons. In the first, a
''' typed license key is sent with the product key to a web service, and the license text it returns
''' is installed. In the second, a license is read from an XML file and installed. In the third, a
''' separate request dialog opens. Key activation runs as a timer-driven sequence of steps tracked
''' in State, with License carrying the service reply between ticks. Every path locks the input
''' controls while it works and unlocks them again on failure. The form reports to the web service
''' when the user enters the page and when they exit without activating.
''' </summary>
Public Class ActivationPage

    ''' <summary>
    ''' Step of the key activation sequence run by Timer1_Tick. 0 means idle, 1 is set by OK, 2
    ''' means the wait label is shown, 3 means the service has replied, and 4 means the license was
    ''' installed. After a failure it is left where it stopped, and the next OK sets it back to 1.
    ''' </summary>
    Dim State As Integer = 0
    ''' <summary>
    ''' Reply from the service, kept between the step-2 and step-3 ticks. It is either license text
    ''' longer than 200 characters or a short status code. It is cleared after each failure so that
    ''' a retry starts empty.
    ''' </summary>
    Dim License As String = ""

    Dim WaitNotification As Notification

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Timer1.Interval = 1000
        Timer1.Enabled = False

        ' The text shown here is what step 2 sends to the service as the product key, and the
        ' KeyPress handler below keeps it from being typed over.
        TxtProducyKey.Text = GetMaskProductKey()

        ' Checking the first radio button fires its CheckedChanged handler, which puts the form
        ' into key-entry mode before entry to the page is reported.
        RadioButton1.Checked = True
        ActivationStatus(1)
    End Sub

#Region "License Installation from File"

    Private Sub CancelBtn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Only fills the path box when the chosen file exists on disk. Any exception from the dialog
    ''' is swallowed.
    ''' </summary>
    Private Sub BrowseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBrowse.Click
        Try
            Dim Noti As New Notification



            ' Clearing the name means the dialog does not preselect the file chosen last time.
            OpenFileDialog1.FileName = ""
            Me.OpenFileDialog1.Filter = "XML Files|*.xml"
            If Me.OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If System.IO.File.Exists(OpenFileDialog1.FileName) Then
                    LicensePathTxt.Text = Me.OpenFileDialog1.FileName
                Else
                    Noti.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "License file not found", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                End If
            End If



        Catch

        End Try

    End Sub


    ''' <summary>
    ''' Reads the license file, strips it down to the bare license string and passes that to
    ''' InstallLicense. The outcome is judged by whether the returned message contains the word
    ''' "successfully".
    ''' </summary>
    Private Sub InstallLicenseFile()

        Try

            Dim Noti As New Notification

            ' Typing "reset" into the path box, in any letter case, resets the license instead of
            ' reading a file. The shared productkey and the displayed product key are then
            ' reloaded, so later status reports use the new key.
            If LCase(LicensePathTxt.Text) = "reset" Then
                ResetLicense(Me.ParentForm)


                productkey = engineInstance.GetProductKey()
                TxtProducyKey.Text = GetMaskProductKey()
                Exit Sub
            End If

            ' The inputs are locked while installing. Every failure path below re-enables this
            ' same set of controls.
            BtnOK.Enabled = False
            LicensePathTxt.Enabled = False
            BTNBrowse.Enabled = False
            LicensePathTxt.Appearance.BackColor = Color.Gainsboro
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            RadioButton3.Enabled = False


            Dim strLicense As String = ""

            Try
                Dim sr As New System.IO.StreamReader(LicensePathTxt.Text)

                Dim line As String = sr.ReadToEnd()
                sr.Close()

                ' Example: a file holding the opening tag, CRLF, "AB CD", CRLF and the closing tag
                ' becomes "ABCD". Only spaces and CRLF pairs are removed, so tabs or a lone LF
                ' stay in the string.
                line = line.Replace("<eyeShareLicenseKey>", "")
                line = line.Replace("</eyeShareLicenseKey>", "")
                line = line.Replace(" ", "")
                line = line.Replace(vbCrLf, "")

                strLicense = line

            Catch ex As Exception
                ' When the file cannot be read, the user sees an error, the controls are restored
                ' and nothing is installed.
                Noti.LoadNotification(Notification.IsOKCancelEnum.OKOnly, _
                     Notification.MessageTypeEnum.MessageError, _
                     "Unable to read license file", _
                     Notification.DialogModeEnum.ShowDialog, _
                     Me.ParentForm)

                BtnOK.Enabled = True
                LicensePathTxt.Enabled = True
                BTNBrowse.Enabled = True
                LicensePathTxt.Appearance.BackColor = Color.White
                RadioButton1.Enabled = True
                RadioButton2.Enabled = True
                RadioButton3.Enabled = True

                Exit Sub
            End Try

            Dim str As String
            str = InstallLicense(strLicense, Me.ParentForm)
            ' InStr returns 0 when the word is absent, so any message lacking "successfully" is
            ' treated as a failure and shown as an error. On success the flags are set and
            ' LicenseAWorkflow runs before the message is shown and the form closes.
            If InStr(str, "successfully") <> 0 Then
                LicensePathTxt.Enabled = False
                LicenseInstalled = True
                eyeShareFreeEdition = False

                LicenseAWorkflow(1, Me.ParentForm)

                Noti.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, str, Notification.DialogModeEnum.ShowDialog, Me.ParentForm)

                Me.Close()
            Else
                ' An empty or whitespace-only result is replaced so the error dialog is never
                ' blank.
                If str.Trim = "" Then
                    str = "Unknown license error"
                End If
                Noti.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, str, Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                BtnOK.Enabled = True
                LicensePathTxt.Enabled = True
                BTNBrowse.Enabled = True
                LicensePathTxt.Appearance.BackColor = Color.White
                RadioButton1.Enabled = True
                RadioButton2.Enabled = True
                RadioButton3.Enabled = True
            End If


        Catch
            ' Any other exception restores the controls and is only written to the log at level 2;
            ' no dialog is shown.
            BtnOK.Enabled = True
            LicensePathTxt.Enabled = True
            BTNBrowse.Enabled = True
            LicensePathTxt.Appearance.BackColor = Color.White
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
            RadioButton3.Enabled = True
            writelog(2, "Unable to save license " + Err.Description)
        End Try

    End Sub

#End Region

#Region "Messages Transfered from server"
    ''' <summary>
    ''' Reports the exit to the service, unregisters the dashboard and closes server communication,
    ''' in that order. End then stops the whole application at once rather than just closing this
    ''' form.
    ''' </summary>
    Private Sub ExitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtn.Click

        ActivationStatus(2)

        'unregister dashboard
        DashboardLicenseRemove(DashboardID, Me.ParentForm)

        ServerCommunicateionClose()
        End

    End Sub

    ''' <summary>
    ''' Mode 1 reports entry to the page and mode 2 reports exit without activation; any other value
    ''' sends nothing. Service errors are swallowed so that reporting can never stop the form from
    ''' opening or exiting.
    ''' </summary>
    Public Sub ActivationStatus(ByVal Mode As Integer)

        Try
            Dim WS As New WSRenvelin.eyeShareWSRenvelinProxy

            If Mode = 1 Then
                WS.UpdateProduct(productkey, "User entered activation page")
            End If

            If Mode = 2 Then
                WS.UpdateProduct(productkey, "User exit without activation")
            End If

        Catch

        End Try

    End Sub


    ''' <summary>
    ''' Dispatches on the selected mode. Key activation is only started here and continues in
    ''' Timer1_Tick. File installation runs to completion within this call. The request mode opens a
    ''' modal dialog.
    ''' </summary>
    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click

        If RadioButton1.Checked Then
            ' A blank or whitespace-only key is rejected with an error shown over this form, and
            ' nothing is locked or started.
            If Trim(TxtLicenseKey.Text) = "" Then
                Dim Notification As New Notification
                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, _
                                         Notification.MessageTypeEnum.MessageError, _
                                         "Please insert your license key", _
                                         Notification.DialogModeEnum.ShowDialog, _
                                         Me)
                Exit Sub
            End If

            ' The key box and mode buttons are locked so the key cannot change while the ticks use
            ' it. Setting State to 1 and enabling the timer starts the sequence on the next tick.
            BtnOK.Enabled = False
            TxtLicenseKey.Enabled = False
            TxtLicenseKey.Appearance.BackColor = Color.Gainsboro
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            RadioButton3.Enabled = False


            State = 1
            Timer1.Enabled = True

        ElseIf RadioButton2.Checked Then
            If Trim(LicensePathTxt.Text) = "" Then
                Dim Notification As New Notification
                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, _
                                         Notification.MessageTypeEnum.MessageError, _
                                         "Please insert your license file path", _
                                         Notification.DialogModeEnum.ShowDialog, _
                                         Me)
                Exit Sub
            End If

            InstallLicenseFile()

        Else
            ' If the request dialog reports that a license was generated, the form switches to
            ' key-entry mode so the user can enter the resulting key.
            Dim RequestLicense As New LicenseKeyRequest()
            RequestLicense.ShowDialog()
            If RequestLicense.LicenseGenerated Then
                RadioButton1.Checked = True
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Advances one step per tick. Step 1 shows the wait label. Step 2 calls the service. Step 3
    ''' installs the reply or shows the matching error. Each outcome that ends the sequence disables
    ''' the timer.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Select Case State
            Case 1
                LblWait.Visible = True
                State = 2
            Case 2
                Try
                    Dim WS As New WSRenvelin.eyeShareWSRenvelinProxy
                    ' Sends the typed key, the displayed product key and BuildNumber. If the call
                    ' throws, State stays at 2, the timer is stopped, the inputs are unlocked and
                    ' a connection error is shown.
                    License = WS.GenerateLicenseNew(TxtLicenseKey.Text, TxtProducyKey.Text, BuildNumber)
                    State = 3
                Catch
                    Timer1.Enabled = False
                    LblWait.Visible = False
                    License = ""
                    BtnOK.Enabled = True
                    TxtLicenseKey.Enabled = True
                    TxtLicenseKey.Appearance.BackColor = Color.White
                    RadioButton1.Enabled = True
                    RadioButton2.Enabled = True
                    RadioButton3.Enabled = True

                    Dim notification As New Notification
                    notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, _
                                             Notification.MessageTypeEnum.MessageError, _
                                             "Connection to Renvelin license center is invalid. Check your internet connection.", _
                                             Notification.DialogModeEnum.ShowDialog, _
                                             Me.ParentForm)
                End Try
            Case 3

                If License <> "" Then
                    Dim Notification As New Notification
                    ' Replies longer than 200 characters are treated as license text and anything
                    ' shorter as a status code. For example, "IncorrectVersion" has 16 characters,
                    ' so it goes to the status branch.
                    If Len(License) > 200 Then
                        Dim str As String
                        str = InstallLicense(License, Me.ParentForm)
                        If InStr(str, "successfully") <> 0 Then
                            ' The timer is stopped before the workflow, notification and close, so
                            ' no further tick can run step 3 again on this reply.
                            State = 4
                            Timer1.Enabled = False

                            LicenseAWorkflow(1, Me.ParentForm)

                            LicenseInstalled = True

                            Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, str, Notification.DialogModeEnum.ShowDialog, Me.ParentForm)

                            Me.Close()
                        Else
                            ' When installation fails, the reply is cleared, the wait label is
                            ' hidden and the inputs are unlocked before the error is shown.
                            Timer1.Enabled = False
                            License = ""
                            LblWait.Visible = False
                            BtnOK.Enabled = True
                            TxtLicenseKey.Enabled = True
                            TxtLicenseKey.Appearance.BackColor = Color.White
                            RadioButton1.Enabled = True
                            RadioButton2.Enabled = True
                            RadioButton3.Enabled = True
                            If str.Trim = "" Then
                                str = "Unknown license error"
                            End If
                            Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, str, Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                        End If

                    Else
                        Timer1.Enabled = False
                        LblWait.Visible = False
                        BtnOK.Enabled = True
                        TxtLicenseKey.Enabled = True
                        TxtLicenseKey.Appearance.BackColor = Color.White
                        RadioButton1.Enabled = True
                        RadioButton2.Enabled = True
                        RadioButton3.Enabled = True

                        ' Known status codes are mapped to readable messages. Any other short
                        ' reply is shown to the user as it stands.
                        Select Case License
                            Case "IncorrectVersion"
                                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, _
                                                         Notification.MessageTypeEnum.MessageError, _
                                                         "Your eyeShare version " & BuildNumber & " is out of date. Please download the latest version from www.vendor.example.", _
                                                         Notification.DialogModeEnum.ShowDialog, _
                                                         Me.ParentForm)
                            Case "IncorrectProductkey"
                                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, _
                                                         Notification.MessageTypeEnum.MessageError, _
                                                         "Product key is not valid. Please contact support@vendor.example for assistance.", _
                                                         Notification.DialogModeEnum.ShowDialog, _
                                                         Me.ParentForm)
                            Case "LicensePreviouslyGenerated"
                                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, _
                                                         Notification.MessageTypeEnum.MessageError, _
                                                         "License was already activated for this product key. Please contact support@vendor.example for assistance.", _
                                                         Notification.DialogModeEnum.ShowDialog, _
                                                         Me.ParentForm)
                            Case "Incorrect License Key"
                                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, _
                                                         Notification.MessageTypeEnum.MessageError, _
                                                         "Incorrect License Key", _
                                                         Notification.DialogModeEnum.ShowDialog, _
                                                         Me.ParentForm)


                            Case Else
                                ' Because the outer check already rules out an empty reply, this
                                ' only replaces a reply made up solely of whitespace.
                                If Trim(License) = "" Then
                                    License = "Unknown error has occurred. Please contact support@vendor.example"
                                End If
                                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, _
                                                         Notification.MessageTypeEnum.MessageError, _
                                                         License, _
                                                         Notification.DialogModeEnum.ShowDialog, _
                                                         Me.ParentForm)
                        End Select

                        ' Cleared so that the next activation attempt does not reuse this status
                        ' code.
                        License = ""
                    End If

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Each mode handler enables only its own input and greys out the others. In the key and file
    ''' modes, OK is enabled only when that input holds non-whitespace text. The request mode
    ''' enables OK at once.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            TxtLicenseKey.Enabled = True
            TxtLicenseKey.Appearance.BackColor = Color.White

            LicensePathTxt.Enabled = False
            LicensePathTxt.Appearance.BackColor = Color.Gainsboro
            BTNBrowse.Enabled = False
            If TxtLicenseKey.Text.Trim <> "" Then
                BtnOK.Enabled = True
            Else
                BtnOK.Enabled = False
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            TxtLicenseKey.Enabled = False
            TxtLicenseKey.Appearance.BackColor = Color.Gainsboro


            LicensePathTxt.Enabled = True
            LicensePathTxt.Appearance.BackColor = Color.White
            BTNBrowse.Enabled = True
            If LicensePathTxt.Text.Trim <> "" Then
                BtnOK.Enabled = True
            Else
                BtnOK.Enabled = False
            End If
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then
            TxtLicenseKey.Enabled = False
            TxtLicenseKey.Appearance.BackColor = Color.Gainsboro

            LicensePathTxt.Enabled = False
            LicensePathTxt.Appearance.BackColor = Color.Gainsboro
            BTNBrowse.Enabled = False
            BtnOK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps OK in step with the key box as the user types, so a blank key leaves OK disabled.
    ''' </summary>
    Private Sub TxtLicenseKey_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLicenseKey.ValueChanged
        If TxtLicenseKey.Text.Trim <> "" Then
            BtnOK.Enabled = True
        Else
            BtnOK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps OK in step with the path box, whether it is typed into or filled by the browse dialog.
    ''' </summary>
    Private Sub LicensePathTxt_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LicensePathTxt.ValueChanged
        If LicensePathTxt.Text.Trim <> "" Then
            BtnOK.Enabled = True
        Else
            BtnOK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Marking every key press as handled stops typed characters from changing the displayed
    ''' product key.
    ''' </summary>
    Private Sub TxtProducyKey_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProducyKey.KeyPress
        e.Handled = True
    End Sub
End Class
