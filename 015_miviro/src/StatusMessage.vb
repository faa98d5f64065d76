' Shows and edits the status message of one incident. The constructor keeps the incident number
' and applies the shared gradient colours. Load reads the stored message into the text editor, OK
' writes the edited text back and closes, and Cancel closes without saving. Each handler opens and
' closes its own connection through opendb and closedb.
Imports Infragistics.Win.UltraWinGrid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms
Imports System.Data.SqlClient

Public Class StatusMessage
    Dim IncidentNumber As Integer
    Dim EventNumber As String


    Sub New(ByVal IncidentNumber As Integer, ByVal EventNumber As String)
        MyBase.New()
        'Require by the Windows Form Designer
        InitializeComponent()
        Me.IncidentNumber = IncidentNumber
        Me.EventNumber = EventNumber
        Me.BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    End Sub 'New


    Private Sub StatusMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lcmd As SqlCommand
        Dim lconnection = New SqlConnection(connectionstring)
        Dim dr As SqlDataReader
        If opendb(lconnection) = 1 Then
            Try
                ' Only the first row is read; when no incident has this number, the editor keeps
                ' its designer text.
                lcmd = New SqlCommand("SELECT statusmessage FROM incidents where number = " & IncidentNumber, lconnection)
                dr = lcmd.ExecuteReader()
                If dr.Read = True Then
                    UltraTextEditor1.Text = dr.Item("StatusMessage")
                End If
                dr.Close()
            Catch
                writelog(2, "Unable to open status message " & Err.Description)
            End Try
        End If
        dr = Nothing
        lcmd = Nothing
        ' closedb runs whether or not opendb returned 1.
        closedb(lconnection)
        lconnection = Nothing
    End Sub


    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click

        Dim lcmd As SqlCommand
        Dim lconnection = New SqlConnection(connectionstring)
        Try
            If opendb(lconnection) = 1 Then
                ' The text and the number go in as parameters, while the Update_Dashboard value
                ' from get_IncidentsRefreshit(1) is joined into the command text.
                lcmd = New SqlCommand("update incidents set statusmessage = @statusmessage , Update_Dashboard = " & get_IncidentsRefreshit(1) & "  where number = @number", lconnection)
                lcmd.Parameters.AddWithValue("@statusmessage", UltraTextEditor1.Text)
                lcmd.Parameters.AddWithValue("@number", IncidentNumber)
                lcmd.ExecuteNonQuery()
            End If
            ' When opendb does not return 1, nothing is written, yet the form still closes.
            Me.Close()
        Catch
            writelog(2, "Unable to save status message " & Err.Description)
            ' On failure the dialog stays open with the user's text still in the editor, so saving
            ' can be tried again.
            Dim SaveError As New Notification
            SaveError.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save status message", Notification.DialogModeEnum.ShowDialog, Me)
        End Try
        lcmd = Nothing
        closedb(lconnection)
        lconnection = Nothing

    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
End Class
