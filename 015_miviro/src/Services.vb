' A dialog that adds or edits a service, which is stored as a row in the hosts table with
' devicetype 1. The constructor records which row to edit and whether this is an edit. Form_Load
' fills the site list and, when editing, loads the row's current values. OKBtn_Click validates the
' input, rejects names already used by another type-1 host, then inserts a new row or updates the
' existing one. On an update it renames matching incident rows in the same transaction, so
' original_service_name must be captured at load time; on success the parent's list is reloaded
' and the dialog closes with OK.
Imports System.Data.SqlClient
Public Class Services
    ''' <summary>
    ''' hnumber of the row being edited; stays 0 when adding, and the duplicate-name check compares
    ''' found rows against it.
    ''' </summary>
    Private ServiceNumber As Integer
    Private UpdateData As Boolean
    Private original_service_name As String = ""
    ''' <summary>
    ''' Both parameters default to Nothing, which becomes 0 and False, so a call with no arguments
    ''' opens the form in add mode.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = Nothing, Optional ByVal UpdateData As Boolean = Nothing)

        ' This call is required by the designer.
        InitializeComponent()
        Me.ServiceNumber = RecordNumber
        Me.UpdateData = UpdateData

        ' Add any initialization after the InitializeComponent() call.
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SQLcmd1 As SqlCommand
        Dim SQLcnn As SqlConnection = New SqlConnection(connectionstring)
        Dim sdr As SqlDataReader
        If opendb(SQLcnn) = 1 Then
            Dim ss As String = ""
            'get sites
            SQLcmd1 = New SqlCommand("SELECT Number , Name FROM Sites where status = 0 order by name", SQLcnn)
            sdr = SQLcmd1.ExecuteReader()
            While sdr.Read() = True
                ' The site whose Number is 0 becomes the initial selection; if no such row exists,
                ' ss stays "" and the combo starts blank.
                If sdr.Item("Number") = 0 Then
                    ss = sdr.Item("Name")
                End If
                SiteCb.Items.Add(sdr.Item("Name"))
            End While
            sdr.Close()
            SiteCb.Text = ss
            'get details to update
            If UpdateData = True Then
                Try
                    ' Columns are then read by position, so index 1 must be the name and index 2
                    ' the description in the hosts table's column order.
                    SQLcmd1 = New SqlCommand("SELECT * FROM hosts where  hnumber = " & Me.ServiceNumber, SQLcnn)
                    sdr = SQLcmd1.ExecuteReader()
                    If sdr.Read = True Then
                        NameTxt.Text = sdr.Item(1)
                        original_service_name = sdr.Item(1)
                        DescriptionTxt.Text = sdr.Item(2)
                        ' Replaces the default site chosen above with the row's own site.
                        SiteCb.Text = GetSiteName(sdr.Item("Site"))
                    End If
                    sdr.Close()
                Catch
                    writelog(2, "Unable to open hosts service for updates " & Err.Description)
                End Try
            End If
        End If
        ' This cleanup also runs when opendb did not return 1.
        sdr = Nothing
        SQLcmd1 = Nothing
        closedb(SQLcnn)
        SQLcnn = Nothing
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    Private Sub OKBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim SQLcnn As SqlConnection = New SqlConnection(connectionstring)
        Try
            Dim SQLcmd1 As SqlCommand
            Dim notification As Notification = New Notification()
            Dim found As Integer = 0
            Dim sdr As SqlDataReader
            ' A site number of 0 is accepted only when the text is "Default Site"; any other text
            ' that maps to 0 is rejected below.
            Dim ss As Integer = get_site_number(SiteCb.Text)
            If opendb(SQLcnn) = 1 Then

                'Check if Service Name exists
                If NameTxt.Text = "" Then
                    notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Service name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    sdr = Nothing
                    SQLcmd1 = Nothing
                    closedb(SQLcnn)
                    SQLcnn = Nothing
                    Exit Sub
                ElseIf ss = 0 And SiteCb.Text <> "Default Site" Then
                    notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Site does not exist", Notification.DialogModeEnum.ShowDialog, Me)
                    sdr = Nothing
                    SQLcmd1 = Nothing
                    closedb(SQLcnn)
                    SQLcnn = Nothing
                    Exit Sub
                End If
                ' Match on the trimmed name among type-1 hosts; a match with the edited row's own
                ' hnumber is allowed, so saving without renaming passes, while in add mode any
                ' match with a nonzero hnumber is rejected.
                SQLcmd1 = New SqlCommand("SELECT * FROM hosts where  hname  =  @hname and devicetype = 1", SQLcnn)
                SQLcmd1.Parameters.AddWithValue("@hname", Trim(NameTxt.Text))
                sdr = SQLcmd1.ExecuteReader()
                While sdr.Read() = True
                    If sdr.Item(0) <> Me.ServiceNumber Then
                        notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Service name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        sdr.Close()
                        sdr = Nothing
                        SQLcmd1 = Nothing
                        closedb(SQLcnn)
                        SQLcnn = Nothing
                        Exit Sub
                    End If
                End While
                sdr.Close()

                If UpdateData = False Then 'Insert Data
                    Try
                        ' Deleted and DeviceType are given as literals, and IPAddress and platform
                        ' get empty and zero values.
                        SQLcmd1 = New SqlCommand("insert into hosts (hname,hdescription,Deleted,DeviceType,Site,IPAddress, platform) VALUES ( @hname, @hdescription, '0', '1', @site, '', 0)", SQLcnn)
                        SQLcmd1.Parameters.AddWithValue("@hname", Trim(NameTxt.Text))
                        SQLcmd1.Parameters.AddWithValue("@hdescription", DescriptionTxt.Text)
                        SQLcmd1.Parameters.AddWithValue("@site", get_site_number(SiteCb.Text))
                        SQLcmd1.ExecuteNonQuery()
                    Catch
                        writelog(2, "Unable to save new service " & Err.Description)
                        notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save new service", Notification.DialogModeEnum.ShowDialog, Me)
                        closedb(SQLcnn)
                        ' On failure the dialog stays open so the user can retry or cancel.
                        Exit Sub
                    End Try
                End If
                If UpdateData = True Then 'Update Data
                    ' The transaction makes the host rename and the incident rename commit
                    ' together or roll back together.
                    Dim tran As SqlTransaction = SQLcnn.BeginTransaction()
                    Try
                        SQLcmd1 = New SqlCommand("update hosts set hname = @hname , hdescription = @hdescription , site = @site where hnumber = @hnumber", SQLcnn, tran)
                        SQLcmd1.Parameters.AddWithValue("@hname", Trim(NameTxt.Text))
                        SQLcmd1.Parameters.AddWithValue("@hdescription", DescriptionTxt.Text)
                        SQLcmd1.Parameters.AddWithValue("@site", ss)
                        SQLcmd1.Parameters.AddWithValue("@hnumber", Me.ServiceNumber)
                        SQLcmd1.ExecuteNonQuery()
                        ' Only rows with isproblem 0 and object_type 1 are renamed, e.g. renaming
                        ' "Web" to "Web2" changes incidents whose object_name is "Web".
                        SQLcmd1 = New SqlCommand("update incidents set object_name = @newname where object_name = @oldname and isproblem = 0 and object_type = 1", SQLcnn, tran)
                        SQLcmd1.Parameters.AddWithValue("@newname", Trim(NameTxt.Text))
                        SQLcmd1.Parameters.AddWithValue("@oldname", original_service_name)
                        SQLcmd1.ExecuteNonQuery()
                        tran.Commit()
                    Catch
                        writelog(2, "Unable to update service " & Err.Description)
                        tran.Rollback()
                        notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to update service", Notification.DialogModeEnum.ShowDialog, Me)
                        closedb(SQLcnn)
                        Exit Sub
                    End Try
                End If
                ' Reached only when the insert or update above succeeded.
                ReloadDevicesServices(Me.ParentForm, "services")
                ' NewObjectName holds the saved name after the dialog closes.
                NewObjectName = Trim(NameTxt.Text)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

            sdr = Nothing
            SQLcmd1 = Nothing
            closedb(SQLcnn)
            SQLcnn = Nothing
        Catch
            writelog(2, "Unable to save service " & Err.Description)
            If SQLcnn IsNot Nothing Then SQLcnn.Close()
        End Try
    End Sub
End Class
