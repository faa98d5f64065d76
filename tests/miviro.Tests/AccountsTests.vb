Imports Xunit

' Users (Resources): the accounts grid and its Accounts dialog; adding and copying a user pass the engine's licence gate.
Public Class AccountsTests

    Private Shared Function NewUser() As Integer
        Dim name = Unique("user").Replace(" ", "")
        Dim number = CInt(ReadBack("INSERT INTO Accounts (Uname, FName, LName, Role, Deleted, Site, Password1) VALUES (@p0, 'Noa', 'Levi', 2, 0, 0, 'x'); SELECT SCOPE_IDENTITY()", name))
        ReadBack("INSERT INTO TBL_Dashboard_Settings (UserNumber, Name, Value) VALUES (@p0, 'Severity', '1')", number)
        Return number
    End Function

    Private Shared Sub Edit(ByVal d As Accounts)
        d.Controls.OfType(Of TextBox)().ElementAt(1).Text = "Noam"
        d.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    <Fact>
    Public Sub AUserIsEditedAndDeletedWithHisDashboardSettings()
        LoggedIn.AsUser()
        If DashboardForm Is Nothing OrElse DashboardForm.IsDisposed Then DashboardForm = New DashboardPage
        Dim number = NewUser()
        Dim screen = Open(Of AccountsControl)("ResourcesTree", "Users")
        SelectRow(screen, number)
        Assert.Empty(WithDialog(Of Accounts)(AddressOf Edit, Sub() Click(screen, "EditBtn")))
        Assert.Equal("Noam", ReadBack("SELECT FName FROM Accounts WHERE Unumber = @p0", number))
        Assert.Equal("x", ReadBack("SELECT Password1 FROM Accounts WHERE Unumber = @p0", number))

        SelectRow(screen, number)
        WithDialog(Of DeleteList)(AddressOf Confirm, Sub() Click(screen, "DeleteBtn"))
        Assert.Equal(1, CInt(ReadBack("SELECT Deleted FROM Accounts WHERE Unumber = @p0", number)))
        Assert.NotEqual("x", ReadBack("SELECT Password1 FROM Accounts WHERE Unumber = @p0", number))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_Dashboard_Settings WHERE UserNumber = @p0", number)))
    End Sub

    <Fact>
    Public Sub TheEngineRefusesANewOrCopiedUser()
        LoggedIn.AsUser()
        Dim number = NewUser()
        Dim before = CInt(ReadBack("SELECT COUNT(*) FROM Accounts"))
        Dim screen = Open(Of AccountsControl)("ResourcesTree", "Users")
        Assert.Equal({"This operation exceeds your license"}, WithDialog(Of Accounts)(Sub(d) d.Close(), Sub() Click(screen, "Newbtn")))
        SelectRow(screen, number)
        Assert.Equal({"This operation exceeds your license"}, WithDialog(Of Accounts)(Sub(d) d.Close(), Sub() Click(screen, "CopyBtn")))
        Assert.Equal(before, CInt(ReadBack("SELECT COUNT(*) FROM Accounts")))
    End Sub

End Class
