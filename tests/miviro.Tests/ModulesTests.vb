Imports System.Data.SqlClient
Imports Xunit

' The module dialog opened on an existing module shows that module's row as save() wrote it.
Public Class ModulesTests

    <Fact>
    Public Sub AnExistingModuleOpensWithItsSettings()
        LoggedIn.AsUser()
        Dim number As Integer
        Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("INSERT INTO modules (mtype, mname, mdescp, mip, mport, enabled, monitored, popserver, popuser, poppass, smtpserver, smtpout, deleted) " &
                "SELECT 1, @name, 'test', MAX(hnumber), '11901', 1, 2, 'pop.example', 'box', @pass, 'smtp.example', 'box@example.org', 0 FROM hosts WHERE hname = 'localhost'; SELECT SCOPE_IDENTITY()", conn)
            cmd.Parameters.AddWithValue("@name", "Mail " & Guid.NewGuid().ToString("N"))
            cmd.Parameters.AddWithValue("@pass", Recover_ENCR.Enc("secret", 0))
            conn.Open()
            number = CInt(cmd.ExecuteScalar())
        End Using

        Using dialog As New Modules(number, True)
            dialog.Show()
            Assert.Equal("Email Server", dialog.TypeCB.Text)
            Assert.Equal("localhost", dialog.DeviceCB.Text)
            Assert.Equal("11901", dialog.TextBox3.Text)
            Assert.Equal("Bidirectional", dialog.MonitorCB.Text)
            Assert.Equal("secret", dialog.TextBox7.Text)
            Assert.Equal("box@example.org", dialog.TextBox9.Text)
            Assert.Equal("POP3", dialog.EmailTypeCB.Text)
            dialog.Close()
        End Using
    End Sub

End Class
