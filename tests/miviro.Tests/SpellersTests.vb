Imports Xunit

' Pronunciation (Configuration): the speller grid and its Spellers dialog (a phrase and how the voice says it).
Public Class SpellersTests

    Private Shared Function Fill(ByVal phrase As String, ByVal said As String) As Action(Of Spellers)
        Return Sub(d)
                   d.TextBox1.Text = phrase
                   d.TextBox2.Text = said
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub APronunciationIsAddedEditedAndDeleted()
        LoggedIn.AsUser()
        Dim phrase = Unique("SQL")
        Dim screen = Open(Of SpellerControl)("ConfigurationTree", "Pronunciation")
        Assert.Empty(WithDialog(Fill(phrase, "sequel"), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Snumber FROM Speller WHERE Source = @p0 AND Target = 'sequel'", phrase))

        SelectRow(screen, number)
        WithDialog(Of Spellers)(Sub(d)
                                    d.TextBox2.Text = "S Q L"
                                    d.OKBtn.PerformClick()
                                End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal("S Q L", ReadBack("SELECT Target FROM Speller WHERE Snumber = @p0", number))

        SelectRow(screen, number)
        WithDialog(Of DeleteList)(AddressOf Confirm, Sub() Click(screen, "DeleteBtn"))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Speller WHERE Snumber = @p0", number)))
    End Sub

    <Fact>
    Public Sub APronunciationNeedsBothTextsAndAPhraseOfItsOwn()
        LoggedIn.AsUser()
        Dim phrase = Unique("IVR")
        Dim screen = Open(Of SpellerControl)("ConfigurationTree", "Pronunciation")
        Assert.Equal({"Phrase is missing"}, WithDialog(Fill("", "x"), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Pronunciation is missing"}, WithDialog(Fill(phrase, ""), Sub() Click(screen, "Newbtn")))
        WithDialog(Fill(phrase, "eye vee are"), Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Phrase already exists"}, WithDialog(Fill(phrase, "again"), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Speller WHERE Source = @p0", phrase)))
    End Sub

End Class
