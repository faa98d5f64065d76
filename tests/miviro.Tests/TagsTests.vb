Imports Xunit

' Tags (Configuration): a new tag passes the engine's licence gate first; a tag's code is compiled and tested on its
' test subject and message, and a tag whose results are incomplete is stored disabled.
Public Class TagsTests

    <Fact>
    Public Sub TheEngineRefusesANewTag()
        LoggedIn.AsUser()
        Dim screen = Open(Of TagsControl)("ConfigurationTree", "Tags")
        Assert.Equal({"This operation exceeds your license"}, WithDialog(Of Tags)(Sub(d) d.Close(), Sub() Click(screen, "Newbtn")))
    End Sub

    Private Const Code As String = "using System.Collections.Generic; public class Tag { public Dictionary<string, string> EvaluateIt(string message, string subject, string source, string destination, string number, string connection) " &
        "{ return new Dictionary<string, string> { { ""eventname"", subject }, { ""classification"", ""disk"" }, { ""state"", message } }; } }"

    ''' <summary>Opens the tag from the Tags screen, tests its code on the given message, then saves it; gives back the messages shown.</summary>
    Private Shared Function TestedAndSaved(ByVal number As Integer, ByVal message As String) As List(Of String)
        Dim screen = Open(Of TagsControl)("ConfigurationTree", "Tags")
        SelectRow(screen, number)
        Return WithDialog(Of Tags)(Sub(d)
                                       d.TextBox4.Text = message
                                       d.TestIntBtn.PerformClick()
                                       d.OKBtn.PerformClick()
                                   End Sub, Sub() Click(screen, "EditBtn"))
    End Function

    <Fact>
    Public Sub ATagsCodeIsTestedAndStoredDisabledUnlessItCompiles()
        LoggedIn.AsUser()
        Dim number = CInt(ReadBack("INSERT INTO parameters (name, Description, onumber, PDownValue, PWarningValue, PUpValue, indicator, template, CreateIncident, TestSubject, TestMessage, Status, Language) " &
                                   "VALUES (@p0, '', 1, 'down', 'warning', 'up', '', @p1, 0, 'web01', 'up', 1, 'C#'); SELECT SCOPE_IDENTITY()", Unique("tag"), Code))
        Assert.Equal({"eventname = web01" & vbCrLf & "classification = disk" & vbCrLf & "state = up" & vbCrLf}, TestedAndSaved(number, "up"))
        Assert.Equal(0, CInt(ReadBack("SELECT Status FROM parameters WHERE pnumber = @p0", number)))

        Assert.Equal({"eventname = web01" & vbCrLf & "classification = disk" & vbCrLf & "state = maybe" & vbCrLf, "State must return down, warning or up"},
                     TestedAndSaved(number, "maybe"))
        Assert.Equal("maybe", ReadBack("SELECT TestMessage FROM parameters WHERE pnumber = @p0", number))

        ' a state key in other letter case is the state too
        ReadBack("UPDATE parameters SET template = @p0 WHERE pnumber = @p1", Code.Replace("""state""", """State"""), number)
        Assert.Equal({"eventname = web01" & vbCrLf & "classification = disk" & vbCrLf & "State = up" & vbCrLf}, TestedAndSaved(number, "up"))
        Assert.Equal(0, CInt(ReadBack("SELECT Status FROM parameters WHERE pnumber = @p0", number)))

        ' code that does not compile: its error is shown by the test, and the tag is stored disabled
        ExecuteSQLStmt("UPDATE parameters SET template = 'public class Tag {' WHERE pnumber = " & number)
        Dim shown = TestedAndSaved(number, "up")
        Assert.Equal(2, shown.Count)
        Assert.Contains("Errors: ", shown(0))
        Assert.Equal("Tag is not valid and will be disabled", shown(1))
        Assert.Equal(1, CInt(ReadBack("SELECT Status FROM parameters WHERE pnumber = @p0", number)))
    End Sub

End Class
