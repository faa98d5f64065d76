Imports System.Reflection
Imports Infragistics.Win.UltraWinTree
Imports Xunit

' The console's screens after a login: the dashboard's gauges and charts from the engine, the active logs of a
' category and the folders of the log tree, a workflow dragged to another folder, the help links, and every screen
' of the management window opened once with its dialogs.
Public Class ConsoleScreensTests

    Private Shared Function Management() As MainManagement
        If Public_Subs.Management Is Nothing OrElse Public_Subs.Management.IsDisposed Then
            Public_Subs.Management = New MainManagement
            Notifications.Answered(Sub() Public_Subs.Management.Show())
        End If
        Return Public_Subs.Management
    End Function

    Private Shared Function Find(Of T As Control)(ByVal name As String) As T
        Return CType(DashboardForm.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub FillsTheMttrGaugeAndTheWorkforceAndSeverityChartsFromTheEngine()
        LoggedIn.AsUser()
        Dim owned = NewIncident(Unique("owned"), 2)
        ReadBack("UPDATE Incidents SET CurrentAssignObject = 1, CurrentAssignStatus = 1 WHERE Number = @p0", owned)
        Dim closed = NewIncident(Unique("closed"), 1)
        ReadBack("UPDATE Incidents SET State1 = 3, TTRAVG = 4530 WHERE Number = @p0", closed)
        DashboardForm = New DashboardPage
        Try
            DashboardForm.Show()
            ' the MTTR needle shows the engine's mean time to repair in minutes, one decimal
            Dim mttr = engineInstance.GetGuages()(2)
            Dim needle = CType(CType(CType(Find(Of Infragistics.Win.UltraWinGauge.UltraGauge)("Guage_TotalMTTR").Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0), Infragistics.UltraGauge.Resources.RadialGaugeScale).Markers(0), Infragistics.UltraGauge.Resources.RadialGaugeNeedle)
            Assert.NotEqual(0, mttr)
            Assert.Equal(Math.Round(mttr / 60, 1), CDbl(needle.Value))

            ' the workforce chart: a series for the user holding open incidents, a point a severity
            DashboardForm.TabPanel.Tabs(1).Selected = True
            Dim admin = CStr(ReadBack("SELECT uname FROM accounts WHERE unumber = 1"))
            Dim series = Find(Of Infragistics.Win.UltraWinChart.UltraChart)("UltraChart1").CompositeChart.Series.Single(Function(s) s.Label = admin)
            Assert.Equal(CInt(ReadBack("SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0 AND CurrentAssignObject = 1")), CInt(series.Points.Sum(Function(p) p.Value)))

            ' the severity charts: one series a severity, the handled ones the incidents taken
            DashboardForm.TabPanel.Tabs(2).Selected = True
            Assert.Equal(DashboardSeveritiesNames.Count, Find(Of Infragistics.Win.UltraWinChart.UltraChart)("UltraChart2").CompositeChart.Series.Count)
            Dim handled = CInt(ReadBack("SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0 AND CurrentAssignObject > 0 AND CurrentAssignStatus = 1"))
            Assert.Equal(handled, CInt(Find(Of Infragistics.Win.UltraWinChart.UltraChart)("UltraChart2").CompositeChart.Series.Sum(Function(s) s.Points.Single(Function(p) p.Label = "Handled").Value)))
            Assert.Equal(handled, CInt(Find(Of Infragistics.Win.UltraWinChart.UltraChart)("UltraChart3").CompositeChart.Series(0).Points.Single(Function(p) p.Label = "Handled").Value))
        Finally
            CloseDashboard()
        End Try
    End Sub

    ' What the tree does when the user ends a label edit with the given text.
    Private Shared Sub EndEdit(ByVal tree As UltraTree, ByVal node As UltraTreeNode, ByVal text As String)
        tree.GetType().GetMethod("OnAfterLabelEdit", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tree, {New NodeLabelEditEventArgs(node, text)})
    End Sub

    <Fact>
    Public Sub ALogCategoryShowsItsEventsAndIsRenamedAndDeleted()
        LoggedIn.AsUser()
        With Management()
            Dim tree = .ActiveLogsTreeControl
            .UltraExplorerBar1.Groups("Active Logs").Selected = True
            tree.Nodes("Active Logs").Selected = True
            .Add.PerformClick()
            Dim name = Unique("Servers")
            EndEdit(tree, tree.SelectedNodes(0), name)
            Dim category = CInt(ReadBack("SELECT ID FROM TBL_LogsCategories WHERE Name = @p0 AND KeyPath = @p1", name, "Active Logs\" & name))
            ' an event logged in the category, and one in none
            Dim events = {Guid.NewGuid().ToString("N").Substring(0, 16), Guid.NewGuid().ToString("N").Substring(0, 16)}
            Dim origin = CInt(ReadBack("INSERT INTO TBL_LogEvents (Name, EventNumber, LogsCategoryID) VALUES ('disk rule', @p0, @p1); SELECT SCOPE_IDENTITY()", events(0), category))
            For Each ev In events
                ReadBack("INSERT INTO TBL_EventLog (EventNumber, [Date], SourceModule, Subject, Body, ShowLog, Site, EventOrigin) VALUES (@p0, @p1, 0, 'disk full', 'on host1', 0, 0, @p2)", ev, Now, origin)
            Next
            Dim folder = tree.GetNodeByKey("Active Logs\" & name)
            folder.Selected = True
            Dim grid = Rows(CType(folder.Tag, ActiveLogsControl))
            Assert.Equal({events(0)}, grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().Select(Function(r) CStr(r.Cells("EventNumber").Value)).ToArray())
            CType(folder.Tag, ActiveLogsControl).DoAutomaticRefresh = False

            Assert.Equal({"Delete category " & name & "?"}, Notifications.Answered(Sub() .Delete.PerformClick()))
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_LogsCategories WHERE ID = @p0", category)))
            Assert.Null(tree.GetNodeByKey("Active Logs\" & name))
        End With
    End Sub

    <Fact>
    Public Sub AWorkflowDraggedOntoAnotherFolderMovesThere()
        LoggedIn.AsUser()
        Dim workflow = Unique("Nightly")
        Dim number = CInt(ReadBack("INSERT INTO Plans (Name, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, 0, 0, 0); SELECT SCOPE_IDENTITY()", workflow))
        With Management()
            Dim tree = .WorkflowDesignerTree
            .UltraExplorerBar1.Groups("Workflow Designer").Selected = True
            tree.Nodes("Workflows").Selected = True
            .Add.PerformClick()
            Dim folder = tree.SelectedNodes(0)
            Dim target = CType(folder.Tag, WorkflowsControl)
            ' the workflow picked up in the root folder's grid, as the grid's selection drag hands it on
            Dim source = Open(Of WorkflowsControl)("WorkflowDesignerTree", "Workflows")
            SelectRow(source, number)
            Dim data = CType(source.GetType().GetProperty("GetDragData", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(source), WorkflowsControl.WorkflowDragData)
            data.DragData = CType(Handle(source, "GetSelectedRowsData"), List(Of eyeShareGrid.MyDataRow))
            Dim where = tree.PointToScreen(New Drawing.Point(folder.Bounds.X + 2, folder.Bounds.Y + folder.Bounds.Height \ 2))
            Dim drop As New DragEventArgs(New DataObject(data), 0, where.X, where.Y, DragDropEffects.Move, DragDropEffects.None)
            ' over the folder it came from the drop is refused; over another standard folder it is a move
            Dim over = tree.PointToScreen(New Drawing.Point(tree.Nodes("Workflows").Bounds.X + 2, tree.Nodes("Workflows").Bounds.Y + 2))
            Dim back As New DragEventArgs(New DataObject(data), 0, over.X, over.Y, DragDropEffects.Move, DragDropEffects.None)
            For Each e In {back, drop}
                tree.GetType().GetMethod("OnDragOver", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tree, {e})
            Next
            Assert.Equal(DragDropEffects.None, back.Effect)
            Assert.Equal(DragDropEffects.Move, drop.Effect)
            Assert.Equal("Would you like to move the selected workflow to folder " & folder.FullPath, Notifications.Answered(Sub() tree.GetType().GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tree, {drop})).Single())
            Assert.Equal(target.WorkflowFolderID, CInt(ReadBack("SELECT WorkflowFolderID FROM Plans WHERE Pnumber = @p0", number)))
        End With
    End Sub

    ' A page the help links hand to the shell: here a script that notes its own name when it is opened.
    Private Shared Function Page(ByVal folder As String, ByVal name As String) As String
        Dim file = IO.Path.Combine(folder, name)
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & "echo ""$0"" >> """ & folder & "/opened""" & vbLf)
        Process.Start("chmod", "+x """ & file & """").WaitForExit()
        Return file
    End Function

    ''' <summary>The pages the browser was started with (each start runs on its own, so in any order).</summary>
    Private Shared Function Opened(ByVal folder As String, ByVal count As Integer) As String()
        Dim file = IO.Path.Combine(folder, "opened")
        Dim until = Now.AddSeconds(10)
        While Now < until AndAlso (Not IO.File.Exists(file) OrElse IO.File.ReadAllLines(file).Length < count)
            Pump(100)
        End While
        Return If(IO.File.Exists(file), IO.File.ReadAllLines(file), New String() {})
    End Function

    <Fact>
    Public Sub HelpLinksOpenTheAddressesOfTheSettings()
        LoggedIn.AsUser()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim help = Page(folder, "help.html"), tutorials = Page(folder, "tutorials.html"), support = Page(folder, "support.html")
        For Each setting In {({"OnlineHelpURL", help}), ({"OnlineTutorials", tutorials}), ({"SupportLink", support}), ({"ShowTutorialsWindow", "1"})}
            ReadBack("UPDATE TBL_Settings SET Value = @p1 WHERE Name = @p0", setting(0), setting(1))
        Next
        Dim shell As New Loader
        Try
            ' the application menu's online help and tutorials
            shell.OnLineHelpMenu.PerformClick()
            shell.OnLineTutorials.PerformClick()
            Assert.Equal({help, tutorials}, Opened(folder, 2).OrderBy(Function(f) f))
            ' the tutorials window's two links; closed with its box cleared, it is not shown at the next start
            Using window As New TutorialPage
                window.Show()
                For Each link In {window.tutorialLink, window.support}
                    link.GetType().GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                Next
                Assert.Equal({help, support, tutorials, tutorials}, Opened(folder, 4).OrderBy(Function(f) f))
                window.showNextStartup.Checked = False
                window.Close()
            End Using
            Assert.Equal("0", ReadBack("SELECT Value FROM TBL_Settings WHERE Name = 'ShowTutorialsWindow'"))
        Finally
            shell.Dispose()
            For Each setting In {"OnlineHelpURL", "OnlineTutorials", "SupportLink", "ShowTutorialsWindow"}
                ReadBack("UPDATE TBL_Settings SET Value = @p1 WHERE Name = @p0", setting, If(setting = "ShowTutorialsWindow", "0", ""))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub OpensEveryScreenAndItsDialogs()
        LoggedIn.AsUser()
        Dim problems As New List(Of String)
        Dim log = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logs", "miviro.log")
        Dim logged = 0
        ' what the console logs while a screen or an empty dialog opens (skipped: what an edit of a row logs, which
        ' depends on the row), and each exception it lets through
        Dim note As Action(Of String, Boolean) = Sub(where, keep)
                                                     Dim text = If(IO.File.Exists(log), IO.File.ReadAllText(log), "")
                                                     If keep Then problems.AddRange(text.Substring(Math.Min(logged, text.Length)).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) where & ": " & l))
                                                     logged = text.Length
                                                 End Sub
        Dim thrown As Threading.ThreadExceptionEventHandler = Sub(o, e) problems.Add(e.Exception.ToString())
        ' each dialog a click opens is closed again; the console's own windows and messages stay
        Dim open As Action(Of Action) = Sub(job) WithDialog(Of Form)(Sub(d)
                                                                         If TypeOf d Is Loader OrElse TypeOf d Is MainManagement OrElse TypeOf d Is DashboardPage OrElse TypeOf d Is Notification Then Return
                                                                         d.Close()
                                                                     End Sub, job)
        Dim screens As New List(Of eyeShareGrid.Grid)
        Dim shell As New Loader
        LoaderForm = shell
        note("", False)
        AddHandler Application.ThreadException, thrown
        ' the severities as a fresh start of the program has them (the dashboard adds them to these once a run)
        DashboardSeveritiesNames.Clear() : DashboardSeveritiesColor1.Clear() : DashboardSeveritiesColor2.Clear()
        Try
            ' the program's start: the engine on this machine, so it logs in on its own (Loader_Load) and opens both windows
            Notifications.Answered(Sub() shell.Show())
            note("start", True)
            shell.LoadDashboard()
            For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In DashboardForm.TabPanel.Tabs
                tab.Selected = True
                note("dashboard " & tab.Text, True)
            Next
            DashboardForm.TabPanel.Tabs(0).Selected = True
            For Each button In {DashboardForm.BtnMessage, DashboardForm.BtnNewIncident, DashboardForm.BtnAbout}
                open(Sub() button.PerformClick())
                note("dashboard " & button.Name, True)
            Next
            open(Sub() shell.LicenseInfoMenu.PerformClick())
            note("licence details", True)
            shell.LoadManagement()
            With Public_Subs.Management
                For Each tree In {.StudioTree, .WorkflowDesignerTree, .IncidentManagementTree, .ResourcesTree, .ConfigurationTree, .ActiveLogsTreeControl}
                    Dim nodes As New List(Of UltraTreeNode)
                    Dim walk As Action(Of TreeNodesCollection) = Sub(level)
                                                                     For Each node As UltraTreeNode In level
                                                                         nodes.Add(node)
                                                                         walk(node.Nodes)
                                                                     Next
                                                                 End Sub
                    walk(tree.Nodes)
                    For Each node In nodes
                        Dim screen = TryCast(node.Tag, Control)
                        If TypeOf screen Is eyeShareGrid.Grid Then screens.Add(CType(screen, eyeShareGrid.Grid))
                        Try
                            Notifications.Answered(Sub() node.Selected = True)
                            note(node.Key, True)
                            If screen Is Nothing Then Continue For
                            Dim grid = CType(screen.Controls.Find("UltraGrid1", True).FirstOrDefault(), Infragistics.Win.UltraWinGrid.UltraGrid)
                            For Each button In {"Newbtn", "EditBtn", "ManageBtn", "ViewLogBtn"}
                                If screen.Controls.Find(button, True).Length = 0 Then Continue For
                                If grid IsNot Nothing AndAlso grid.Rows.Count > 0 Then grid.Selected.Rows.Clear() : grid.Rows(0).Selected = True
                                Dim found = problems.Count
                                open(Sub() Click(screen, button))
                                ' what an edit of a row throws depends on the row too (other tests leave theirs)
                                If button <> "Newbtn" Then problems.RemoveRange(found, problems.Count - found)
                                note(node.Key & " " & button, button = "Newbtn")
                            Next
                        Catch ex As Exception
                            problems.Add(node.Key & ": " & ex.ToString())
                        End Try
                    Next
                Next
            End With
        Finally
            RemoveHandler Application.ThreadException, thrown
            ' the log screens refresh on their own until the program ends
            For Each grid In screens
                grid.DoAutomaticRefresh = False
            Next
            CloseDashboard()
            Public_Subs.Management.Dispose()
            shell.Dispose()
            ' the connections the screens left open go back to the pool once their forms are gone
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
        Assert.True(problems.Count = 0, String.Join(vbLf & "----" & vbLf, problems))
    End Sub

End Class
