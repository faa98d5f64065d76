Imports Xunit

' Sites (Resources, shown to a user of the default site 0): the sites grid and its Sites dialog with phone prefixes.
Public Class SitesTests

    Private Shared Function Fill(ByVal name As String, Optional ByVal prefix As String = "") As Action(Of Sites)
        Return Sub(d)
                   d.TextBox1.Text = name
                   d.TextBox2.Text = "north"
                   d.TimeZoneCB.Value = "Asia/Jerusalem"
                   If prefix <> "" Then
                       d.PrefixTxt.Text = prefix
                       d.AddBtn.PerformClick()
                   End If
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    ''' <summary>Adds a site through the Sites screen, as an administrator does before giving it duties or users.</summary>
    Friend Shared Function Added(ByVal name As String) As Integer
        WithDialog(Fill(name, "+97203"), Sub() Click(Open(Of SitesControl)("ResourcesTree", "Sites"), "Newbtn"))
        Return CInt(ReadBack("SELECT Number FROM Sites WHERE Name = @p0 AND Status = 0", name))
    End Function

    <Fact>
    Public Sub ASiteIsAddedWithItsPrefixEditedAndRetired()
        LoggedIn.AsUser()
        Dim name = Unique("site")
        Dim number = Added(name)
        Assert.Equal("+97203", ReadBack("SELECT Prefix FROM SitePrefix WHERE SiteNumber = @p0", number))
        Assert.Equal("Asia/Jerusalem", ReadBack("SELECT TimeZone FROM Sites WHERE Number = @p0", number))
        Assert.Equal(name, GetInfo.GetSiteName(number))

        Dim screen = Open(Of SitesControl)("ResourcesTree", "Sites")
        SelectRow(screen, number)
        WithDialog(Of Sites)(Sub(d)
                                 d.TextBox2.Text = "south"
                                 d.OKBtn.PerformClick()
                             End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal("south", ReadBack("SELECT Description FROM Sites WHERE Number = @p0", number))

        ' a retired site's duties move to the default site
        Dim duty = ReadBack("INSERT INTO Duty (Dname, Site) VALUES (@p0, @p1); SELECT SCOPE_IDENTITY()", name, number)
        SelectRow(screen, number)
        WithDialog(Of DeleteList)(AddressOf Confirm, Sub() Click(screen, "DeleteBtn"))
        Assert.Equal(1, CInt(ReadBack("SELECT Status FROM Sites WHERE Number = @p0", number)))
        Assert.Equal(0, CInt(ReadBack("SELECT Site FROM Duty WHERE Dnumber = @p0", duty)))
    End Sub

    <Fact>
    Public Sub TheDefaultSiteIsEdited()
        LoggedIn.AsUser()
        Dim description = Unique("default")
        Dim screen = Open(Of SitesControl)("ResourcesTree", "Sites")
        SelectRow(screen, 0)
        WithDialog(Of Sites)(Sub(d)
                                 d.TextBox2.Text = description
                                 d.OKBtn.PerformClick()
                             End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal(description, ReadBack("SELECT Description FROM Sites WHERE Number = 0"))
    End Sub

    <Fact>
    Public Sub ASiteNeedsANameOfItsOwn()
        LoggedIn.AsUser()
        Dim name = Unique("site")
        Dim screen = Open(Of SitesControl)("ResourcesTree", "Sites")
        Assert.Equal({"Site name is missing"}, WithDialog(Fill(""), Sub() Click(screen, "Newbtn")))
        Added(name)
        Assert.Equal({"Site name already exists"}, WithDialog(Fill(name), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Sites WHERE Name = @p0", name)))
    End Sub

End Class

Friend Module Deleting
    ''' <summary>Confirms the delete list; one that offers nothing to delete is cancelled.</summary>
    Public Sub Confirm(ByVal d As DeleteList)
        If d.OKBtn.Enabled Then d.OKBtn.PerformClick() Else d.CancelBtn.PerformClick()
    End Sub
End Module
