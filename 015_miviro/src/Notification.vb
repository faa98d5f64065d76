' Shows a message form with a chosen button layout and a back colour set by message type, either
' modelessly or modally, and can poll the database while it is open. LoadNotification resets
' NotificationResult, lays out the buttons, colours the panel, sets the text and then shows the
' form. In DataRetriver mode it starts Timer1 before ShowDialog, and each tick reads ExecutionLog
' rows for CommandNumber and Theeventnumber into the label. The buttons set NotificationResult (1
' for Cancel, 2 for OK), stop the timer and close the form, and CloseDialog stops the timer and
' closes it from outside.
Imports System.Threading.Thread
Imports System.Data.SqlClient
Public Class Notification

#Region "Variable"

    ''' <summary>
    ''' Defines Commandnumber of a query to be exeecute
    ''' </summary>		
    Public CommandNumber As Integer

    ''' <summary>
    ''' Defines the event number of a query to be executed
    ''' </summary>		
    Public Theeventnumber As String

#End Region

#Region "Form Events"
    Private Sub Notification_Load(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
Handles MyBase.Load
        Me.Icon = My.Resources.favicon
        Me.SetStyle(ControlStyles.Opaque, True)
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
        Me.BringToFront()
        Me.Refresh()
    End Sub

#End Region

    Public Enum DialogModeEnum
        Show = 1
        ShowDialog = 2
        DataRetriver = 3
    End Enum

    Public Enum IsOKCancelEnum
        OKAndCancel = 1
        CancelOnly = 2
        OKOnly = 3
        None = 4
    End Enum

    Public Enum MessageTypeEnum
        Message = 1
        MessageError = 2
        MessageWarning = 3
        MessageQuestion = 4
    End Enum
#Region "Functions"
    Public Sub LoadNotification(ByVal IsOKCancel As IsOKCancelEnum, _
                                ByVal MessageType As MessageTypeEnum, _
                                ByVal CustomText As String, _
                                ByVal DialogMode As DialogModeEnum, _
                                ByVal Owner As Form)

        Me.Label1.Text = ""
        ' Reset before showing, so a result from an earlier showing is not read as this one's.
        NotificationResult = 0
        'OKandCancel
        Select Case IsOKCancel
            Case IsOKCancelEnum.OKAndCancel
                Me.OKButton.Visible = True
                Me.CancelButton.Visible = True
                ' With both buttons, OK sits to the right of Cancel on the row at y 80; a single
                ' button goes at x 174.
                Me.OKButton.Location = New Point(335, 80)
                Me.CancelButton.Location = New Point(254, 80)
                'CancelOnly
            Case IsOKCancelEnum.CancelOnly
                Me.OKButton.Visible = False
                Me.CancelButton.Visible = True
                Me.CancelButton.Location = New Point(174, 80)
                'OKOnly
            Case IsOKCancelEnum.OKOnly
                Me.OKButton.Visible = True
                Me.CancelButton.Visible = False
                Me.OKButton.Location = New Point(174, 80)
                'None
            Case IsOKCancelEnum.None
                Me.OKButton.Visible = False
                ' With no buttons, the form closes only through CloseDialog, unless a marked
                ' result row from the timer brings back OK.
                Me.CancelButton.Visible = False
        End Select

        'MessageType
        Select Case MessageType
            'Message
            Case MessageTypeEnum.Message
                Me.BackPanel.Appearance.BackColor = Color.Black
                'MessageError
            Case MessageTypeEnum.MessageError
                Me.BackPanel.Appearance.BackColor = Color.DarkRed
                'MessageWarning
            Case MessageTypeEnum.MessageWarning
                Me.BackPanel.Appearance.BackColor = Color.Firebrick
                'MessageQuestion
            Case MessageTypeEnum.MessageQuestion
                Me.BackPanel.Appearance.BackColor = Color.DarkSlateGray
        End Select

        Me.Label1.Text = CustomText
        Me.Label1.TextAlign = ContentAlignment.MiddleCenter

        ' With an owner, the form is shown as owned by it.
        If Owner Is Nothing = False Then
            Select Case DialogMode
                Case DialogModeEnum.Show
                    Me.Show(Owner)
                Case DialogModeEnum.ShowDialog
                    ' ShowDialog blocks the caller until a button or CloseDialog closes the form,
                    ' while Show returns at once.
                    Me.ShowDialog(Owner)
                Case DialogModeEnum.DataRetriver
                    ' The timer must be enabled before ShowDialog, because that call does not
                    ' return until the form closes; the ticks then run on the dialog's message
                    ' loop.
                    Me.Timer1.Enabled = True
                    Me.ShowDialog(Owner)
            End Select
        Else
            Select Case DialogMode
                Case DialogModeEnum.Show
                    Me.Show()
                Case DialogModeEnum.ShowDialog
                    Me.ShowDialog()
                Case DialogModeEnum.DataRetriver
                    Me.Timer1.Enabled = True
                    Me.ShowDialog()
            End Select
        End If
    End Sub

    Public Sub CloseDialog()
        ' The timer stops first, so no tick runs against a closing form.
        Me.Timer1.Enabled = False
        Me.Close()
    End Sub
#End Region

    Private Sub cencelbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        NotificationResult = 1
        Me.Timer1.Enabled = False
        ' Only this command number triggers ADSyncAbort, which gets ParentForm.
        If Me.CommandNumber = 99999998 Then
            Call ADSyncAbort(Me.ParentForm)
        End If
        Me.Close()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        NotificationResult = 2
        Me.Timer1.Enabled = False
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Any error in a tick is dropped and the timer stays on, so the next tick tries again.
        Try
            Using thiscon As New SqlConnection(connectionstring)
                thiscon.Open()
                'pop with current value
                Using sqlcon As New SqlCommand("SELECT * FROM ExecutionLog where Commandnumber = @CommandNumber and eventnumber = @EventNumber ; delete from ExecutionLog where commandnumber = @CommandNumber", thiscon)
                    ' The batch reads the matching rows and then deletes every row for the command
                    ' number, whatever its event number, so each row is shown on one tick only.
                    sqlcon.Parameters.AddWithValue("@CommandNumber", Me.CommandNumber)
                    sqlcon.Parameters.AddWithValue("@EventNumber", If(Me.Theeventnumber, String.Empty))

                    Using ret As SqlDataReader = sqlcon.ExecuteReader()

                        While ret.Read()
                            ' InStr gives a nonzero position when the marker is present; a marked
                            ' row switches the form to the OK-only layout.
                            If InStr(ret.Item("Result"), "$%^") Then
                                Me.OKButton.Visible = True
                                Me.CancelButton.Visible = False
                                Me.OKButton.Location = New Point(174, 80)

                                ' Drops three characters from each end: "$%^Done$%^" has length
                                ' 10, so Mid takes 4 characters from position 4, giving "Done".
                                Me.Label1.Text = Mid(ret.Item("Result"), 4, Len(ret.Item("Result")) - 6)

                                ' Only this exact text sets the connection status to "1".
                                If Me.Label1.Text = "Domain Connection Established" Then
                                    brilaVikSettings._ActiveDirectoryConnectionStatus = "1"
                                End If

                            Else
                                ' Unmarked rows show their raw text; when several rows arrive, the
                                ' last one read stays on the label.
                                Me.Label1.Text = ret.Item("Result")
                            End If
                        End While
                    End Using
                End Using

            End Using
        Catch

        End Try

    End Sub
End Class
