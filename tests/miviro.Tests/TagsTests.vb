Imports Xunit

' Tags (Configuration): a new tag passes the engine's licence gate first.
Public Class TagsTests

    <Fact>
    Public Sub TheEngineRefusesANewTag()
        LoggedIn.AsUser()
        Dim screen = Open(Of TagsControl)("ConfigurationTree", "Tags")
        Assert.Equal({"This operation exceeds your license"}, WithDialog(Of Tags)(Sub(d) d.Close(), Sub() Click(screen, "Newbtn")))
    End Sub

End Class
