Imports Xunit
Imports eyeShareActiveDirectory

' Runs against the Active Directory stand-in (stubs/ActiveDirectory/start.sh): domain example.local on
' 127.0.0.1, port 389, with the users, units and groups of stubs/ActiveDirectory/directory.json.
Public Class ActiveDirectoryTests
    Private Const Domain As String = "example.local"
    Private Const Server As String = "127.0.0.1"
    Private Const Admin As String = "Administrator"
    Private Const AdminPassword As String = "Admin123"

    <Fact>
    Public Sub AUserLogsInWithTheRightPasswordOnly()
        Dim directory As New ActiveDirectory()
        Assert.Equal("True", directory.IsUserAuthenticated(Domain, "alice", "Alice123", Server))
        Assert.NotEqual("True", directory.IsUserAuthenticated(Domain, "alice", "wrong", Server))
    End Sub

    <Fact>
    Public Sub UsersOfAUnitAndItsNestedUnitsAreListedWithTheirDetails()
        Dim directory As New ActiveDirectory()
        Dim users = directory.GetOUUsers(New List(Of String) From {"OU=Sales,DC=example,DC=local"}, Domain, Admin, AdminPassword, Server)
        Assert.Equal({"alice", "bob"}, users.Select(Function(u) u._Username).OrderBy(Function(n) n).ToArray())
        Dim alice = users.Single(Function(u) u._Username = "alice")
        Assert.Equal("Smith", alice._Name)
        Assert.Equal("Alice", alice._Givenname)
        Assert.Equal("alice@example.local", alice._mail)
        Assert.Equal("+1 555 0101", alice._telephoneNumber)
        Assert.Equal("CN=Alice Smith,OU=Sales,DC=example,DC=local", alice._distinguishedName)
        Assert.Equal(2, directory.ThreadCounter)
    End Sub

    <Fact>
    Public Sub UnitsAndGroupsOfTheDomainAreListed()
        Dim directory As New ActiveDirectory()
        Assert.Equal({"OU=Sales,DC=example,DC=local", "OU=North,OU=Sales,DC=example,DC=local", "OU=Support,DC=example,DC=local"},
                     directory.GetOUList(Domain, Admin, AdminPassword, Server).Cast(Of String)().ToArray())
        Assert.Equal({"CN=Helpdesk,OU=Support,DC=example,DC=local", "CN=Managers,OU=Sales,DC=example,DC=local"},
                     directory.GetGroupList(Domain, Admin, AdminPassword, Server).Cast(Of String)().ToArray())
        Assert.Null(directory.GetOUList(Domain, Admin, "wrong", Server))
    End Sub

    <Fact>
    Public Sub GroupMembersAreFollowedIntoNestedGroups()
        Dim directory As New ActiveDirectory()
        Dim users = directory.GetGroupUsers(New List(Of String) From {"CN=Helpdesk,OU=Support,DC=example,DC=local"}, Domain, Admin, AdminPassword, Server)
        Assert.Equal({"carol", "alice"}, users.Select(Function(u) u._Username).ToArray())
        Assert.Equal({"CN=Helpdesk,OU=Support,DC=example,DC=local", "CN=Managers,OU=Sales,DC=example,DC=local"}, directory.GlobalGroupList.ToArray())
    End Sub

End Class
