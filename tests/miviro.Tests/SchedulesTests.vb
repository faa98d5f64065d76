Imports Xunit

' Scheduled Actions (Studio): the schedules grid, its ScheduleWFs dialog, and Run and Stop, which the engine (its
' stand-in) records against the schedule's event number, shown back in the grid's view.
Public Class SchedulesTests

    Private Shared Function Fill(ByVal name As String, ByVal workflow As String) As Action(Of ScheduleWFs)
        Return Sub(d)
                   d.NameText.Text = name
                   d.WorkflowCB.Text = workflow
                   d.TimeZoneCB.SelectedItem = d.TimeZoneCB.Items.ValueList.FindByDataValue("Europe/London")
                   d.RadioButton1.Checked = True
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub AScheduleIsAddedRunAndStopped()
        LoggedIn.AsUser()
        Dim name = Unique("sched"), workflow = Unique("wf")
        Dim plan = CInt(ReadBack("INSERT INTO Plans (Name, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, 0, 0, 0); SELECT SCOPE_IDENTITY()", workflow))
        Dim screen = Open(Of SchedulesControl)("StudioTree", "Scheduled Actions")

        Assert.Empty(WithDialog(Fill(name, workflow), Sub() Click(screen, "Newbtn")))
        Dim number = CInt(ReadBack("SELECT Number FROM SchedulePlans WHERE Name = @p0", name))
        Assert.Equal(plan, CInt(ReadBack("SELECT PNumber FROM SchedulePlans WHERE Number = @p0", number)))
        Assert.Equal(1, CInt(ReadBack("SELECT PerformType FROM SchedulePlans WHERE Number = @p0", number)))

        ' an edit keeps the schedule's log category
        Dim category = Unique("cat")
        Dim id = CInt(ReadBack("INSERT INTO TBL_LogsCategories (Name, KeyPath) VALUES (@p0, @p1); SELECT SCOPE_IDENTITY()", category, "Active Logs\" & category))
        GetInfo.Load_LogsCategories()
        Public_Subs.ActiveLogsTree.Nodes("Active Logs").Nodes.Add("Active Logs\" & category, category)
        ReadBack("INSERT INTO TBL_ScheduleCategories_Relation (ScheduleNumber, CategoryID) VALUES (@p0, @p1)", number, id)
        ReloadAndSelect(screen, number)
        Assert.Empty(WithDialog(Fill(name, workflow), Sub() Click(screen, "EditBtn")))
        Assert.Equal(id, CInt(ReadBack("SELECT CategoryID FROM TBL_ScheduleCategories_Relation WHERE ScheduleNumber = @p0", number)))

        ReloadAndSelect(screen, number)
        Handle(screen, "HandleRunScheduler")
        Assert.Equal(1, CInt(ReadBack("SELECT WorkFlowState FROM SchedulerView WHERE Number = @p0", number)))
        ReloadAndSelect(screen, number)
        Handle(screen, "HandleStopScheduler")
        Assert.Equal(4, CInt(ReadBack("SELECT WorkFlowState FROM SchedulerView WHERE Number = @p0", number)))
    End Sub

    <Fact>
    Public Sub AScheduleNeedsANameOfItsOwnAndAWorkflow()
        LoggedIn.AsUser()
        Dim name = Unique("sched"), workflow = Unique("wf")
        ReadBack("INSERT INTO Plans (Name, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, 0, 0, 0)", workflow)
        Dim screen = Open(Of SchedulesControl)("StudioTree", "Scheduled Actions")
        Assert.Equal({"Workflow does not exist"}, WithDialog(Fill(name, "no such workflow"), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Schedule name is missing"}, WithDialog(Fill("", workflow), Sub() Click(screen, "Newbtn")))
        WithDialog(Fill(name, workflow), Sub() Click(screen, "Newbtn"))
        Assert.Equal({"Schedule action already exists"}, WithDialog(Fill(name, workflow), Sub() Click(screen, "Newbtn")))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM SchedulePlans WHERE Name = @p0", name)))
    End Sub

End Class
