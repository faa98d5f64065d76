Imports Xunit

' Conditions (Studio): the conditions grid and its Conditions dialog; a condition may test another condition, and
' the dialog refuses a loop of conditions (050's cycle check).
Public Class ConditionsTests

    Private Shared Function Fill(ByVal name As String, ByVal nested As String) As Action(Of Conditions)
        Return Sub(d)
                   If name IsNot Nothing Then d.TextBox1.Text = name
                   If nested IsNot Nothing Then
                       d.ObjectTypeCB.Text = "Condition"
                       d.ValuesCB.Text = nested
                       d.AddBtn.PerformClick()
                   End If
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub AConditionTestsAnotherAndALoopIsRefused()
        LoggedIn.AsUser()
        Dim first = Unique("cond"), second = Unique("cond")
        Dim screen = Open(Of ConditionsControl)("StudioTree", "Conditions")

        Assert.Empty(WithDialog(Fill(first, Nothing), Sub() Click(screen, "Newbtn")))
        Dim firstNumber = CInt(ReadBack("SELECT Number FROM Conditions WHERE Name = @p0", first))
        Assert.Empty(WithDialog(Fill(second, first), Sub() Click(screen, "Newbtn")))
        Dim secondNumber = CInt(ReadBack("SELECT Number FROM Conditions WHERE Name = @p0", second))
        Assert.Equal(firstNumber, CInt(ReadBack("SELECT Object FROM Conditions_Array WHERE CCNumber = @p0", secondNumber)))
        Assert.Equal(first, ReadBack("SELECT Value FROM Conditions_Array WHERE CCNumber = @p0", secondNumber))

        ' The first now testing the second would close a loop.
        SelectRow(screen, firstNumber)
        Assert.Equal({"Condition loop error"}, WithDialog(Fill(Nothing, second), Sub() Click(screen, "EditBtn")))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Conditions_Array WHERE CCNumber = @p0", firstNumber)))
    End Sub

    <Fact>
    Public Sub AConditionNeedsANameOfItsOwn()
        LoggedIn.AsUser()
        Dim name = Unique("cond")
        Dim screen = Open(Of ConditionsControl)("StudioTree", "Conditions")
        Assert.Equal({"Condition name is missing"}, WithDialog(Fill(Nothing, Nothing), Sub() Click(screen, "Newbtn")))
        WithDialog(Fill(name, Nothing), Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Condition name already exists"}, WithDialog(Fill(name, Nothing), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Conditions WHERE Name = @p0", name)))
    End Sub

    <Fact>
    Public Sub AMessageFieldIsMatchedByARegexPattern()
        LoggedIn.AsUser()
        Dim name = Unique("cond")
        Dim screen = Open(Of ConditionsControl)("StudioTree", "Conditions")
        Assert.Empty(WithDialog(Of Conditions)(Sub(d)
                                                   d.TextBox1.Text = name
                                                   d.ObjectTypeCB.Text = "Subject"
                                                   d.ComboBox2.Text = "Regex"
                                                   d.ValuesCB.Text = "^disk .* full$"
                                                   d.AddBtn.PerformClick()
                                                   d.OKBtn.PerformClick()
                                                   If d.Visible Then d.CancelBtn.PerformClick()
                                               End Sub, Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Number FROM Conditions WHERE Name = @p0", name))
        Assert.Equal("^disk .* full$", ReadBack("SELECT Value FROM Conditions_Array WHERE CCNumber = @p0 AND Operator = 9", number))
    End Sub

    <Fact>
    Public Sub AConditionThatAnotherTestsIsDeletedWithThatTest()
        LoggedIn.AsUser()
        Dim first = Unique("cond"), second = Unique("cond")
        Dim screen = Open(Of ConditionsControl)("StudioTree", "Conditions")
        WithDialog(Fill(first, Nothing), Sub() Click(screen, "Newbtn"))
        WithDialog(Fill(second, first), Sub() Click(screen, "Newbtn"))
        Dim firstNumber = CInt(ReadBack("SELECT Number FROM Conditions WHERE Name = @p0", first))
        SelectRow(screen, firstNumber)
        WithDialog(Of DeleteList)(Sub(d)
                                      d.ModifyCollection(firstNumber)
                                      d.OKBtn.PerformClick()
                                  End Sub, Sub() Click(screen, "DeleteBtn"))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Conditions WHERE Number = @p0", firstNumber)))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Conditions_Array WHERE Object = @p0 AND Type = 11", firstNumber)))
    End Sub

End Class
