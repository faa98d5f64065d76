Imports Xunit

' Action Rules (Studio): the rules grid and its Rules dialog, as the management window shows them.
Public Class RulesTests

    Private Shared Function NewRule(ByVal name As String, ByVal condition As String, ByVal timeFrame As String) As Action(Of Rules)
        Return Sub(d)
                   d.TextBox1.Text = name
                   If condition IsNot Nothing Then
                       d.ConditionsCB.Text = condition
                       d.WorkflowCB.Text = "Drop"
                       d.TimeFrameRuleCB.Text = timeFrame
                       d.BtnAdd.PerformClick()
                   End If
                   d.OKBtn.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub ARuleIsAddedWithItsLineEditedCopiedDisabledAndMoved()
        LoggedIn.AsUser()
        Dim condition = Unique("cond"), timeFrame = Unique("tf"), name = Unique("rule")
        Dim conditionNumber = CInt(ReadBack("INSERT INTO Conditions (Name, Description, Type) VALUES (@p0, '', 0); SELECT SCOPE_IDENTITY()", condition))
        Dim timeFrameNumber = CInt(ReadBack("INSERT INTO TimeFrames (Name, Description, Sdate, Edate, Days, Stime, Etime, TimeZone) VALUES (@p0, '', '2020-01-01', '2030-01-01', '1111111', '2020-01-01 00:00', '2020-01-01 23:59', 'UTC'); SELECT SCOPE_IDENTITY()", timeFrame))
        Dim screen = Open(Of RulesControl)("StudioTree", "Action Rules")

        Assert.Empty(WithDialog(NewRule(name, condition, timeFrame), Sub() Click(screen, "Newbtn")))
        Dim rule = CInt(ReadBack("SELECT Rnumber FROM Rules WHERE Rname = @p0", name))
        Assert.Equal(1, CInt(ReadBack("SELECT Enabled FROM Rules WHERE Rnumber = @p0", rule)))
        Assert.Equal(conditionNumber, CInt(ReadBack("SELECT Condition FROM Rulesc WHERE Rnumber = @p0", rule)))
        Assert.Equal(timeFrameNumber, CInt(ReadBack("SELECT TimeFrame FROM Rulesc WHERE Rnumber = @p0", rule)))
        Assert.Equal(0, CInt(ReadBack("SELECT Workflow FROM Rulesc WHERE Rnumber = @p0", rule)))

        ' Edit: the dialog comes back with the rule and its line; a new description is stored, the line kept.
        SelectRow(screen, rule)
        WithDialog(Of Rules)(Sub(d)
                                 Assert.Equal(name, d.TextBox1.Text)
                                 Assert.Equal(condition, d.GridControl1.Item(1, 2).CellValue)
                                 ' a new condition begun from the rule and cancelled: the rule is still the one edited
                                 WithDialog(Of Conditions)(Sub(c) c.CancelBtn.PerformClick(), Sub() d.NewCondition())
                                 d.TextBox2.Text = "edited"
                                 d.OKBtn.PerformClick()
                             End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal("edited", ReadBack("SELECT Rdescp FROM Rules WHERE Rnumber = @p0", rule))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Rules WHERE Rname = @p0", name)))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Rulesc WHERE Rnumber = @p0", rule)))

        ' Copy: a new rule after the last in the run order.
        SelectRow(screen, rule)
        Click(screen, "CopyBtn")
        Dim copy = CInt(ReadBack("SELECT Rnumber FROM Rules WHERE Rname LIKE @p0 AND Rnumber <> @p1", name & "%", rule))
        Assert.Equal(CInt(ReadBack("SELECT MAX(Ronumber) FROM Rules")), CInt(ReadBack("SELECT Ronumber FROM Rules WHERE Rnumber = @p0", copy)))

        ' Disable, then enable again.
        SelectRow(screen, rule)
        Handle(screen, "HandleDisable")
        Assert.Equal(0, CInt(ReadBack("SELECT Enabled FROM Rules WHERE Rnumber = @p0", rule)))
        SelectRow(screen, rule)
        Handle(screen, "HandleEnabled")
        Assert.Equal(1, CInt(ReadBack("SELECT Enabled FROM Rules WHERE Rnumber = @p0", rule)))

        ' Move the copy (the last) up: it takes the order of the rule before it.
        Dim order = CInt(ReadBack("SELECT Ronumber FROM Rules WHERE Rnumber = @p0", copy))
        Dim before = CInt(ReadBack("SELECT MAX(Ronumber) FROM Rules WHERE Ronumber < @p0", order))
        SelectRow(screen, copy)
        Click(screen, "UPBtn")
        Assert.Equal(before, CInt(ReadBack("SELECT Ronumber FROM Rules WHERE Rnumber = @p0", copy)))
        Click(screen, "DownBtn")
        Assert.Equal(order, CInt(ReadBack("SELECT Ronumber FROM Rules WHERE Rnumber = @p0", copy)))
    End Sub

    <Fact>
    Public Sub ARuleNeedsANameOfItsOwn()
        LoggedIn.AsUser()
        Dim name = Unique("rule")
        Dim screen = Open(Of RulesControl)("StudioTree", "Action Rules")
        Assert.Equal({"Rule name is missing"}, WithDialog(Of Rules)(Sub(d)
                                                                         d.OKBtn.PerformClick()
                                                                         d.CancelBtn.PerformClick()
                                                                     End Sub, Sub() Click(screen, "Newbtn")))
        WithDialog(NewRule(name, Nothing, Nothing), Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Rule already exists"}, WithDialog(Of Rules)(Sub(d)
                                                                        d.TextBox1.Text = name
                                                                        d.OKBtn.PerformClick()
                                                                        d.CancelBtn.PerformClick()
                                                                    End Sub, Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Rules WHERE Rname = @p0", name)))
    End Sub

    <Fact>
    Public Sub ARuleWhoseLinesFailToSaveSaysSoAndIsNotAddedTwice()
        LoggedIn.AsUser()
        Dim name = Unique("rule"), category = Unique("cat")
        Dim id = CInt(ReadBack("INSERT INTO TBL_LogsCategories (Name, KeyPath) VALUES (@p0, @p1); SELECT SCOPE_IDENTITY()", category, "Active Logs\" & category))
        GetInfo.Load_LogsCategories()
        Public_Subs.ActiveLogsTree.Nodes("Active Logs").Nodes.Add("Active Logs\" & category, category)
        ' a relation row already standing for the line number the next save takes: that line's category insert fails
        Dim line = CInt(ReadBack("INSERT INTO Rulesc (Rnumber) VALUES (0); SELECT SCOPE_IDENTITY()"))
        ReadBack("DELETE FROM Rulesc WHERE Rcnumber = @p0; INSERT INTO TBL_RulesConditionsCategories_Relation (RuleConditionNumber, CategoryID) VALUES (@p1, @p2)", line, line + 1, id)
        Dim screen = Open(Of RulesControl)("StudioTree", "Action Rules")
        Assert.Equal({"Unable to save rule"}, WithDialog(Of Rules)(Sub(d)
                                                                        d.TextBox1.Text = name
                                                                        d.ConditionsCB.Text = "Any"
                                                                        d.WorkflowCB.Text = "Drop"
                                                                        d.LogCategoryTree.Nodes("Active Logs").Nodes("Active Logs\" & category).CheckedState = CheckState.Checked
                                                                        d.BtnAdd.PerformClick()
                                                                        d.OKBtn.PerformClick()
                                                                        d.OKBtn.PerformClick()
                                                                    End Sub, Sub() Click(screen, "Newbtn")))
        Dim rule = CInt(ReadBack("SELECT Rnumber FROM Rules WHERE Rname = @p0", name))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Rules WHERE Rname = @p0", name)))
        Assert.Equal(id, CInt(ReadBack("SELECT CategoryID FROM TBL_RulesConditionsCategories_Relation WHERE RuleConditionNumber = (SELECT Rcnumber FROM Rulesc WHERE Rnumber = @p0)", rule)))
    End Sub

End Class
