Imports Xunit

' The incidents management screens of the management window: classifications (the classifications dialog).
Public Class IncidentsManagementTests

    <Fact>
    Public Sub AClassificationIsAddedAndANameIsAskedFor()
        LoggedIn.AsUser()
        Dim name = Unique("class")
        Dim screen = Open(Of ClassificationsControl)("IncidentManagementTree", "Classifications")
        Dim messages = WithDialog(Of classifications)(Sub(d)
                                                          d.OKBtn.PerformClick()
                                                          d.NameTxt.Text = name
                                                          d.DescriptionTxt.Text = "disks"
                                                          d.OKBtn.PerformClick()
                                                      End Sub, Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Classification name is missing"}, messages)
        Assert.Equal("disks", Scalar("SELECT Description FROM Classifications_type WHERE cname = @p0", name))
    End Sub

End Class
