' These are the event handlers of the module setup form. They keep its controls consistent with
' the options the user picks. Picking a module type writes a fixed number into TextBox3, moves the
' matching group box to (30,231) and enables it, and moves the other group boxes to (400,223) and
' disables them. Sub-type combos then turn dependent fields on or off. TypeCB and CbSMSType both
' rebuild the MonitorCB list and keep its current text. lastcombo2 fills ModemCB from the module's
' database row, keyed by ModuleNumber. OK calls save, and Cancel can delete the row for
' ModuleNumber depending on UpdateData and saveit.
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.SqlClient


Partial Public Class Modules
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The MonitorCB choice is saved in m before the list is cleared and written back at the end.
    ''' "Yes" and "No" are always listed, and "Bidirectional" is added only for the email, SMS and
    ''' caller types. A TypeCB text matching none of the six cases still rebuilds the list but
    ''' leaves the group boxes and TextBox3 as they were.
    ''' </summary>
    Private Sub TypeCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TypeCB.SelectionChanged
        Dim m As String
        m = MonitorCB.Text
        MonitorCB.Items.Clear()
        MonitorCB.Items.Add("Yes")
        MonitorCB.Items.Add("No")

        If TypeCB.Text = "Email Server" Then

            ' Each type writes its own fixed value into TextBox3, replacing whatever was typed:
            ' 11001 email, 11002 SMS, 11003 caller, 11006 executor, 11012 operations manager and
            ' 11009 queue server.
            TextBox3.Text = "11001"
            EmailGroupBox.Location = New Point(30, 231)
            ScomGroupBox.Location = New Point(400, 223)
            SMSGroupBox.Location = New Point(400, 223)
            CallerGroupBox.Location = New Point(400, 223)
            QueueServerGroupBox.Location = New Point(400, 223)

            ScomGroupBox.Enabled = False
            SMSGroupBox.Enabled = False
            CallerGroupBox.Enabled = False
            EmailGroupBox.Enabled = True
            QueueServerGroupBox.Enabled = False
            MonitorCB.Enabled = True
            MonitorCB.Visible = True
            MonitorCB.Items.Add("Bidirectional")

        End If
        If TypeCB.Text = "SMS Server" Then

            TextBox3.Text = "11002"

            EmailGroupBox.Location = New Point(400, 223)
            ScomGroupBox.Location = New Point(400, 223)
            SMSGroupBox.Location = New Point(30, 231)
            CallerGroupBox.Location = New Point(400, 223)
            QueueServerGroupBox.Location = New Point(400, 223)

            ScomGroupBox.Enabled = False
            CallerGroupBox.Enabled = False
            EmailGroupBox.Enabled = False
            SMSGroupBox.Enabled = True
            QueueServerGroupBox.Enabled = False
            MonitorCB.Enabled = True
            MonitorCB.Visible = True
            MonitorCB.Items.Add("Bidirectional")
        End If
        If TypeCB.Text = "Caller Server" Then

            TextBox3.Text = "11003"

            EmailGroupBox.Location = New Point(400, 223)
            ScomGroupBox.Location = New Point(400, 223)
            SMSGroupBox.Location = New Point(400, 223)
            CallerGroupBox.Location = New Point(30, 231)
            QueueServerGroupBox.Location = New Point(400, 223)

            ScomGroupBox.Enabled = False
            SMSGroupBox.Enabled = False
            EmailGroupBox.Enabled = False
            CallerGroupBox.Enabled = True
            QueueServerGroupBox.Enabled = False
            MonitorCB.Enabled = True
            MonitorCB.Visible = True
            MonitorCB.Items.Add("Bidirectional")
        End If

        ' Executor moves every group box to (400,223) and disables them all, so no type-specific
        ' panel is enabled.
        If TypeCB.Text = "Executor" Then
            TextBox3.Text = "11006"

            EmailGroupBox.Location = New Point(400, 223)
            ScomGroupBox.Location = New Point(400, 223)
            SMSGroupBox.Location = New Point(400, 223)
            CallerGroupBox.Location = New Point(400, 223)
            QueueServerGroupBox.Location = New Point(400, 223)

            ScomGroupBox.Enabled = False
            SMSGroupBox.Enabled = False
            EmailGroupBox.Enabled = False
            CallerGroupBox.Enabled = False
            QueueServerGroupBox.Enabled = False
            MonitorCB.Text = "No"
            MonitorCB.Enabled = True
            MonitorCB.Visible = True
        End If


        If TypeCB.Text = "Microsoft Operations Manager" Then
            TextBox3.Text = "11012"
            EmailGroupBox.Location = New Point(400, 223)
            ScomGroupBox.Location = New Point(30, 231)
            SMSGroupBox.Location = New Point(400, 223)
            CallerGroupBox.Location = New Point(400, 223)
            QueueServerGroupBox.Location = New Point(400, 223)

            CallerGroupBox.Enabled = False
            SMSGroupBox.Enabled = False
            EmailGroupBox.Enabled = False
            ScomGroupBox.Enabled = True
            QueueServerGroupBox.Enabled = False
            MonitorCB.Enabled = True
            MonitorCB.Visible = True
        End If
        If TypeCB.Text = "Queue Server" Then
            TextBox3.Text = "11009"
            EmailGroupBox.Location = New Point(400, 223)
            ScomGroupBox.Location = New Point(400, 223)
            SMSGroupBox.Location = New Point(400, 223)
            CallerGroupBox.Location = New Point(400, 223)
            QueueServerGroupBox.Location = New Point(30, 231)

            CallerGroupBox.Enabled = False
            SMSGroupBox.Enabled = False
            EmailGroupBox.Enabled = False
            ScomGroupBox.Enabled = False
            QueueServerGroupBox.Enabled = True
            MonitorCB.Enabled = True
            MonitorCB.Visible = True
        End If
        ' This restores the value captured at the top, so the choice made before the list was
        ' rebuilt is written back last. It overrides the "No" set in the Executor branch.
        MonitorCB.Text = m
    End Sub

    ''' <summary>
    ''' Space and backspace (Chr(8)) pass through. Any other character that IsNumeric rejects is
    ''' swallowed by setting Handled. For example '7' is accepted and 'x' is dropped.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = " "c Or e.KeyChar = Chr(8) Then
            'nothing
        ElseIf Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same keystroke filter as TextBox3, applied to the interval box.
    ''' </summary>
    Private Sub SCIntervalTxt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SCIntervalTxt.KeyPress
        If e.KeyChar = " "c Or e.KeyChar = Chr(8) Then
            'nothing
        ElseIf Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Loads the non-deleted modules row for ModuleNumber. Column 29 holds entries separated by
    ''' "(*$*)", and column 21 holds the address to preselect in ModemCB.
    ''' </summary>
    Private Sub lastcombo2()
        Dim cmd As SqlCommand
        Dim con As New SqlConnection(connectionstring)
        Dim dr As SqlDataReader = Nothing
        Dim othercards As String
        Dim PhysicalAddress As String

        ' The query runs only when opendb returns 1; otherwise the method does nothing.
        If opendb(con) = 1 Then
            Try
                cmd = New SqlCommand("SELECT * FROM modules where deleted = 0 and mnumber  = @mnumber", con)
                cmd.Parameters.AddWithValue("@mnumber", ModuleNumber)
                dr = cmd.ExecuteReader
                othercards = ""
                PhysicalAddress = ""
                ' If no row matches, both strings stay "", so ModemCB keeps its existing items and
                ' text.
                If dr.Read Then
                    othercards = dr.Item(29)
                    PhysicalAddress = dr.Item(21)
                End If
                ' The reader and connection are closed and set to Nothing before the combo is
                ' filled. The Nothing checks in Finally then skip a second close on the normal
                ' path.
                dr.Close()
                dr = Nothing
                cmd = Nothing
                closedb(con)
                con = Nothing


                If othercards <> "" Then
                    ModemCB.Items.Clear()
                    ' Each entry loses its first space-delimited word. For example, "3 Card Name"
                    ' splits with t(0)="3", and Mid starts at Len("3")+2=3, adding "Card Name".
                    Dim strArray() As String = Split(othercards, "(*$*)")
                    For Each str As String In strArray
                        Dim t() As String = Split(str, " ")
                        ModemCB.Items.Add(Mid$(str, Len(t(0)) + 2, Len(str)))
                    Next
                End If


                ' The first item is selected only when there is no stored address. A stored
                ' address is written as the text instead, even if it is not one of the listed
                ' items.
                If ModemCB.Items.Count > 0 And PhysicalAddress = "" Then
                    ModemCB.SelectedIndex = 0
                End If
                If PhysicalAddress <> "" Then
                    ModemCB.Text = PhysicalAddress
                End If

            Catch
                ' Any failure is written to the log at level 2 tagged "Error 8" and is not
                ' rethrown, so the form stays open with whatever ModemCB held.
                writelog(2, "Error 8 " & Err.Description)
            Finally
                If dr IsNot Nothing Then dr.Close()
                If con IsNot Nothing Then closedb(con)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Label8 and TextBox8 follow the mail type. POP3 and "WebDAV &amp; SMTP" enable TextBox8 on a
    ''' white background, while "WebDAV" clears it, greys it and greys Label11. Any other text
    ''' leaves all four controls unchanged.
    ''' </summary>
    Private Sub EmailTypeCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailTypeCB.SelectionChanged
        Dim m As String
        m = EmailTypeCB.Text
        If m = "POP3" Then
            Label8.Text = "POP3"
            TextBox8.Enabled = True
            TextBox8.BackColor = Color.White
            Label11.ForeColor = Color.Black

        ElseIf m = "WebDAV" Then
            TextBox8.Text = ""
            TextBox8.Enabled = False
            Label8.Text = "Exchange"
            TextBox8.BackColor = Color.Gainsboro
            Label11.ForeColor = Color.Gray
        ElseIf m = "WebDAV & SMTP" Then
            TextBox8.Enabled = True
            Label8.Text = "Exchange"
            TextBox8.BackColor = Color.White
            Label11.ForeColor = Color.Black
        End If
    End Sub
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        save()
    End Sub

    ''' <summary>
    ''' Runs when UpdateData is False and saveit is True. It deletes the modules row whose mnumber
    ''' equals ModuleNumber before the form closes. In every other case the form just closes.
    ''' </summary>
    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        If UpdateData = False And saveit = True Then
            Database.ExecuteSQLStmt("delete from modules where mnumber  =  " & ModuleNumber)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the two listed modem texts do anything. Each rebuilds LinesCB with items 1 to 8 and
    ''' restores the previous LinesCB text. The analog choice also unchecks and disables VMRChb, and
    ''' the other choice enables it.
    ''' </summary>
    Private Sub ModemCB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModemCB.ValueChanged
        Dim i As Integer
        Dim m As String
        m = LinesCB.Text
        Dim str As String = ModemCB.Text
        If str = "Dialogic Diva Analog" Then
            LinesCB.Enabled = True
            VMRChb.Checked = False
            VMRChb.Enabled = False
            ' This enable can be undone right away, because LinesCB_ValueChanged disables the
            ' checkbox for any modem text other than the second one listed here.
            DualPortRecodringChb.Enabled = True
            LinesCB.Items.Clear()
            For i = 1 To 8
                LinesCB.Items.Add(i.ToString)
            Next
            LinesCB.Text = m

        ElseIf str = "Dialogic JCT" Then
            LinesCB.Enabled = True
            DualPortRecodringChb.Enabled = True
            VMRChb.Enabled = True
            LinesCB.Items.Clear()
            For i = 1 To 8
                LinesCB.Items.Add(i.ToString)
            Next
            LinesCB.Text = m

        End If
    End Sub

    ''' <summary>
    ''' Dual-port recording stays enabled only for an even line count with that modem text. "4"
    ''' gives 4 Mod 2 = 0 and enables it. "3" gives 1, so the box is unchecked and disabled. An
    ''' empty text gives Val = 0, which counts as even.
    ''' </summary>
    Private Sub LinesCB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinesCB.ValueChanged
        If Val(LinesCB.Text) Mod 2 = 0 AndAlso ModemCB.Text = "Dialogic JCT" Then
            DualPortRecodringChb.Enabled = True
        Else
            DualPortRecodringChb.Checked = False
            DualPortRecodringChb.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' "Polling" clears and locks the custom field name and fixes the interval at 1 with the
    ''' caption "Minutes". Any other mode unlocks both and resets the interval to 30 with the
    ''' caption "Seconds". The integers are converted implicitly to text.
    ''' </summary>
    Private Sub OpsMGRModeCb_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpsMGRModeCb.ValueChanged
        Dim m As String
        m = OpsMGRModeCb.Text
        If m = "Polling" Then
            CustomFieldNameTxt.Text = ""
            CustomFieldNameTxt.Enabled = False
            CustomFieldNameTxt.BackColor = Color.Gainsboro
            Label15.Text = "Minutes"
            Label15.ForeColor = Color.Blue
            SCIntervalTxt.Text = 1
            SCIntervalTxt.Enabled = False
            SCIntervalTxt.BackColor = Color.Gainsboro
        Else
            CustomFieldNameTxt.Enabled = True
            CustomFieldNameTxt.BackColor = Color.White

            Label15.Text = "Seconds"
            Label15.ForeColor = Color.Red
            SCIntervalTxt.Text = 30
            SCIntervalTxt.Enabled = True
            SCIntervalTxt.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' This handler runs alongside the SelectionChanged handler on the same combo. CheckBox3 is
    ''' usable only for the two WebDAV choices; for any other type it is unchecked and disabled, so
    ''' no stale tick survives a switch.
    ''' </summary>
    Private Sub EmailTypeCB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmailTypeCB.ValueChanged
        Dim m As String
        m = EmailTypeCB.Text
        If m = "WebDAV" Then
            CheckBox3.Enabled = True
        ElseIf m = "WebDAV & SMTP" Then
            CheckBox3.Enabled = True
        Else
            CheckBox3.Checked = False
            CheckBox3.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' The channel and manager boxes are enabled only for the first queue type listed. The second
    ''' type clears and greys both, and any other value leaves them untouched.
    ''' </summary>
    Private Sub CmbQueueType_ValueChanged(sender As Object, e As System.EventArgs) Handles CmbQueueType.ValueChanged
        Dim m As String
        m = CmbQueueType.Text
        If m = "IBM Webshere MQ" Then
            TxtIBMMQChannel.Enabled = True
            TxtIBMMQChannel.BackColor = Color.White
            TxtIBMMQManager.Enabled = True
            TxtIBMMQManager.BackColor = Color.White

        ElseIf m = "Microsoft Message Queue" Then
            TxtIBMMQChannel.Text = ""
            TxtIBMMQChannel.Enabled = False
            TxtIBMMQChannel.BackColor = Color.Gainsboro
            TxtIBMMQManager.Text = ""
            TxtIBMMQManager.Enabled = False
            TxtIBMMQManager.BackColor = Color.Gainsboro

        End If
    End Sub

    ''' <summary>
    ''' Text changed event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Enable and disable template button
    ''' </remarks>
    Private Sub TxtOutIBMMQName_TextChanged(sender As Object, e As EventArgs) Handles TxtOutIBMMQName.TextChanged
        ' Whitespace counts as empty after Trim. For example, "   " becomes "", which disables the
        ' first right-hand button of TxtTemplate.
        If Not String.IsNullOrEmpty(Me.TxtOutIBMMQName.Text.Trim) Then
            Me.TxtTemplate.ButtonsRight(0).Enabled = True
        Else
            Me.TxtTemplate.ButtonsRight(0).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Template button click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TxtTemplate_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) Handles TxtTemplate.EditorButtonClick
        ' The dialog opens modally with the current template text. After ShowDialog returns, its
        ' TxtMessage text is copied back without checking how the dialog was closed.
        Dim ModuleTemplateForm As ModuleTemplate = New ModuleTemplate(Me.TxtTemplate.Text)
        ModuleTemplateForm.ShowDialog()
        Me.TxtTemplate.Text = ModuleTemplateForm.TxtMessage.Text
    End Sub

    Private Sub TxtTemplate_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTemplate.KeyPress
        ' Every character keystroke is swallowed, so the template can be edited only through the
        ' editor button's dialog.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' For every SMS type, the current MonitorCB text is saved, the list is rebuilt and the text is
    ''' restored. It defaults to "Yes" when that text is empty.
    ''' </summary>
    Private Sub CbSMSType_ValueChanged(sender As Object, e As System.EventArgs) Handles CbSMSType.ValueChanged

        Dim m As String
        Dim m1 As String
        Dim m2 As String
        Dim m3 As String

        m = CbSMSType.Text
        ' Only "Serial Port" offers "Bidirectional", so the other two types list just "No" and
        ' "Yes".
        If m = "Serial Port" Then
            m1 = MonitorCB.Text
            MonitorCB.Items.Clear()
            MonitorCB.Items.Add("No")
            MonitorCB.Items.Add("Yes")
            MonitorCB.Items.Add("Bidirectional")
            MonitorCB.Text = m1

            If MonitorCB.Text = "" Then
                MonitorCB.Text = "Yes"
            End If
            ' The chosen panel moves to (28,53) and is enabled, and the other two are parked at
            ' (300,0) and disabled. An unlisted type leaves the panels and MonitorCB unchanged.
            SMSCommand.Location = New System.Drawing.Point(300, 0)
            SMSMQ.Location = New System.Drawing.Point(300, 0)
            SMSSerial.Location = New System.Drawing.Point(28, 53)
            SMSSerial.Enabled = True
            SMSMQ.Enabled = False
            SMSCommand.Enabled = False

        ElseIf m = "Command" Then
            m2 = MonitorCB.Text
            MonitorCB.Items.Clear()
            MonitorCB.Items.Add("No")
            MonitorCB.Items.Add("Yes")
            MonitorCB.Text = m2

            If MonitorCB.Text = "" Then
                MonitorCB.Text = "Yes"
            End If
            SMSCommand.Location = New System.Drawing.Point(28, 53)
            SMSMQ.Location = New System.Drawing.Point(300, 0)
            SMSSerial.Location = New System.Drawing.Point(300, 0)
            SMSCommand.Enabled = True
            SMSMQ.Enabled = False
            SMSSerial.Enabled = False

        ElseIf m = "eyeShare MQ Server" Then
            m3 = MonitorCB.Text
            MonitorCB.Items.Clear()
            MonitorCB.Items.Add("No")
            MonitorCB.Items.Add("Yes")
            MonitorCB.Text = m3

            If MonitorCB.Text = "" Then
                MonitorCB.Text = "Yes"
            End If
            SMSCommand.Location = New System.Drawing.Point(300, 0)
            SMSMQ.Location = New System.Drawing.Point(28, 53)
            SMSSerial.Location = New System.Drawing.Point(300, 0)
            SMSCommand.Enabled = False
            SMSMQ.Enabled = True
            SMSSerial.Enabled = False

        End If

    End Sub
End Class
