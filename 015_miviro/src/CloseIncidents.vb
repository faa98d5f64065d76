' A dialog that closes one or more incidents or services by number. The constructor stores the
' numbers and a type code and paints the back panel gradient. On load the title is picked from
' that type code. OK passes the numbers, the logged-in user number and the entered text to
' Server.CloseInident, and the dialog closes only if that call does not throw.
Imports Infragistics.Win.UltraWinTree
Public Class CloseIncidents
    Dim IncidentsNumberList As List(Of Integer)
    Dim IncidentType As Integer
    Dim ManagementGridRows As DataGridViewSelectedRowCollection
    Sub New(ByVal IncidentsNumberList As List(Of Integer), Optional ByVal IncidentType As Integer = 0)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.IncidentsNumberList = IncidentsNumberList
        Me.IncidentType = IncidentType
        BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalBump

    End Sub
    Private Sub CloseIncidents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The default type 0, or type 1, gives the incident title, and any other value gives the
        ' service title.
        If IncidentType = 0 Or IncidentType = 1 Then
            Me.Text = "Close Incident"
        Else
            Me.Text = "Close Service"
        End If
    End Sub


    Private Sub UltraButton1_Click(ByVal SENDER As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Try
            Server.CloseInident(IncidentsNumberList, LoggedInUserNumber, UltraTextEditor1.Text, ParentForm)
            Close()
        Catch
            writelog(2, "Unable to close incident " & Err.Description)
        End Try
    End Sub
    Private Sub UltraButton2_Click(ByVal SENDER As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Close()
    End Sub
End Class
