Imports Xunit

' User Groups (Resources): the groups grid and its UsersGroups dialog with its ordered members.
Public Class UsersGroupsTests

    Private Shared Function Fill(ByVal name As String, ParamArray members As String()) As Action(Of UsersGroups)
        Return Sub(d)
                   d.TextBox1.Text = name
                   d.TextBox2.Text = "on call"
                   For Each shown In members
                       d.UsersCB.Text = shown
                       d.AddBtn.PerformClick()
                   Next
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    Private Shared Function NewUser(ByVal name As String) As String
        ReadBack("INSERT INTO Accounts (Uname, FName, LName, Role, Deleted, Site) VALUES (@p0, 'Dana', @p0, 4, 0, 0)", name)
        Return "Dana " & name & " (" & name & ")"
    End Function

    <Fact>
    Public Sub AGroupIsAddedWithItsMembersInOrderAndEdited()
        LoggedIn.AsUser()
        Dim first = NewUser(Unique("u").Replace(" ", ""))
        Dim second = NewUser(Unique("u").Replace(" ", ""))
        Dim name = Unique("group")
        Dim screen = Open(Of UsersGroupsControl)("ResourcesTree", "User Groups")
        Assert.Empty(WithDialog(Fill(name, second, first), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Ugnumber FROM Users_Groups WHERE Ugname = @p0", name))
        Assert.Equal(2, CInt(ReadBack("SELECT COUNT(*) FROM Users_Groups_Array WHERE Ugnumber = @p0", number)))

        SelectRow(screen, number)
        Dim members As String() = Nothing
        WithDialog(Of UsersGroups)(Sub(d)
                                       members = d.ListBox1.Items.Cast(Of String)().ToArray()
                                       d.TextBox2.Text = "weekend"
                                       d.OKBtn.PerformClick()
                                   End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal({second, first}, members)
        Assert.Equal("weekend", ReadBack("SELECT Ugdescp FROM Users_Groups WHERE Ugnumber = @p0", number))
    End Sub

    <Fact>
    Public Sub AGroupNeedsANameOfItsOwnAndKnownMembers()
        LoggedIn.AsUser()
        Dim name = Unique("group")
        Dim screen = Open(Of UsersGroupsControl)("ResourcesTree", "User Groups")
        Assert.Equal({"Group name is missing"}, WithDialog(Fill(""), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"No user selected"}, WithDialog(Fill(name, ""), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Group already exists"}, WithDialog(Fill(name), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Users_Groups WHERE Ugname = @p0", name)))
    End Sub

End Class
