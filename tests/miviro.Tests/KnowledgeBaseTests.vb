Imports Syncfusion.Windows.Forms.Grid
Imports Xunit

' Knowledge Base (workflow tools): the articles grid and its KnowledgeBase dialog; an article lists the incidents it
' solves, each with a rank (here any incident of any classification).
Public Class KnowledgeBaseTests

    Private Shared Function Fill(ByVal name As String, Optional ByVal rank As String = Nothing) As Action(Of KnowledgeBase)
        Return Sub(d)
                   d.TextBox1.Text = name
                   If rank IsNot Nothing Then
                       d.CheckBox1.Checked = True
                       d.CheckBox2.Checked = True
                       d.RankTxt.Text = rank
                       d.AddBtn.PerformClick()
                   End If
                   d.OkBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub AnArticleIsAddedWithARankedLine()
        LoggedIn.AsUser()
        Dim name = Unique("kb")
        Dim screen = Open(Of KnowledgeBaseControl)("WorkflowDesignerTree", "Knowledge Base")
        Assert.Empty(WithDialog(Fill(name, "70"), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Snumber FROM Solutions WHERE Sname = @p0", name))
        Assert.Equal(LoggedInUserNumber, CInt(ReadBack("SELECT Unumber_Author FROM Solutions WHERE Snumber = @p0", number)))
        Assert.Equal(70, CInt(ReadBack("SELECT Rank FROM TBL_Incidents_Solutions WHERE SolutionNumber = @p0", number)))

        ' Lines picked from the bottom up are all removed.
        ReadBack("INSERT INTO TBL_Incidents_Solutions (SolutionNumber, Type, ObjectNumber, Rank) VALUES (@p0, 6, 0, 20)", number)
        ReloadAndSelect(screen, number)
        WithDialog(Of KnowledgeBase)(Sub(d)
                                         d.GridControl1.Selections.Add(GridRangeInfo.Row(2))
                                         d.GridControl1.Selections.Add(GridRangeInfo.Row(1))
                                         d.RemoveBtn.PerformClick()
                                         d.OkBtn.PerformClick()
                                     End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_Incidents_Solutions WHERE SolutionNumber = @p0", number)))
    End Sub

    <Fact>
    Public Sub AnArticleNeedsANameOfItsOwnAndARankUpTo100()
        LoggedIn.AsUser()
        Dim name = Unique("kb")
        Dim screen = Open(Of KnowledgeBaseControl)("WorkflowDesignerTree", "Knowledge Base")
        Assert.Equal({"Knowledgebase name is missing"}, WithDialog(Fill(""), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Rank should be between 0 - 100"}, WithDialog(Fill(name, "101"), Sub() Click(screen, "Newbtn")).Take(1))
        Assert.Equal({"Knowledgebase name already exists"}, WithDialog(Fill(name), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Solutions WHERE Sname = @p0", name)))
    End Sub

End Class
