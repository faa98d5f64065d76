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

    <Fact>
    Public Sub TheModulesScreenAsksForEachCellOnceAPaint()
        LoggedIn.AsUser()
        Dim screen = Open(Of ModulesControl)("ConfigurationTree", "Modules")
        Dim source = CType(Rows(screen).DataSource, Infragistics.Win.UltraWinDataSource.UltraDataSource)
        Dim asked As New Dictionary(Of String, Integer)
        Dim count As Infragistics.Win.UltraWinDataSource.CellDataRequestedEventHandler = Sub(o, e)
                                                                                                Dim key = e.Row.Index & " " & e.Column.Key
                                                                                                asked(key) = If(asked.ContainsKey(key), asked(key), 0) + 1
                                                                                            End Sub
        AddHandler source.CellDataRequested, count
        Try
            ' one paint of the grid's rows (the view underneath, a window of its own, paints at once)
            Rows(screen).Controls.OfType(Of DataGridView)().Single().Refresh()
        Finally
            RemoveHandler source.CellDataRequested, count
            ' its refresh stopped and another screen shown in its place, so that it doesn't go on painting through the later tests
            screen.DoAutomaticRefresh = False
            CType(Public_Subs.Management.Controls.Find("ConfigurationTree", True)(0), Infragistics.Win.UltraWinTree.UltraTree).GetNodeByKey("Variables").Selected = True
        End Try
        ' each cell's value (the module's state and queues: calls to the engine) is asked for once
        Assert.Contains(asked.Keys, Function(k) k.EndsWith(" Isavailable"))
        Assert.All(asked.Values, Sub(n) Assert.Equal(1, n))
    End Sub

End Class
