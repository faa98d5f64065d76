Imports Xunit

' Logging in against the engine stand-in (127.0.0.1:11000), which refuses every licence: the console's own answer
' to that is what these tests check. Behind the refusal lies the account check (salted SHA512 of 044), which no
' login can reach while the licence check stands.
Public Class LoginTests

    Private Shared Function LoginWith(ByVal server As String, ByVal user As String, ByVal password As String) As List(Of String)
        LoggedInUserNumber = 0
        eyeShareServerIP = ""
        engineInstance = Nothing
        ServerKeepAlive = True
        Dim page As New LoginPage
        page.cbServerIP.Text = server
        page.UltraTextEditor1.Text = user
        page.UltraTextEditor2.Text = password
        Return Notifications.Answered(AddressOf page.clicklogin)
    End Function

    <Fact>
    Public Sub TheEngineRefusesTheDashboardLicence()
        Dim shown = LoginWith("127.0.0.1", "Admin", "Admin")

        ' The engine was reached through the address typed in (one address under both names), and it refused.
        Assert.Equal({"Access prohibited due to license limitations"}, shown)
        Assert.Equal("127.0.0.1", eyeShareServerIP)
        Assert.Equal(0, LoggedInUserNumber)
    End Sub

    <Fact>
    Public Sub AnEmptyServerAddressIsAskedFor()
        Assert.Equal({"brilaVik server address is missing"}, LoginWith("", "Admin", "Admin"))
    End Sub

    <Fact>
    Public Sub AnEngineThatDoesNotAnswerIsReported()
        Dim shown = LoginWith("127.0.0.1:1", "Admin", "Admin")
        Assert.Equal(0, LoggedInUserNumber)
        Assert.Single(shown)
        Assert.StartsWith("Unable to", shown(0))
    End Sub

    ' On the engine's own machine (its process seen through WMI) an engine without any licence ("NoLicense") gets the
    ' console logged in as Admin without a password, to activate a licence first.
    <Fact>
    Public Sub WithNoLicenceTheEnginesMachineLogsInAsAdmin()
        LoggedInUserNumber = 0
        LicenseInstalled = False
        connectionstring = Nothing
        Dim shell As New Loader

        Assert.True(shell.LoginFirstTime())

        Assert.Equal(1, LoggedInUserNumber)
        Assert.Equal("Admin", LoggedInUserName)
        Assert.False(LicenseInstalled)
        Assert.Contains("127.0.0.1", connectionstring)
    End Sub

    ' The page offers the last address used, as its Load binds and selects it; one typed over it is the one the login
    ' tries (this machine's 127.0.0.2, where the engine does not answer).
    <Fact>
    Public Sub TheTypedServerAddressIsTheOneTried()
        eyeShareServerIP = ""
        engineInstance = Nothing
        Dim page As New LoginPage
        page.cbServerIP.DataSource = New Specialized.StringCollection From {"127.0.0.1"}
        page.cbServerIP.DataBind()
        page.cbServerIP.SelectedRow = page.cbServerIP.Rows(0)
        page.cbServerIP.Text = "127.0.0.2"
        page.UltraTextEditor2.Text = "Admin"
        Notifications.Answered(AddressOf page.clicklogin)
        Assert.Equal("127.0.0.2", eyeShareServerIP)
    End Sub

End Class
