''' <summary>
''' A dialog for adding or editing one row of the speller table, which pairs a phrase (source) with
''' its pronunciation (target). The constructor records the row number and whether this is an edit,
''' and on load an edit fills both text boxes from that row. OK checks both fields and rejects a
''' phrase held by any other row. It then inserts or updates, reloads the speller through
''' Server.LoadSpeller and closes with DialogResult.OK. Cancel closes without saving.
''' </summary>
Public Class Spellers
    ''' <summary>
    ''' True means edit mode and False means add mode; this flag steers both the load path and the
    ''' save path.
    ''' </summary>
    Private UpdateData As Boolean
    ''' <summary>
    ''' Holds the snumber of the row being edited; in add mode it stays 0, so the duplicate check
    ''' compares every matching row's key against 0.
    ''' </summary>
    Private SpellerNumber As Integer
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        SpellerNumber = RecordNumber
        Me.UpdateData = UpdateData
        Me.BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = CType(4, Infragistics.Win.GradientStyle)
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub Form9_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim con As New SqlClient.SqlConnection(Public_Subs.connectionstring)
        Dim cmd As SqlClient.SqlCommand
        Dim rdr2 As SqlClient.SqlDataReader
        ' A row is read only when opendb returns 1 and the form is in edit mode; otherwise the
        ' text boxes keep their designer values.
        If Database.opendb(con) = 1 Then
            If UpdateData = True Then
                cmd = New SqlClient.SqlCommand("SELECT * FROM speller where snumber = " & SpellerNumber, con)
                rdr2 = cmd.ExecuteReader()
                If rdr2.Read Then
                    ' Reader columns 1 and 2 are taken by position, so this relies on the table's
                    ' column order.
                    Me.TextBox1.Text = rdr2(1)
                    Me.TextBox2.Text = rdr2(2)
                End If
                rdr2.Close()
            End If
        End If
        rdr2 = Nothing
        cmd = Nothing
        ' closedb is reached whether or not opendb returned 1.
        Database.closedb(con)
        con = Nothing
    End Sub
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim con As SqlClient.SqlConnection = Nothing
        Dim rdr As SqlClient.SqlDataReader = Nothing
        Try
            con = New SqlClient.SqlConnection(Public_Subs.connectionstring)
            Dim cmd As SqlClient.SqlCommand
            Dim Noti As New Notification()
            ' Both fields are checked before the connection is opened, so an empty field returns
            ' without any database work.
            If Me.TextBox1.Text = "" Then
                Noti.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Phrase is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If Me.TextBox2.Text = "" Then
                Noti.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Pronunciation is missing", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                Exit Sub
            End If
            If Database.opendb(con) = 1 Then
                cmd = New SqlClient.SqlCommand("SELECT * FROM speller where source  =  @source", con)
                cmd.Parameters.AddWithValue("@source", Me.TextBox1.Text)
                rdr = cmd.ExecuteReader()
                Do While rdr.Read
                    ' A match carrying the dialog's own snumber is allowed, so an edit that keeps
                    ' its phrase passes; editing row 7 passes if only row 7 has the phrase, but
                    ' fails if row 9 has it too.
                    If rdr(0) <> SpellerNumber Then
                        Noti.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Phrase already exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                        rdr.Close()
                        rdr = Nothing
                        cmd = Nothing
                        Database.closedb(con)
                        con = Nothing
                        Exit Sub
                    End If
                Loop
                ' The reader is closed here, before the insert or update statements run.
                rdr.Close()
                If UpdateData = False Then
                    Database.ExecuteSQLStmt("insert into speller (source,target) VALUES ( '" & Public_Subs.cont(Me.TextBox1.Text) & "','" & Public_Subs.cont(Me.TextBox2.Text) & "')")
                End If
                If UpdateData = True Then
                    ' In edit mode, source and target are written by two separate statements.
                    Database.ExecuteSQLStmt("update speller set source = '" & Public_Subs.cont(Me.TextBox1.Text) & "' where snumber = " & SpellerNumber)
                    Database.ExecuteSQLStmt("update speller set target = '" & Public_Subs.cont(Me.TextBox2.Text) & "' where snumber = " & SpellerNumber)
                End If
            End If
            rdr = Nothing
            cmd = Nothing
            Database.closedb(con)
            con = Nothing
            Server.LoadSpeller(Me.ParentForm)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' On any exception the error is logged, the connection is closed, and the dialog stays open.
            Public_Subs.writelog(2, "Unable to save pronounce " & Err.Description)
            ' These checks close only what was actually created, since the failure may come before
            ' con or rdr is assigned.
            If rdr IsNot Nothing Then rdr.Close()
            If con IsNot Nothing Then con.Close()
        End Try
    End Sub
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
End Class
