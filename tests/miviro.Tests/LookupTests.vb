Imports System.Data.SqlClient
Imports Xunit

' The GetInfo lookups read the database the engine names, as a logged-in console does.
Public Class LookupTests

    <Fact>
    Public Sub AUserLookupReturnsTheRowsNames()
        LoggedIn.AsUser()
        Dim number As Integer
        Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("INSERT INTO accounts (uname, fname, lname, role, deleted) VALUES (@u, 'Ann', 'Lee', 3, 0); SELECT SCOPE_IDENTITY()", conn)
            cmd.Parameters.AddWithValue("@u", "ann" & Guid.NewGuid().ToString("N"))
            conn.Open()
            number = CInt(cmd.ExecuteScalar())
        End Using

        Assert.Equal("Ann Lee", get_user_full_name(number))
        Assert.Equal("", get_user_full_name(-5))
    End Sub

End Class
