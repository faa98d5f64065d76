Public Class AssignSite
    Dim IncidentsNumberList As List(Of Integer)
    Dim CurrentSiteNumber As Integer
    ''' <summary>
    ''' Stores the incidents to move and the site they currently belong to, then paints the back
    ''' panel with the shared vertical gradient colours.
    ''' </summary>
    Sub New(ByVal IncidentsNumberList As List(Of Integer), ByVal CurrentSiteNumber As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.IncidentsNumberList = IncidentsNumberList
        Me.CurrentSiteNumber = CurrentSiteNumber
        BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
    End Sub

    Private Sub AssignSite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fills the combo with the names of every site whose status is 0, then preselects the
        ' first entry so OK has a value whenever any site was listed.
        Label2.Text = GetInfo.GetSiteName(CurrentSiteNumber)
        Dim sConString As New SqlClient.SqlConnection(Public_Subs.connectionstring)
        If Database.opendb(sConString) = 1 Then
            Dim command As SqlClient.SqlCommand
            Dim tables As SqlClient.SqlDataReader
            Dim DefaultSiteName As String = ""
            command = New SqlClient.SqlCommand("SELECT * FROM sites where status = 0", sConString)
            tables = command.ExecuteReader
            While tables.Read
                If tables("Number") = 0 Then
                    DefaultSiteName = tables("Name")
                End If
                ' With a single incident, its current site is left out of the choices. For
                ' example, one incident on site 3 lists every active site except 3. With several
                ' incidents, all sites stay because the incidents may sit on different sites.
                If IncidentsNumberList.Count = 1 Then
                    If Not CurrentSiteNumber = tables("Number") Then
                        UltraComboEditor1.Items.Add(tables("name"))
                    End If
                Else
                    UltraComboEditor1.Items.Add(tables("name"))
                End If
            End While
            tables.Close()
        End If
        ' The connection is disposed whether or not opening it succeeded. The reader is only
        ' opened and closed when the open returned 1.
        sConString.Dispose()
        If UltraComboEditor1.Items.Count > 0 Then
            UltraComboEditor1.SelectedIndex = 0
        End If
    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Close()
    End Sub

    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim notifiy As New Notification
        If UltraComboEditor1.Text = "" Then
            notifiy.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Site name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        Dim SiteNumber As Integer = GetInfo.get_site_number(UltraComboEditor1.Text)
        ' A looked-up number of 0 counts as "not found", except when the typed name is exactly
        ' "Default Site", which is accepted as site 0.
        If SiteNumber = 0 And Not UltraComboEditor1.Text = "Default Site" Then
            notifiy.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Site does not exist", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        ' Each incident gets its own update statement, followed by a refresh through the server
        ' using the parent form.
        For Each IncidentNumber As Integer In IncidentsNumberList
            Database.ExecuteSQLStmt("Update Incidents set Site = " & SiteNumber & " where Number = " & IncidentNumber)
            Server.RefreshIncident(IncidentNumber, ParentForm)
        Next

        Close()
    End Sub

End Class
