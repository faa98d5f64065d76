' Dialog for adding or editing one row of the objects table: a name, the object data and a
' description, classed by the type chosen in ComboBox1. The constructor fixes the mode (new or
' update), the record key and the starting type. Load then, when updating, reads the row and
' caches its enabled, corlt, mtype and ctype values. OK checks that name and data are unique
' within the type, excluding the record itself, inserts or updates the row, and closes with
' DialogResult.OK. ObjectNumbr and the cached column values carry state from Load to OK.
Imports System.Data.SqlClient
Public Class Objects

    ''' <summary>
    ''' Key of the row being edited (onumber); 0 for a new record until the insert stores the key
    ''' that OUTPUT INSERTED.onumber returns.
    ''' </summary>
    Dim ObjectNumbr As Integer
    Dim ObjectType As Integer
    Dim UpdateData As Boolean
    Dim itmx As ListViewItem
    ''' <summary>
    ''' menabled, and ct, mtype and ctype1 on the next line, are only set by Load when updating,
    ''' then written back unchanged on save; for a new record they keep the Integer default 0.
    ''' </summary>
    Dim x, y, z, menabled, monitored As Integer
    Dim mt, ct, mtype, ctype1, ot As Integer
    Dim loadcom As Integer
    Dim olevel As Integer

    ''' <summary>
    ''' The ObjectType argument uses 1 Source, 2 Destination, 3 Subject, 4 Message Body; any other
    ''' value leaves the combo text as designed.
    ''' </summary>
    Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False, Optional ByVal ObjectType As Integer = 1)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.UpdateData = UpdateData
        ObjectNumbr = RecordNumber
        Me.ObjectType = ObjectType
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        ' The type can only be chosen for a new record; Load disables the combo again when
        ' updating.
        If UpdateData = False Then
            ComboBox1.Enabled = True
        End If
        Select Case ObjectType
            Case 1
                ComboBox1.Text = "Source"
            Case 2
                ComboBox1.Text = "Destination"
            Case 3
                ComboBox1.Text = "Subject"
            Case 4
                ComboBox1.Text = "Message Body"
        End Select
    End Sub

    Private Sub Form7_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As SqlCommand
        Dim myReader As SqlDataReader
        Dim myConnection As New SqlConnection(connectionstring)
        ' opendb returning 1 is the only case in which anything is read; otherwise the form shows
        ' without data.
        If opendb(myConnection) = 1 Then
            If UpdateData = True Then
                ComboBox1.Enabled = False
                ' Columns are read by position below, so this depends on the column order of the
                ' objects table.
                cmd = New SqlCommand("SELECT * FROM objects where onumber = " & ObjectNumbr, myConnection)
                myReader = cmd.ExecuteReader
                If myReader.Read Then
                    ' Column 1 is otype, stored as 1 Source, 2 Subject, 3 Message Body, 6
                    ' Destination; OKBtn_Click maps the combo text back with the same codes.
                    Select Case myReader(1)
                        Case 1
                            ComboBox1.Text = "Source"
                        Case 2
                            ComboBox1.Text = "Subject"
                        Case 3
                            ComboBox1.Text = "Message Body"
                        Case 6
                            ComboBox1.Text = "Destination"
                    End Select
                    ' Column 15 fills the name, column 2 the object data and column 3 the
                    ' description.
                    TextBox4.Text = myReader(15)
                    TextBox1.Text = myReader(2)
                    TextBox2.Text = myReader(3)
                    ' Val of the text gives 0 for a null or empty column, so a missing value saves
                    ' back as 0.
                    menabled = Val(myReader("enabled").ToString)
                    ct = Val(myReader("corlt").ToString)
                    mtype = Val(myReader("mtype").ToString)
                    ctype1 = Val(myReader("ctype").ToString)
                End If
                myReader.Close()
            End If
            loadcom = 1
        End If
        myReader = Nothing
        cmd = Nothing
        closedb(myConnection)
        myConnection = Nothing
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim myConnection As New SqlConnection(connectionstring)
        Try
            Dim cmd As SqlCommand
            Dim myReader As SqlDataReader
            Dim objNotification As New Notification
            ' Both required fields are checked before any database work; the description may be
            ' empty.
            If TextBox4.Text = "" Then
                objNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Object name is missing", Notification.DialogModeEnum.ShowDialog, ParentForm)
                Exit Sub
            End If
            If TextBox1.Text = "" Then
                objNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Object data is missing", Notification.DialogModeEnum.ShowDialog, ParentForm)
                Exit Sub
            End If
            If opendb(myConnection) = 1 Then
                ' Text that matches none of the four cases leaves ObjectType as it was, e.g. the
                ' constructor's code.
                Select Case ComboBox1.Text
                    Case "Source"
                        ObjectType = 1
                    Case "Subject"
                        ObjectType = 2
                    Case "Message Body"
                        ObjectType = 3
                    Case "Destination"
                        ObjectType = 6
                End Select
                ' Name must be unique within one otype; rows whose key (column 0) equals
                ' ObjectNumbr are skipped, so an edit that keeps its own name passes, while for a
                ' new record (key 0) any match is rejected.
                cmd = New SqlCommand("SELECT * FROM objects where tname  =  @tname and otype  =  " & ObjectType, myConnection)
                cmd.Parameters.AddWithValue("@tname", Trim(TextBox4.Text))
                myReader = cmd.ExecuteReader
                While myReader.Read
                    If myReader(0) <> ObjectNumbr Then
                        objNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Object name already exists", Notification.DialogModeEnum.ShowDialog, ParentForm)
                        myReader = Nothing
                        cmd = Nothing
                        closedb(myConnection)
                        myConnection = Nothing
                        Exit Sub
                    End If
                End While
                myReader.Close()
                ' The same uniqueness check for the object data; the message names the existing
                ' record through its tname.
                cmd = New SqlCommand("SELECT * FROM objects where tobject  =  @tobject and otype  =  " & ObjectType, myConnection)
                cmd.Parameters.AddWithValue("@tobject", Trim(TextBox1.Text))
                myReader = cmd.ExecuteReader
                While myReader.Read
                    If myReader(0) <> ObjectNumbr Then
                        objNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Object data already exists under " & myReader("tname"), Notification.DialogModeEnum.ShowDialog, ParentForm)
                        myReader.Close()
                        myReader = Nothing
                        cmd = Nothing
                        closedb(myConnection)
                        myConnection = Nothing
                        Exit Sub
                    End If
                End While
                myReader.Close()
                If UpdateData = False Then
                    ' monitort, reportt and olevel start at 0 and robject empty; ExecuteScalar
                    ' returns the single OUTPUT column, the new onumber.
                    cmd = New SqlCommand("insert into objects (otype,tname,tobject,odescp,enabled,monitort,corlt,mtype,ctype,robject,reportt,olevel) OUTPUT INSERTED.onumber VALUES ( '" & ObjectType & "',@tname,@tobject,@odescp,'" & menabled & "','" & 0 & "','" & ct & "','" & mtype & "','" & ctype1 & "','','" & 0 & "','" & 0 & "')", myConnection)
                    cmd.Parameters.AddWithValue("@tname", Trim(TextBox4.Text))
                    cmd.Parameters.AddWithValue("@tobject", Trim(TextBox1.Text))
                    cmd.Parameters.AddWithValue("@odescp", TextBox2.Text)
                    ObjectNumbr = CInt(cmd.ExecuteScalar())
                End If
                If UpdateData = True Then
                    ' Each column is updated by its own statement; the three user-entered values
                    ' go through parameters on this connection, the rest through ExecuteSQLStmt.
                    cmd = New SqlCommand("update objects set tname = @tname where onumber= " & ObjectNumbr, myConnection)
                    cmd.Parameters.AddWithValue("@tname", Trim(TextBox4.Text))
                    cmd.ExecuteNonQuery()
                    cmd = New SqlCommand("update objects set tobject = @tobject where onumber= " & ObjectNumbr, myConnection)
                    cmd.Parameters.AddWithValue("@tobject", Trim(TextBox1.Text))
                    cmd.ExecuteNonQuery()
                    cmd = New SqlCommand("update objects set odescp = @odescp where onumber= " & ObjectNumbr, myConnection)
                    cmd.Parameters.AddWithValue("@odescp", TextBox2.Text)
                    cmd.ExecuteNonQuery()
                    ExecuteSQLStmt("update objects set enabled = '" & menabled & "' where onumber= " & ObjectNumbr)
                    ExecuteSQLStmt("update objects set corlt = '" & ct & "' where onumber= " & ObjectNumbr)
                    ExecuteSQLStmt("update objects set mtype = '" & mtype & "' where onumber= " & ObjectNumbr)
                    ExecuteSQLStmt("update objects set ctype = '" & ctype1 & "' where onumber= " & ObjectNumbr)
                    ' Updating also resets robject to empty and reportt to 0, just as a new record
                    ' starts.
                    ExecuteSQLStmt("update objects set robject = '' where onumber= " & ObjectNumbr)
                    ExecuteSQLStmt("update objects set reportt = 0 where onumber= " & ObjectNumbr)
                End If
                ' Only Source objects (otype 1) trigger a reload of the sources on the parent
                ' form.
                If ObjectType = 1 Then
                    LoadSources(ParentForm)
                End If
                ' The trimmed name is left in NewObjectName so the caller can read it after an OK
                ' result.
                NewObjectName = Trim(TextBox4.Text)

                ' DialogResult is set before closing so a caller using ShowDialog sees OK.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
            myReader = Nothing
            cmd = Nothing
            closedb(myConnection)
            myConnection = Nothing
        Catch ex As Exception
            ' On any error the dialog stays open, the error is logged and the user is told.
            writelog(2, "Unable to save object source, destination, subject, body " & Err.Description)
            ' The connection may already have been closed by a duplicate branch before an error,
            ' so it is closed here only if still assigned.
            If myConnection IsNot Nothing Then
                closedb(myConnection)
            End If
            Dim errNotification As New Notification
            errNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save object", Notification.DialogModeEnum.ShowDialog, ParentForm)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without saving; no DialogResult is set here.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

End Class
