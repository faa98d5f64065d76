' Lets the user compose a message to a single user or a user group and send it by email, SMS,
' phone call or instant message, with either custom text or a stored template. On load the form
' fills three combos from the database: recipients through LoadUsers or LoadGroups, the channel
' list from the module flags, and templates through LoadTemplates. The user and group radio
' handlers reload the recipient combo and keep the users and groups dictionaries in step with it.
' OKBtn_Click checks the selected text against those dictionaries, resolves the recipient and
' template numbers, and hands one packed string to NewMessageRequest.
Imports System.Data.SqlClient

Public Class NewMessages
    ''' <summary>
    ''' Maps each account's unumber to the exact text shown in ObjectCb, "Fname Lname (uname)", so
    ''' OKBtn_Click can check the combo text with ContainsValue.
    ''' </summary>
    Dim users As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Maps Ugnumber to group name, filled only by LoadGroups and cleared at its start so a
    ''' repeated load cannot hit a duplicate key.
    ''' </summary>
    Dim groups As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Builds the designer controls, then paints BackPanel with a vertical gradient from
    ''' FormBackColor1 to FormBackColor2.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalEnd
    End Sub


    ''' <summary>
    ''' Setting UserRb.Checked raises its CheckedChanged handler when the state changes, and that
    ''' handler fills the recipient combo with users.
    ''' </summary>
    Private Sub Newmessages_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UserRb.Checked = True
        SubjectTb.BackColor = Color.Gainsboro

        ' Runs before the three module flags below are read, so only channels whose module flag is
        ' set are offered; the instant message entry is always added.
        SearchExitingModules()

        If EmailModuleExist Then
            CommunicationCb.Items.Add("Email")
        End If

        If SMSModuleExist Then
            CommunicationCb.Items.Add("SMS")
        End If

        If VoiceModuleExist Then
            CommunicationCb.Items.Add("Phone Call")
        End If

        CommunicationCb.Items.Add("brilaVik IM")

        LoadTemplates()

        ' With no templates, template mode is blocked, leaving custom text as the only way to
        ' write the message.
        If TemplateCb.Items.Count = 0 Then
            TemplateCb.Enabled = False
            TemplateRb.Enabled = False
        End If


        If CommunicationCb.Items.Count > 0 Then
            ' Selecting the first channel raises CommunicationCb_ValueChanged, which sets whether
            ' the subject box is usable.
            CommunicationCb.SelectedIndex = 0
        Else
            SubjectTb.Enabled = False
            BodyTb.Enabled = False

            SubjectTb.BackColor = Color.Gainsboro
            BodyTb.BackColor = Color.Gainsboro
        End If

    End Sub

    ''' <summary>
    ''' Checking UserRb clears the combo before loading users; unchecking it calls LoadGroups
    ''' without clearing ObjectCb items, so the combo is only fully reset by GroupRb_CheckedChanged.
    ''' </summary>
    Private Sub UserRb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserRb.CheckedChanged

        If UserRb.Checked Then
            ObjectCb.Items.Clear()
            LoadUsers()
        Else
            LoadGroups()
        End If

    End Sub

    ''' <summary>
    ''' Reads every account with deleted = 0, adds the same display text to both the users
    ''' dictionary and ObjectCb, then enables the recipient, channel and OK controls only if at
    ''' least one row came back. If opendb does not return 1, no rows are read and those controls
    ''' are disabled. Exceptions are not caught here; the Finally block still closes the reader and
    ''' connection.
    ''' </summary>
    Sub LoadUsers()
        users.Clear()
        Dim mycom As SqlCommand, str As String
        Dim conn As New SqlConnection(connectionstring)
        ObjectCb.Text = ""
        Dim enableObject As Boolean = False
        Dim sdr As SqlDataReader = Nothing

        Try
            If opendb(conn) = 1 Then
                mycom = New SqlCommand("select unumber , uname , lname , fname from accounts where deleted = 0 ", conn)
                sdr = mycom.ExecuteReader
                Do While sdr.Read

                    ' For example fname "Ann", lname "Lee" and uname "alee" give "Ann Lee (alee)";
                    ' OKBtn_Click later takes the text between the parentheses to find the user
                    ' again.
                    users.Add(sdr("Unumber"), sdr("Fname") + " " + sdr("Lname") + " (" + sdr("uname") + ")")

                    ObjectCb.Items.Add(sdr("Fname") + " " + sdr("Lname") + " (" + sdr("uname") + ")")
                    enableObject = True
                Loop
                sdr.Close()

                If ObjectCb.Items.Count > 0 Then ObjectCb.SelectedIndex = 0


            End If
        Finally
            If sdr IsNot Nothing Then sdr.Close()
            sdr = Nothing
            mycom = Nothing
            closedb(conn)
            conn = Nothing
        End Try

        If enableObject = False Then
            ObjectCb.Enabled = False
            CommunicationCb.Enabled = False
            OKBtn.Enabled = False
        Else
            ObjectCb.Enabled = True
            CommunicationCb.Enabled = True
            OKBtn.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Works like LoadUsers but reads Users_Groups and shows only the group name, which OKBtn_Click
    ''' later passes to get_group_number as it is.
    ''' </summary>
    Sub LoadGroups()
        groups.Clear()
        Dim mycom As SqlCommand, str As String
        Dim conn As New SqlConnection(connectionstring)
        Dim enableObject As Boolean = False
        ObjectCb.Text = ""
        Dim sdr As SqlDataReader = Nothing

        Try
            If opendb(conn) = 1 Then
                mycom = New SqlCommand("select Ugnumber, ugname from Users_Groups ", conn)
                sdr = mycom.ExecuteReader
                Do While sdr.Read

                    groups.Add(sdr("Ugnumber"), sdr("ugname"))
                    ObjectCb.Items.Add(sdr("ugname"))
                    enableObject = True
                Loop
                sdr.Close()

                If ObjectCb.Items.Count > 0 Then ObjectCb.SelectedIndex = 0

            End If
        Finally
            If sdr IsNot Nothing Then sdr.Close()
            sdr = Nothing
            mycom = Nothing
            closedb(conn)
            conn = Nothing
        End Try

        If enableObject = False Then
            ObjectCb.Enabled = False
            CommunicationCb.Enabled = False
            OKBtn.Enabled = False
        Else
            ObjectCb.Enabled = True
            CommunicationCb.Enabled = True
            OKBtn.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Checking GroupRb clears the recipient combo and loads groups; unchecking it reloads users.
    ''' </summary>
    Private Sub GroupRb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupRb.CheckedChanged
        If GroupRb.Checked Then
            ObjectCb.Items.Clear()
            LoadGroups()
        Else
            LoadUsers()

        End If

    End Sub

    ''' <summary>
    ''' The subject box is only editable for email; for every other channel it is disabled and
    ''' grayed, but any text already in it is kept.
    ''' </summary>
    Private Sub CommunicationCb_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommunicationCb.ValueChanged
        If CommunicationCb.Text = "Email" Then
            SubjectTb.Enabled = True
            SubjectTb.BackColor = Color.White
        Else
            SubjectTb.Enabled = False
            SubjectTb.BackColor = Color.Gainsboro

        End If
    End Sub

    ''' <summary>
    ''' Validates the form in a fixed order and stops at the first failure with an error dialog:
    ''' recipient present, recipient known, channel chosen, then either the custom subject and body
    ''' or the template. It then resolves the recipient number, builds the message and closes the
    ''' form. Any exception is logged at level 2 and reported, and the form stays open.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click

        Dim notifier As New Notification
        Dim template_no As Integer
        Dim receiver As Integer
        Try
            If ObjectCb.Text = "" Then
                If UserRb.Checked Then
                    notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "User name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                ElseIf GroupRb.Checked Then
                    notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Group name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                End If
            End If

            If UserRb.Checked AndAlso Not users.ContainsValue(ObjectCb.Text) Then
                notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "User was not found", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            If GroupRb.Checked AndAlso Not groups.ContainsValue(ObjectCb.Text) Then
                notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Group was not found", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            If CommunicationCb.Text = "" Then
                notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "No communication selected", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            ' In custom mode email needs both subject and body, while other channels need only a
            ' body; template_no stays 0.
            If CustomRb.Checked Then
                If CommunicationCb.Text = "Email" Then
                    If SubjectTb.Text = "" Then
                        notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Message subject is missing", Notification.DialogModeEnum.ShowDialog, Me)
                        Exit Sub
                    ElseIf BodyTb.Text = "" Then
                        notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Message body is missing", Notification.DialogModeEnum.ShowDialog, Me)
                        Exit Sub
                    End If
                ElseIf BodyTb.Text = "" Then
                    notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Message body is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                End If
            ElseIf TemplateCb.Text <> "" Then
                ' The template is looked up again by name rather than through the Tag set in
                ' LoadTemplates; a result of 0 means no match.
                template_no = get_template_number(TemplateCb.Text)
                If template_no = 0 Then
                    notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Template does not exist", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                End If
            End If

            Dim str As String, obj As String
            Dim method As String = ""
            ' Turns the channel's display text into the method code string that NewMessageRequest
            ' expects; the Case labels must match the entries added in Newmessages_Load, or method
            ' stays empty.
            Select Case CommunicationCb.Text
                Case "Email"
                    method = "999991"
                Case "SMS"
                    method = "999992"
                Case "Phone Call"
                    method = "999993"
                Case "brilaVik IM"
                    method = "999994"
            End Select
            obj = ""
            Dim temp_array As Array, object_type As Integer


            ' Users are sent with object_type 6 and groups with 7. For "Ann Lee (alee)", splitting
            ' on "(" gives "Ann Lee " and "alee)", and splitting the second part on ")" leaves
            ' "alee" for get_user_number.
            If UserRb.Checked Then
                temp_array = Split(ObjectCb.Text, "(")
                object_type = 6
                If temp_array.Length > 0 Then
                    temp_array = Split(temp_array(1), ")")
                    obj = Trim(temp_array(0))
                    If obj <> "" Then
                        receiver = get_user_number(obj)
                    End If
                    ' A result of 0 from the number lookup, or an empty name that skips the lookup
                    ' and leaves receiver at 0, stops the send.
                    If receiver = 0 Then
                        notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "User was not found", Notification.DialogModeEnum.ShowDialog, Me)
                        Exit Sub
                    End If
                End If
            Else
                object_type = 7
                obj = Trim(ObjectCb.Text)
                If obj <> "" Then
                    receiver = get_group_number(obj)
                End If
                If receiver = 0 Then
                    notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Group was not found", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                End If
            End If


            ' Packs the sender, recipient number, subject and body into one string separated by
            ' the literal token "<VBCRLF>". For example sender "admin", receiver 12, subject "Hi"
            ' and body "Test" give "admin@Dashboard<VBCRLF>12<VBCRLF>Hi<VBCRLF>Test".
            str = LoggedInUserName & "@Dashboard<VBCRLF>" & receiver.ToString & "<VBCRLF>" & SubjectTb.Text & "<VBCRLF>" & BodyTb.Text

            ' The parent form is passed along with the request, and the dialog closes only after
            ' this call returns without an exception.
            NewMessageRequest(object_type, method, str, template_no, Me.ParentForm)

            Me.Close()

        Catch
            writelog(2, "Unable to save new message " & Err.Description)
            notifier.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to send the message", Notification.DialogModeEnum.ShowDialog, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds TemplateCb with one ValueListItem per template row, showing and storing the name
    ''' and keeping TNumber in Tag. If opendb does not return 1, the combo is left empty.
    ''' </summary>
    Sub LoadTemplates()
        TemplateCb.Clear()
        Dim mycom As SqlCommand, str As String
        Dim conn As New SqlConnection(connectionstring)
        Dim sdr As SqlDataReader = Nothing
        Dim val_list As New Infragistics.Win.ValueListItem

        Try
            If opendb(conn) = 1 Then
                mycom = New SqlCommand("select TNumber , Tname from templates", conn)
                sdr = mycom.ExecuteReader
                Do While sdr.Read

                    val_list = New Infragistics.Win.ValueListItem
                    val_list.DataValue = sdr("Tname")
                    val_list.DisplayText = sdr("Tname")
                    val_list.Tag = sdr("TNumber")

                    TemplateCb.Items.Add(val_list)

                Loop
                sdr.Close()

            End If
        Finally
            If sdr IsNot Nothing Then sdr.Close()
            sdr = Nothing
            mycom = Nothing
            closedb(conn)
            conn = Nothing
        End Try

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    Private Sub TemplateRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemplateRb.CheckedChanged
        ModifyControls()

    End Sub

    Private Sub CustomRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomRb.CheckedChanged
        ModifyControls()

    End Sub

    ''' <summary>
    ''' Shared by both mode radios. Template mode clears and disables the subject and body, enables
    ''' the template combo, loads templates if it is empty and selects the first one. Custom mode
    ''' enables the subject and body and empties and disables the template combo, so switching back
    ''' to template mode reloads from the database.
    ''' </summary>
    Sub ModifyControls()
        If TemplateRb.Checked Then
            BodyTb.Text = ""
            SubjectTb.Text = ""
            SubjectTb.Enabled = False
            BodyTb.Enabled = False
            TemplateCb.Enabled = True
            If TemplateCb.Items.Count = 0 Then LoadTemplates()
            TemplateCb.SelectedIndex = 0
        Else
            SubjectTb.Enabled = True
            BodyTb.Enabled = True
            TemplateCb.Clear()
            TemplateCb.Enabled = False
        End If


    End Sub

End Class
