' A dialog that assigns a batch of incidents to one user through a chosen communication channel,
' optionally with a message template and a number typed by the operator. The constructor receives
' the incident and event pairs. The load handler fills the user, channel and template combos from
' the database and records the enabled channels in ModulesList. Picking a user rebuilds the
' channel combo from that list, adding the IM option when that user has IM credentials. OK
' validates the choices, turns them back into numbers, calls Server.AssignTo once per item and
' closes the form.
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.SqlClient

Public Class Assigntos
    ''' <summary>
    ''' Replaced by the constructor argument; each item becomes one Server.AssignTo call when OK is
    ''' pressed.
    ''' </summary>
    Dim IncidentsNumberList As New List(Of AssigntoItem)
    ''' <summary>
    ''' Channel names enabled in the modules table, kept so the channel combo can be rebuilt
    ''' whenever the user changes.
    ''' </summary>
    Dim ModulesList As New List(Of String)
    Public Sub New(ByVal IncidentsNumberList As List(Of AssigntoItem))

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.IncidentsNumberList = IncidentsNumberList

        Me.BackPanel.Appearance.BackColor = FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalBump
    End Sub

    ''' <summary>
    ''' All three queries run only when opendb returns 1; otherwise the combos stay empty, but the
    ''' connection is still closed at the end.
    ''' </summary>
    Private Sub Assignto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Prepare Variables
        Dim cn As New SqlConnection(connectionstring)
        Dim cmd As SqlCommand
        Dim dr, dr2, dr4 As SqlDataReader
        If opendb(cn) = 1 Then

            'Load users
            cmd = New SqlCommand("SELECT * FROM accounts where deleted = 0 order by fname , lname", cn)
            dr = cmd.ExecuteReader
            While dr.Read
                ' The "fname lname" text is later turned back into a user number by
                ' get_user_number_by_full_name, so both must use the same format.
                UltraComboEditor1.Items.Add(dr.Item("fname") + " " + dr.Item("lname"))
            End While
            dr.Close()

            ' load Communication
            cmd = New SqlCommand("SELECT * FROM modules where deleted = 0 and enabled = 1", cn)
            dr = cmd.ExecuteReader
            While dr.Read
                ' The second column holds the module number. 1, 2, 3 and 5 map to names, and any
                ' other value is skipped. The IM channel (4) is never added here, because it
                ' depends on the selected user.
                Dim number As Object = dr.Item(1)
                If number = 1 Then
                    ModulesList.Add("Email")
                    UltraComboEditor2.Items.Add("Email")
                ElseIf number = 2 Then
                    ModulesList.Add("SMS")
                    UltraComboEditor2.Items.Add("SMS")
                ElseIf number = 3 Then
                    ModulesList.Add("Phone Call")
                    UltraComboEditor2.Items.Add("Phone Call")
                ElseIf number = 5 Then
                    ModulesList.Add("Skype")
                    UltraComboEditor2.Items.Add("Skype")
                End If

            End While
            dr.Close()

            'Load template
            cmd = New SqlCommand("SELECT Tname FROM Templates order by tname", cn)
            dr = cmd.ExecuteReader
            While dr.Read
                ' Only names are listed; OK looks the chosen name up again to get its Tnumber.
                UltraComboEditor3.Items.Add(dr.Item("tname"))
            End While
            dr.Close()
        End If
        dr = Nothing
        dr2 = Nothing
        dr4 = Nothing
        cmd = Nothing
        closedb(cn)
        cn = Nothing
    End Sub


    Private Sub UltraTextEditor1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UltraTextEditor1.KeyPress
        ' Only digits and backspace get through. For example, '7' is kept, while 'a' or '-' is
        ' swallowed by setting Handled.
        If e.KeyChar <> ChrW(Keys.Back) Then
            If Not IsNumeric(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub


    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim cn As New SqlConnection(connectionstring)
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim TID As Integer = 0
        Dim local_n As New Notification
        Try
            ' Each validation failure closes the connection and returns without closing the
            ' dialog, so the operator can correct the input.
            If opendb(cn) = 1 Then

                'check identification validity
                If UltraComboEditor1.Text = "" Then
                    local_n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "User name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    closedb(cn)
                    Exit Sub

                End If
                If UltraComboEditor2.Text = "" Then
                    local_n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Communication is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    closedb(cn)
                    Exit Sub

                End If
                Dim unumber As Integer = get_user_number_by_full_name(UltraComboEditor1.Text)

                ' The combos accept typed text, so the derived number is checked against
                ' non-deleted accounts before anything is assigned.
                cmd = New SqlCommand("SELECT * FROM accounts where deleted = 0 and unumber = " & unumber, cn)
                dr = cmd.ExecuteReader
                If dr.Read = False Then
                    local_n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "User does not exist", Notification.DialogModeEnum.ShowDialog, Me)
                    dr.Close()
                    dr = Nothing

                    cmd = Nothing
                    closedb(cn)
                    cn = Nothing
                    Exit Sub

                End If
                dr.Close()


                'Vars declaration.
                Dim UserNumber, ModuleNumber As Integer
                UserNumber = get_user_number_by_full_name(UltraComboEditor1.Text)

                ' Reverses the load-time mapping and adds "eyeShare IM" as 4; for example, "SMS"
                ' gives 2. Text matching no case leaves ModuleNumber at 0.
                Select Case UltraComboEditor2.Text
                    Case "Email"
                        ModuleNumber = 1
                    Case "SMS"
                        ModuleNumber = 2
                    Case "Phone Call"
                        ModuleNumber = 3
                    Case "eyeShare IM"
                        ModuleNumber = 4
                    Case "Skype"
                        ModuleNumber = 5
                End Select



                ' The template is optional. When it is blank, TID stays 0 and is passed as such.
                If UltraComboEditor3.Text <> "" Then
                    cmd = New SqlCommand("SELECT Tnumber FROM Templates where tname = @tname", cn)
                    cmd.Parameters.AddWithValue("@tname", UltraComboEditor3.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        TID = dr.Item("Tnumber")
                    Else
                        local_n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Message template does not exist", Notification.DialogModeEnum.ShowDialog, Me)
                        dr.Close()
                        dr = Nothing

                        cmd = Nothing
                        closedb(cn)
                        cn = Nothing
                        Exit Sub
                    End If
                    dr.Close()
                End If 'Only if a template was selected

                ' Every item is sent with the same user, channel, template and logged-in operator.
                ' The text box goes through Val, so "15" gives 15 and a blank box gives 0.
                For Each assigntoItm As AssigntoItem In IncidentsNumberList
                    Server.AssignTo(assigntoItm.IncidentNumber, UserNumber, ModuleNumber, _
                                    LoggedInUserNumber, _
                                    assigntoItm.EventNumber, CInt(Val(UltraTextEditor1.Text)), TID, _
                                    Me.ParentForm)

                Next


            End If
        Catch ex As Exception
            ' Failures are logged and shown; the dialog still closes below.
            writelog(2, "Unable to assign to " + Err.Description)
            ' After an exception the message is shown, and execution falls through to close the
            ' connection and the form.
            local_n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to assign user", Notification.DialogModeEnum.ShowDialog, Me)
        End Try
        ' Reached after success or after an exception; the early validation exits above never get
        ' here.
        cn.Close()
        Me.Close()

    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clearing and refilling from ModulesList keeps the IM entry from piling up or lingering when
    ''' another user is chosen.
    ''' </summary>
    Private Sub UltraComboEditor1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraComboEditor1.ValueChanged
        UltraComboEditor2.Items.Clear()
        For Each Module_description As String In ModulesList 'Add known modules operators have access to (this serves to verify module existence)
            UltraComboEditor2.Items.Add(Module_description)
        Next
        Dim number As Integer = get_user_number_by_full_name(UltraComboEditor1.Text) 'Get user number
        If UserHasIM(number) Then 'Check whether the user has IM credentials.
            UltraComboEditor2.Items.Add("eyeShare IM")
        End If

    End Sub
End Class

''' <summary>
''' Pairs an incident number with its event number string; the dialog passes each pair to
''' Server.AssignTo unchanged.
''' </summary>
Public Class AssigntoItem
    Public IncidentNumber As Integer
    Public EventNumber As String
    Public Sub New(ByVal IncidentNumber As Integer, ByVal EventNumber As String)
        Me.IncidentNumber = IncidentNumber
        Me.EventNumber = EventNumber
    End Sub

End Class
