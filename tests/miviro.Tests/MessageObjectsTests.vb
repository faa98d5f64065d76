Imports Xunit

' Message Objects (Studio, under Conditions): the objects grid, its Objects dialog and the delete list, which keeps
' an object that a condition tests.
Public Class MessageObjectsTests

    Private Shared Function Fill(ByVal name As String, ByVal data As String) As Action(Of Objects)
        Return Sub(d)
                   d.TextBox4.Text = name
                   d.TextBox1.Text = data
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub ASourceIsAddedEditedAndDeletedUnlessAConditionTestsIt()
        LoggedIn.AsUser()
        Dim name = Unique("src"), kept = Unique("src")
        Dim screen = Open(Of MessageObjectsControl)("StudioTree", "Conditions\Message Objects")

        Assert.Empty(WithDialog(Fill(name, name & "@host"), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Onumber FROM Objects WHERE Tname = @p0 AND Otype = 1", name))
        Assert.Equal(name & "@host", ReadBack("SELECT Tobject FROM Objects WHERE Onumber = @p0", number))

        ' the edit keeps what the dialog doesn't show, such as the object's Enabled flag
        ReadBack("UPDATE Objects SET Enabled = 1 WHERE Onumber = @p0", number)
        SelectRow(screen, number)
        WithDialog(Of Objects)(Sub(d)
                                   Assert.Equal(name & "@host", d.TextBox1.Text)
                                   d.TextBox1.Text = name & "@other"
                                   d.OKBtn.PerformClick()
                               End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal(name & "@other", ReadBack("SELECT Tobject FROM Objects WHERE Onumber = @p0", number))
        Assert.Equal(1, CInt(ReadBack("SELECT Enabled FROM Objects WHERE Onumber = @p0", number)))

        ' A second object that a condition tests stays when both are deleted.
        WithDialog(Fill(kept, kept & "@host"), Sub() Click(screen, "Newbtn"))
        Dim keptNumber = CInt(ReadBack("SELECT Onumber FROM Objects WHERE Tname = @p0", kept))
        Dim condition = CInt(ReadBack("INSERT INTO Conditions (Name, Type) VALUES (@p0, 0); SELECT SCOPE_IDENTITY()", Unique("cond")))
        ReadBack("INSERT INTO Conditions_Array (CCNumber, Type, Object, Operator, Value) VALUES (@p0, 1, @p1, 1, @p2)", condition, keptNumber, kept)
        ReloadAndSelect(screen, number, keptNumber)
        WithDialog(Of DeleteList)(Sub(d) d.OKBtn.PerformClick(), Sub() Click(screen, "DeleteBtn"))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Objects WHERE Onumber = @p0", number)))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Objects WHERE Onumber = @p0", keptNumber)))

        ' So does a destination that a condition tests as a destination.
        Dim destination = CInt(ReadBack("INSERT INTO Objects (Otype, Tobject, Tname) VALUES (6, @p0, @p0); SELECT SCOPE_IDENTITY()", Unique("dst")))
        ReadBack("INSERT INTO Conditions_Array (CCNumber, Type, Object, Operator, Value) VALUES (@p0, 6, @p1, 1, 'x')", condition, destination)
        ReloadAndSelect(screen, destination)
        WithDialog(Of DeleteList)(Sub(d) If d.OKBtn.Enabled Then d.OKBtn.PerformClick() Else d.CancelBtn.PerformClick(), Sub() Click(screen, "DeleteBtn"))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Objects WHERE Onumber = @p0", destination)))
    End Sub

    <Fact>
    Public Sub AnObjectNeedsANameAndDataOfItsOwn()
        LoggedIn.AsUser()
        Dim name = Unique("src")
        Dim screen = Open(Of MessageObjectsControl)("StudioTree", "Conditions\Message Objects")
        Assert.Equal({"Object name is missing"}, WithDialog(Fill("", "x"), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Object data is missing"}, WithDialog(Fill(name, ""), Sub() Click(screen, "Newbtn")))
        WithDialog(Fill(name, name & "@host"), Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Object name already exists"}, WithDialog(Fill(name, "other"), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Object data already exists under " & name}, WithDialog(Fill(Unique("src"), name & "@host"), Sub() Click(screen, "Newbtn")))
        ' both are stored trimmed, so a leading space makes no new name or data
        Assert.Equal({"Object name already exists"}, WithDialog(Fill(" " & name, "other"), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Object data already exists under " & name}, WithDialog(Fill(Unique("src"), " " & name & "@host"), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Objects WHERE Tobject = @p0", name & "@host")))
    End Sub

End Class
