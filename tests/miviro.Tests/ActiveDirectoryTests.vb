Imports Xunit

' Active Directory from the Settings page, against the directory stand-in (stubs/ActiveDirectory, example.local on
' 127.0.0.1): connect through the engine, list the units through 035, choose one and sync its users into accounts.
Public Class ActiveDirectoryTests

    <Fact>
    Public Sub TheUsersOfAChosenUnitAreSyncedIntoAccounts()
        LoggedIn.AsUser()
        Dim settings = SettingsTests.Page()
        settings.UltraTabControl1.Tabs(1).Selected = True
        settings.TextBox14.Text = "example.local"
        settings.TextBox16.Text = "127.0.0.1"
        settings.TextBox8.Text = "Administrator"
        settings.TextBox7.Text = "Admin123"
        settings.ComboBox4.Text = "OUs"
        settings.CheckBox22.Checked = False
        settings.ListBox2.Items.Clear() ' no unit chosen yet (as the user removes them)

        ' the engine's answers (and the questions) are confirmed; the waiting messages are left to the console, unless the
        ' engine's result is a minute late (then the wait is cancelled, as a user would, and the test fails)
        Dim shown As New List(Of String)
        Dim answer As New Timer With {.Interval = 100}
        Dim late = Now.AddMinutes(1)
        AddHandler answer.Tick, Sub()
                                    For Each waiting In Application.OpenForms.OfType(Of Notification)().Where(Function(n) n.Visible).ToList()
                                        If waiting.OKButton.Visible Then
                                            shown.Add(waiting.Label1.Text)
                                            waiting.OKButton.PerformClick()
                                            late = Now.AddMinutes(1)
                                        ElseIf Now > late Then
                                            waiting.CancelButton.PerformClick()
                                        End If
                                    Next
                                End Sub
        answer.Start()
        Try
            settings.ConnectBtn.PerformClick()
            Assert.Equal({"Domain Connection Established"}, shown)
            Assert.Equal({"OU=North,OU=Sales,DC=example,DC=local", "OU=Sales,DC=example,DC=local", "OU=Support,DC=example,DC=local"},
                         settings.UltraComboEditor1.Items.Cast(Of Object)().Select(Function(i) i.ToString()).OrderBy(Function(i) i))

            ' the unit picked from the list
            settings.UltraComboEditor1.SelectedIndex = settings.UltraComboEditor1.FindStringExact("OU=Sales,DC=example,DC=local")
            settings.AddBtn.PerformClick()
            Assert.Equal({"OU=Sales,DC=example,DC=local"}, settings.ListBox2.Items.Cast(Of String)())
            ' Remove with no unit selected removes nothing and offers nothing new
            settings.ListBox2.SelectedIndex = -1
            settings.RemoveBtn.PerformClick()
            Assert.Equal({"OU=Sales,DC=example,DC=local"}, settings.ListBox2.Items.Cast(Of String)())
            Assert.Equal(2, settings.UltraComboEditor1.Items.Count)
            shown.Clear()
            settings.SyncBtn.PerformClick()
            Assert.Equal("Do you want to synchronize users now?", shown.First())
            Assert.StartsWith("Users synchronization completed", shown.Last())
        Finally
            answer.Stop()
        End Try
        Assert.Equal("Smith", ReadBack("SELECT LName FROM accounts WHERE Uname = 'alice' AND Deleted = 0 AND ActiveDirectoryID <> ''"))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM accounts WHERE Uname = 'bob' AND Deleted = 0 AND ActiveDirectoryID <> ''")))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM accounts WHERE Uname = 'carol'")))
    End Sub

End Class
