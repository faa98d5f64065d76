' The user dialog of AccountsControl: a user's names, contacts and role; a typed password is stored as its SHA512 hash.
Public Class Accounts
    Inherits RecordDialog
    Private ReadOnly Password As New TextBox With {.UseSystemPasswordChar = True}
    Private ReadOnly IsNew As Boolean

    Public Sub New(ByVal AccountNumber As Integer, ByVal UpdateData As Boolean)
        MyBase.New("accounts", "Unumber", {"Uname", "FName", "LName", "Email", "Pnumber1", "Pnumber2", "Descp", "Role"}, AccountNumber, UpdateData)
        Text = "User"
        IsNew = Not UpdateData
        If IsNew Then Boxes("Role").Text = "1"
        ClientSize = New Size(ClientSize.Width, ClientSize.Height + 30)
        Password.SetBounds(140, 10 + 30 * Boxes.Count, 260, 20)
        Controls.Add(New Label With {.Text = "Password", .Location = New Point(10, 12 + 30 * Boxes.Count), .Width = 120})
        Controls.Add(Password)
        For Each c As Control In Controls
            If TypeOf c Is Button Then c.Top += 30
        Next
    End Sub

    Protected Overrides Function Validate(ByVal values As Dictionary(Of String, Object)) As Boolean
        If Trim(values("Uname")) = "" OrElse Not IsNumeric(values("Role")) Then Return False
        If Password.Text <> "" OrElse IsNew Then values("Password1") = Recover_ENCR.ComputeHash(Password.Text, "SHA512", Nothing)
        If IsNew Then
            values("Deleted") = 0
            values("Site") = LoggedInUserSiteNumber
        End If
        Return True
    End Function
End Class
