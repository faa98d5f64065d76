Imports Xunit

' Variables (Configuration): the global variables grid and its Variables dialog.
Public Class VariablesTests

    Private Shared Function Fill(ByVal name As String, ByVal usage As Integer) As Action(Of Variables)
        Return Sub(d)
                   d.TextBox1.Text = name
                   d.UsageCmb.SelectedIndex = usage
                   d.OkBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    Private Shared Function NewName() As String
        Return "var" & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    <Fact>
    Public Sub AVariableIsAddedEditedAndDeleted()
        LoggedIn.AsUser()
        Dim name = NewName()
        Dim screen = Open(Of VariablesControl)("ConfigurationTree", "Variables")
        Assert.Empty(WithDialog(Fill(name, 1), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Number FROM TBL_Global_Parameters WHERE Name = @p0 AND Type = 1", name))
        Assert.Equal(number, GlobalParameters(name))

        SelectRow(screen, number)
        WithDialog(Of Variables)(Sub(d)
                                     d.UsageCmb.SelectedIndex = 0
                                     d.OkBtn.PerformClick()
                                 End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal(0, CInt(ReadBack("SELECT Type FROM TBL_Global_Parameters WHERE Number = @p0", number)))

        SelectRow(screen, number)
        WithDialog(Of DeleteList)(AddressOf Confirm, Sub() Click(screen, "DeleteBtn"))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_Global_Parameters WHERE Number = @p0", number)))
    End Sub

    <Fact>
    Public Sub AVariableNeedsAPlainNameOfItsOwn()
        LoggedIn.AsUser()
        Dim name = NewName()
        Dim screen = Open(Of VariablesControl)("ConfigurationTree", "Variables")
        Assert.Equal({"Variable name is missing"}, WithDialog(Fill("", 0), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Spaces are not allowed in variable name"}, WithDialog(Fill("a b", 0), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Variable name contains invalid characters. use: A-Z,a-z,0-9"}, WithDialog(Fill("a-b", 0), Sub() Click(screen, "Newbtn")))
        WithDialog(Fill(name, 0), Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Variable name already exists"}, WithDialog(Fill(name, 0), Sub() Click(screen, "Newbtn")))
    End Sub

End Class
