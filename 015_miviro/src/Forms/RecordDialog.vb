Imports System.Data.SqlClient

' A dialog that edits the named text columns of one row (Accounts, Templates): a new row when UpdateData is False.
Public Class RecordDialog
    Inherits Form
    Protected ReadOnly Boxes As New Dictionary(Of String, TextBox)
    Private ReadOnly Table, KeyColumn As String
    Private ReadOnly RecordNumber As Integer
    Private ReadOnly UpdateData As Boolean

    Public Sub New(ByVal Table As String, ByVal KeyColumn As String, ByVal Columns As String(), ByVal RecordNumber As Integer, ByVal UpdateData As Boolean)
        Me.Table = Table : Me.KeyColumn = KeyColumn : Me.RecordNumber = RecordNumber : Me.UpdateData = UpdateData
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 30 * Columns.Length + 50)
        For i As Integer = 0 To Columns.Length - 1
            Controls.Add(New Label With {.Text = Columns(i), .Location = New Point(10, 12 + 30 * i), .Width = 120})
            Boxes(Columns(i)) = New TextBox With {.Location = New Point(140, 10 + 30 * i), .Width = 260}
            Controls.Add(Boxes(Columns(i)))
        Next
        Dim ok As New Button With {.Text = "OK", .Location = New Point(240, 30 * Columns.Length + 15)}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(325, 30 * Columns.Length + 15)}
        AddHandler ok.Click, Sub()
                                 If Save() Then DialogResult = DialogResult.OK
                             End Sub
        Controls.AddRange({ok, cancel})
        CancelButton = cancel
        If UpdateData Then
            Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("SELECT * FROM " & Table & " WHERE " & KeyColumn & " = @key", conn)
                cmd.Parameters.AddWithValue("@key", RecordNumber)
                conn.Open()
                Using rd = cmd.ExecuteReader()
                    If rd.Read() Then
                        For Each column In Boxes.Keys
                            Boxes(column).Text = rd(column).ToString()
                        Next
                    End If
                End Using
            End Using
        End If
    End Sub

    ''' <summary>The extra columns a new row gets and the check before saving; False keeps the dialog open.</summary>
    Protected Overridable Function Validate(ByVal values As Dictionary(Of String, Object)) As Boolean
        Return True
    End Function

    Private Function Save() As Boolean
        Dim values As New Dictionary(Of String, Object)
        For Each column In Boxes.Keys
            values(column) = Boxes(column).Text
        Next
        If Not Validate(values) Then Return False
        Dim sql As String = If(UpdateData,
            "UPDATE " & Table & " SET " & String.Join(", ", values.Keys.Select(Function(c) c & " = @" & c)) & " WHERE " & KeyColumn & " = @key",
            "INSERT INTO " & Table & " (" & String.Join(", ", values.Keys) & ") VALUES (" & String.Join(", ", values.Keys.Select(Function(c) "@" & c)) & ")")
        Try
            Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand(sql, conn)
                For Each pair In values
                    cmd.Parameters.AddWithValue("@" & pair.Key, pair.Value)
                Next
                cmd.Parameters.AddWithValue("@key", RecordNumber)
                conn.Open()
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            writelog(2, Table & " save error " & ex.Message)
            Dim n As New Notification
            n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ex.Message, Notification.DialogModeEnum.ShowDialog, Me)
            Return False
        End Try
    End Function
End Class
