Imports Xunit

' The console's shell after a login (Loader.LoadControls): switching between the management window and the dashboard,
' About, and exit (Loader.CloseDashboard, which the Exit button and menu run before they end the program).
Public Class ShellTests

    <Fact>
    Public Sub SwitchesShowsAboutAndSavesTheLayoutOnExit()
        LoggedIn.AsUser()
        Dim shell As New Loader
        LoaderForm = shell
        Try
            Notifications.Answered(Sub() shell.LoadControls())
            Assert.True(Public_Subs.Management.Visible)
            shell.BtnDashboard.PerformClick()
            Assert.True(DashboardForm.Visible)
            Assert.False(Public_Subs.Management.Visible)
            Dim version = ""
            WithDialog(Of Information)(Sub(d)
                                           version = d.VersionLbl.Text
                                           d.Close()
                                       End Sub, Sub() DashboardForm.BtnAbout.PerformClick())
            Assert.Equal("Version " & BuildNumber, version)
            DashboardForm.BtnSettings.PerformClick()
            Assert.True(Public_Subs.Management.Visible)
            Assert.False(DashboardForm.Visible)

            ReadBack("UPDATE TBL_Dashboard_Settings SET Value = '' WHERE UserNumber = 1 AND Name = 'DashboardSettings'")
            Assert.Equal({"Are you sure you want to exit?"}, Notifications.Answered(Sub() Assert.True(shell.CloseDashboard())))
            Assert.NotEqual("", ReadBack("SELECT Value FROM TBL_Dashboard_Settings WHERE UserNumber = 1 AND Name = 'DashboardSettings'"))
        Finally
            ' the program ends after an exit; the next test logs in afresh
            engineInstance = Nothing
            CloseDashboard()
            shell.Dispose()
        End Try
    End Sub

End Class
