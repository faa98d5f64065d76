' Shows one remark attached to an incident history entry, in one of two modes fixed at
' construction. In write mode the user types text, and OK inserts a row into TBL_Remarks and then
' refreshes the incident. In read mode the form shows an existing message by a given author,
' swallows typing, hides Cancel and turns OK into Close. The fields set in the constructor are
' read later by the Load and OK handlers.
Imports System.Data.SqlClient
Public Class Remark
    Dim HistoryID As Integer
    Dim ReadMode As Boolean
    Dim UserName As String = ""
    Dim Message As String = ""
    Dim IncidentNumber As Integer
    ''' <summary>
    ''' UserName and Message are only displayed in read mode, while HistoryID and IncidentNumber are
    ''' only used when saving a new remark.
    ''' </summary>
    Public Sub New(ByVal HistoryID As Integer, ByVal IncidentNumber As Integer, Optional ByVal ReadMode As Boolean = False, Optional ByVal UserName As String = "", Optional ByVal Message As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HistoryID = HistoryID
        Me.ReadMode = ReadMode
        Me.UserName = UserName
        Me.Message = Message
        Me.IncidentNumber = IncidentNumber
        Me.BackPanel.Appearance.BackColor = FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
    End Sub

    Private Sub Remark_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ReadMode = True Then
            ' The caption names the remark's author, who is passed in rather than looked up.
            Me.Text = "Remark - " & UserName
            Me.RemarkTxt.Text = Message
            Me.CancelBtn.Visible = False
            Me.OKBtn.Text = "Close"
        End If
    End Sub

    Private Sub RemarkTxt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RemarkTxt.KeyPress
        ' Marking every key character as handled stops typed input from reaching the box, so a
        ' shown remark cannot be edited by typing.
        If ReadMode = True Then e.Handled = True
    End Sub

    Private Sub RemarkTxt_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RemarkTxt.LinkClicked
        Dim target As Uri = Nothing
        ' Only absolute URIs with an http, https or mailto scheme are opened, so a link such as a
        ' relative path or a file: URI is ignored.
        If Uri.TryCreate(e.LinkText, UriKind.Absolute, target) AndAlso _
           (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps OrElse target.Scheme = Uri.UriSchemeMailto) Then
            Process.Start(target.AbsoluteUri)
        End If
    End Sub

    Private Sub UltraButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        If ReadMode = False Then
            ' Because of Trim, text of only spaces counts as empty, and the dialog stays open
            ' after the error is shown.
            If Trim(Me.RemarkTxt.Text) = "" Then
                Dim Notification As New Notification
                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Remark message is empty", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            ' The author saved is the logged-in user's full name, not the UserName field, with
            ' single quotes doubled to fit the quoted literal, and the time is written as
            ' yyyy-MM-dd HH:mm:ss.
            Database.ExecuteSQLStmt("insert into TBL_Remarks (HistoryID,DateOpen,UserName,Message) VALUES ( '" & HistoryID & "','" & GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & Replace(get_user_full_name(LoggedInUserNumber), "'", "''") & "','" & cont(Me.RemarkTxt.Text) & "')")
            ' The refresh runs after the insert so the incident view can show the new remark.
            Server.RefreshIncident(IncidentNumber, Me.ParentForm)
        End If
        ' Read mode comes straight here, and write mode only after a non-empty save.
        Me.Close()
    End Sub

    Private Sub UltraButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
End Class
