Imports Xunit

Public Class ActiveDirectoryTests

    <Fact>
    Public Sub DomainBecomesItsPathAndAnUnreachableDirectoryRefusesTheLogin()
        Dim directory As New eyeShareActiveDirectory.ActiveDirectory()
        Assert.Equal("DC=sales,DC=example,DC=local", directory.get_Domain_Path("sales.example.local"))
        Assert.NotEqual("True", directory.IsUserAuthenticated("example.local", "admin", "secret", "127.0.0.1:1"))
    End Sub

End Class
