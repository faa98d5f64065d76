''' <summary>
''' Dialog that asks for a new password twice and, in first-time mode, stores its SHA512 hash in the
''' accounts row for the given user number. The constructor keeps the account number and mode and
''' styles the window. The OK handler checks both boxes, hashes and writes the value, then closes
''' with an OK result. In first-time mode the cancel button and control box are hidden, so OK is the
''' way out.
''' </summary>
Public Class SetPassword
#Region "variables"
    ''' <summary>
    ''' Account key used in the window title (when above zero) and in the update's where clause.
    ''' </summary>
    Private UserAccountNumber As Integer
    ''' <summary>
    ''' Chooses the grey first-time look with no way to cancel, and decides whether OK writes the
    ''' hash.
    ''' </summary>
    Private FirstTime As Boolean = False
#End Region

#Region "ctor"

    Public Sub New(ByVal UserAccountNumber As Integer, Optional ByVal FirstTime As Boolean = False)

        ' This initializes the loading of all form controls, including the form itself.
        ' This command is required by the Visual Studio Form Designer. Do NOT delete or remove it.
        InitializeComponent()

        Me.UserAccountNumber = UserAccountNumber
        Me.FirstTime = FirstTime
        ' Zero or negative numbers get the generic title with no name lookup.
        If UserAccountNumber > 0 Then
            Me.Text = "Set password for user " & GetInfo.get_user_name(UserAccountNumber, True)
        Else
            Me.Text = "Set Password"
        End If
        If FirstTime Then
            Me.Label1.Visible = True
            Me.CancelBtn.Visible = False
            Me.BackPanel.Appearance.BackColor = Color.DimGray
            Me.BackPanel.Appearance.BackColor2 = Color.Silver
            Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
            Me.ControlBox = False
        Else
            ' Normal mode takes the shared form colours instead of the fixed grey gradient.
            Me.BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
            Me.BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
            Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        End If
    End Sub

#End Region

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim Notification As New Notification
        'check the password match
        If String.IsNullOrEmpty(Me.TxtPassword.Text) Then
            Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "New password is missing", _
                                  Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Exit Sub
        End If
        ' An empty confirmation box counts as a mismatch, so both checks share one message.
        If String.IsNullOrEmpty(Me.TxtConfirmPassword.Text) OrElse Me.TxtConfirmPassword.Text <> Me.TxtPassword.Text Then
            Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "The passwords you typed do not match", _
                                   Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Exit Sub
        End If
        Try
            Dim newpassword As String = ""
            If FirstTime Then
                ' Only this hash is put into the update, never the typed text.
                newpassword = Public_Subs.Recover_ENCR.ComputeHash(TxtPassword.Text, "SHA512", Nothing)
                Database.ExecuteSQLStmt("update accounts set password1 = '" & newpassword & "' where unumber= " & UserAccountNumber)
                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, "The password has been set.", _
                                 Notification.DialogModeEnum.ShowDialog, Me.ParentForm)


            End If
            ' Set before closing so a caller using ShowDialog gets OK; normal mode reaches this
            ' without a database write.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch
            ' On failure a warning is logged and shown, DialogResult stays unset and the dialog
            ' stays open for another try.
            writelog(LogType.Warning, "Unable to save new password " & Err.Description)
            Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save new password", _
                                  Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult, so a modal caller gets Cancel.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
End Class
