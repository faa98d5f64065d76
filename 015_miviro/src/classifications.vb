' Provides a dialog that adds a new classification or edits an existing one in
' Classifications_type. The constructor stores the record number and mode, Load fills the name and
' description boxes when editing, and OK checks the name, rejects duplicates, and then either
' inserts a row or runs a transactional update. When editing, the update also renames incidents
' that carried the old name. A successful save sets NewObjectName and returns DialogResult.OK to
' the caller.
Imports System.Data.SqlClient
Public Class classifications
    ''' <summary>
    ''' Key of the record being edited; it stays 0 when the dialog is opened to add.
    ''' </summary>
    Dim ClassificationNumber As Integer
    ''' <summary>
    ''' True selects edit mode (load, then update); False selects add mode (insert).
    ''' </summary>
    Dim UpdateData As Boolean
    ''' <summary>
    ''' Name as loaded, used by OK to find incidents still tagged with it; it stays "" in add mode
    ''' or when no row was read.
    ''' </summary>
    Dim original_class_name As String = ""

    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ClassificationNumber = RecordNumber
        Me.UpdateData = UpdateData

        ' The panel takes its gradient colours from the shared Public_Subs settings.
        BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim conn As New SqlConnection(Public_Subs.connectionstring)
        Dim com As SqlCommand
        Dim RowsReader As SqlDataReader

        ' The body runs only when opendb returns 1; otherwise the form opens with empty boxes.
        If opendb(conn) = 1 Then

            If UpdateData = True Then
                Try
                    com = New SqlCommand("SELECT * FROM Classifications_type where  cnumber = " & ClassificationNumber, conn)
                    RowsReader = com.ExecuteReader
                    If RowsReader.Read Then
                        ' Columns are read by position, so index 1 must be the name and index 2
                        ' the description in the table's column order.
                        NameTxt.Text = RowsReader.Item(1)
                        original_class_name = RowsReader.Item(1)
                        DescriptionTxt.Text = RowsReader.Item(2)
                    End If
                    RowsReader.Close()

                Catch
                    ' On failure the error is logged and the form still opens, with whatever
                    ' fields were filled before the error.
                    writelog(2, "Unable to open Classification for updates " & Err.Description)

                End Try

            End If


        End If

        ' Cleanup runs whether or not the connection opened.
        RowsReader = Nothing
        com = Nothing
        closedb(conn)
        conn = Nothing
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Dim conn As New SqlConnection(Public_Subs.connectionstring)
        Try
            Dim com As SqlCommand
            Dim mynotification As New Notification
            Dim alreadyexists As Integer = 0
            Dim RowsReader As SqlDataReader

            If opendb(conn) = 1 Then

                ' The untrimmed text is tested here, while the saved name is trimmed.
                If NameTxt.Text = "" Then
                    mynotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Classification name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    RowsReader = Nothing
                    com = Nothing
                    closedb(conn)
                    conn = Nothing
                    Exit Sub
                End If

                ' Need to check for duplicates so the user won't add this classification more than once
                com = New SqlCommand("SELECT * FROM Classifications_type where  cname  =  @cname", conn)
                ' The trimmed name is matched, so typing "Alpha " finds an existing "Alpha".
                com.Parameters.AddWithValue("@cname", Trim(NameTxt.Text))
                RowsReader = com.ExecuteReader
                While RowsReader.Read
                    ' A matching row counts as a duplicate only if its first column differs from
                    ' the record being edited. For example, when editing record 5 "Alpha", a match
                    ' on row 5 is the record itself and is ignored, but a match on row 7 blocks
                    ' the save. In add mode the number is 0, so any match with a non-zero key
                    ' blocks.
                    If RowsReader.Item(0) <> ClassificationNumber Then
                        mynotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Classification name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        RowsReader.Close()
                        RowsReader = Nothing
                        com = Nothing
                        closedb(conn)
                        conn = Nothing
                        Exit Sub
                    End If
                End While
                RowsReader.Close()

                If UpdateData = False Then
                    Try
                        ' A new row starts with severity, deleted, iseventnumber and
                        ' incidentnumber all set to '0'.
                        com = New SqlCommand("insert into Classifications_type (cname,description,severity,deleted,iseventnumber,incidentnumber) VALUES ( @cname,@description,'0','0','0','0')", conn)
                        com.Parameters.AddWithValue("@cname", Trim(NameTxt.Text))
                        com.Parameters.AddWithValue("@description", DescriptionTxt.Text)
                        com.ExecuteNonQuery()
                    Catch
                        ' On failure, exiting leaves the dialog open and DialogResult unset.
                        writelog(2, "Unable to save new classification " & Err.Description)
                        com = Nothing
                        closedb(conn)
                        conn = Nothing
                        Exit Sub
                    End Try
                End If
                ' All four statements share one transaction. If one fails, all of them are rolled
                ' back and the dialog stays open.
                If UpdateData = True Then
                    Dim trans As SqlTransaction = conn.BeginTransaction()
                    Try
                        com = New SqlCommand("update Classifications_type set cname = @cname where cnumber = @cnumber", conn, trans)
                        com.Parameters.AddWithValue("@cname", Trim(NameTxt.Text))
                        com.Parameters.AddWithValue("@cnumber", ClassificationNumber)
                        com.ExecuteNonQuery()
                        ' Only incidents whose class_name exactly equals the loaded name and whose
                        ' isproblem is 0 follow the rename.
                        com = New SqlCommand("update incidents set class_name = @cname where class_name = @original_name and isproblem = 0 ", conn, trans)
                        com.Parameters.AddWithValue("@cname", Trim(NameTxt.Text))
                        com.Parameters.AddWithValue("@original_name", original_class_name)
                        com.ExecuteNonQuery()
                        com = New SqlCommand("update Classifications_type set description = @description where cnumber = @cnumber", conn, trans)
                        com.Parameters.AddWithValue("@description", DescriptionTxt.Text)
                        com.Parameters.AddWithValue("@cnumber", ClassificationNumber)
                        com.ExecuteNonQuery()
                        ' Every edit resets severity to 0.
                        com = New SqlCommand("update Classifications_type set severity = " & 0 & " where cnumber = " & ClassificationNumber, conn, trans)
                        com.ExecuteNonQuery()
                        trans.Commit()

                    Catch
                        writelog(2, "Unable to update Classification " & Err.Description)
                        trans.Rollback()
                        com = Nothing
                        closedb(conn)
                        conn = Nothing
                        Exit Sub
                    End Try
                End If
                ' This runs only when the save above succeeded.
                NewObjectName = Trim(NameTxt.Text)

                ' OK tells the caller the save succeeded. Closing by Cancel leaves the result as
                ' Cancel.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                ' Close does not end this Sub, so execution continues into the cleanup below.
                Me.Close()

            End If

            ' This cleanup is reached after a successful save, or when opendb did not return 1.
            RowsReader = Nothing
            com = Nothing
            closedb(conn)
            conn = Nothing
        Catch
            ' Any other error is logged and the connection closed; the dialog stays open without
            ' an OK result.
            writelog(2, "Unable to save classification " & Err.Description)
            If conn IsNot Nothing Then closedb(conn)


        End Try

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub
End Class
