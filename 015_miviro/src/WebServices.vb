''' <summary>
''' A dialog that wraps the web service discovery control: when given a positive record number, it
''' has the control load that record as the form opens. OK saves through the control and closes with
''' an OK result, and a failed save leaves the form open and shows the error.
''' </summary>
Public Class WebServices
    Private WebServiceNumber As Integer
    Private UpdateData As Boolean

    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        InitializeComponent()
        WebServiceNumber = RecordNumber
        Me.UpdateData = UpdateData
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop50
    End Sub

    Private Sub WebServices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default record number of 0, or any negative value, skips loading, so the control
        ' starts empty.
        If WebServiceNumber > 0 Then
            UserControlWebServiceDiscovery1.LoadWebService(WebServiceNumber)
        End If

    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Close()
    End Sub

    Private Sub okbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim notif As New Notification
        Try
            UserControlWebServiceDiscovery1.SaveWebService()
            ' The result is set only after SaveWebService returns, so a throwing save never closes
            ' the dialog as OK.
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Catch ex As Exception
            ' The inner exception's message is shown when one exists, otherwise the outer message.
            notif.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), Notification.DialogModeEnum.ShowDialog, Me)
        End Try

    End Sub
End Class
