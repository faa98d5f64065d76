''' <summary>
''' Registers the user for a license key: the dialog takes a name, organization and email address,
''' checks the email, then sends them to a web service together with a server identifier read once
''' in the constructor. Clicking OK only locks the inputs and sets TimerState to 1. The one-second
''' timer started in the constructor does the rest: state 1 shows the wait label, state 2 calls the
''' service, and state 3 checks the reply. A reply of "True" sets LicenseGenerated and closes the
''' dialog. Any other non-empty reply, or an exception, unlocks the inputs and returns to state 0,
''' where ticks do nothing.
''' </summary>
Public Class LicenseKeyRequest

    Private ServerMac As String
    ''' <summary>
    ''' Only the tick handler acts on this value: 0 idle, 1 start, 2 call service, 3 check reply, 4
    ''' done.
    ''' </summary>
    Private TimerState As Integer = 0
    ''' <summary>
    ''' An empty string means no reply yet, so state 3 keeps waiting while it stays "".
    ''' </summary>
    Private ServiceResult As String = ""
    Public LicenseGenerated As Boolean = False

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        Try
            Dim NotificationForm As New Notification
            ' Because of Trim, an address made only of spaces counts as missing.
            If Trim(TxtEmailAddress.Text) = "" Then
                NotificationForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Missing email address", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If
            Dim oValidEmail As New System.Text.RegularExpressions.Regex("\b([a-zA-Z0-9._%+-]+)@([a-zA-Z0-9.-]+\.[a-zA-Z]{2,4})\b")
            If oValidEmail.IsMatch(Me.TxtEmailAddress.Text) = False Then
                NotificationForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incorrect email address", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If
            ' The inputs are locked so the values sent in state 2 can't be edited or sent again
            ' while the request runs.
            BtnOK.Enabled = False
            TxtEmailAddress.Enabled = False
            TxtEmailAddress.Appearance.BackColor = Drawing.Color.Gainsboro
            TxtName.Enabled = False
            TxtName.Appearance.BackColor = Drawing.Color.Gainsboro
            TxtOrganization.Enabled = False
            TxtOrganization.Appearance.BackColor = Drawing.Color.Gainsboro
            ' The next tick, up to 1000 ms later, starts the request.
            TimerState = 1
        Catch
            Public_Subs.writelog(2, "Unable to generate license key " & Err.Description)
        End Try
    End Sub

    Private Sub ExitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtn.Click
        Timer1.Enabled = False
        Close()
    End Sub

    Private Sub LicenseKeyRequest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs after the constructor, so ServerMac is already set. Trim turns Nothing into
        ' "", so a null value also closes the dialog.
        If Trim(ServerMac) = "" Then
            Dim NotificationForm As New Notification
            NotificationForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Error initializing product serial number", Notification.DialogModeEnum.ShowDialog, Me)
            Public_Subs.writelog(2, "Unable to retrive serial number from server")
            Close()
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        ServerMac = Server.LicenseMac(Me.ParentForm)
        Timer1.Interval = 1000
        ' The timer ticks from construction onward, but in state 0 nothing happens until OK sets
        ' state 1.
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Select Case TimerState
            ' The wait label gets one tick to be painted before the service call in state 2 holds
            ' the UI thread.
            Case 1 'initial
                LblWait.Visible = True
                TimerState = 2
            Case 2 'Register user
                Try
                    Dim ws As New WSRenvelin.eyeShareWSRenvelinProxy
                    ServiceResult = (ws.ISRegisterUser(TxtName.Text, TxtOrganization.Text, TxtEmailAddress.Text, ServerMac))
                    TimerState = 3
                Catch
                    ' The inputs are unlocked and the state goes back to 0, so the user can
                    ' correct the entry and press OK again.
                    BtnOK.Enabled = True
                    TxtEmailAddress.Enabled = True
                    TxtEmailAddress.Appearance.BackColor = Drawing.Color.White
                    TxtName.Enabled = True
                    TxtName.Appearance.BackColor = Drawing.Color.White
                    TxtOrganization.Enabled = True
                    TxtOrganization.Appearance.BackColor = Drawing.Color.White
                    TimerState = 0
                    LblWait.Visible = False
                    Dim NotificationForm As New Notification
                    NotificationForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Error generating license key", Notification.DialogModeEnum.ShowDialog, Me)
                End Try
            Case 3 'Wait for registration results
                ' State 2 stores the reply directly, so this check normally passes on the next
                ' tick.
                If ServiceResult <> "" Then
                    Dim NotificationForm As New Notification
                    ' Only the exact string "True" counts as success. Text such as "true" takes
                    ' the failure branch.
                    If ServiceResult = "True" Then
                        ' TimerState is set to 4 before the modal message, so ticks during it
                        ' match no case.
                        TimerState = 4
                        NotificationForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, "License key has been sent to your email", Notification.DialogModeEnum.ShowDialog, Me)
                        Timer1.Enabled = False
                        LicenseGenerated = True
                        Close()
                    Else
                        BtnOK.Enabled = True
                        TxtEmailAddress.Enabled = True
                        TxtEmailAddress.Appearance.BackColor = Drawing.Color.White
                        TxtName.Enabled = True
                        TxtName.Appearance.BackColor = Drawing.Color.White
                        TxtOrganization.Enabled = True
                        TxtOrganization.Appearance.BackColor = Drawing.Color.White
                        TimerState = 0
                        LblWait.Visible = False
                        NotificationForm.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Error generating license key", Notification.DialogModeEnum.ShowDialog, Me)
                    End If
                End If
        End Select
    End Sub
End Class
