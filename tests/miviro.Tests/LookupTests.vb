Imports Xunit

' The GetInfo lookups read the database the engine names, as a logged-in console does.
Public Class LookupTests

    <Fact>
    Public Sub AUserLookupReturnsTheRowsName()
        LoggedIn.AsUser()

        Assert.Equal("Admin", get_user_name(1, True))
        Assert.Equal("", get_user_name(-5, True))
    End Sub

End Class
