Imports Xunit

' Workflows (workflow tools): the workflows grid of the root folder. The engine (its stand-in) refuses every licence,
' so the designer's toolbox, a copy's and an import's licence checks refuse, as the console tells the user; run, export and
' delete (with 055's check for workflows that call the one deleted) need no licence.
Public Class WorkflowsTests

    Private Shared Function NewWorkflow(ByVal name As String, Optional ByVal calls As Integer = 0) As Integer
        Dim xoml = "<SequentialWorkflowActivity xmlns:ns0=""clr-namespace:ActivityLibrary;Assembly=ActivityLibrary"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/workflow"">" &
                   If(calls = 0, "", "<ns0:RunWorkflow WorkflowID=""" & calls & """ />") & "</SequentialWorkflowActivity>"
        Return CInt(ReadBack("INSERT INTO Plans (Name, Xoml, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, @p1, 0, 0, 0); SELECT SCOPE_IDENTITY()", name, xoml))
    End Function

    Private Shared Function Descendants(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(Descendants(c))
        Next
        Return all
    End Function

    <Fact>
    Public Sub AWorkflowRunsIsExportedAndIsDeletedUnlessAnotherCallsIt()
        LoggedIn.AsUser()
        Dim called = NewWorkflow(Unique("wf")), free = NewWorkflow(Unique("wf"))
        Dim caller = NewWorkflow(Unique("wf"), called)
        Dim screen = Open(Of WorkflowsControl)("WorkflowDesignerTree", "Workflows")

        ReloadAndSelect(screen, free)
        Handle(screen, "HandleRunScheduler")
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM engine_workflow_runs WHERE WorkflowNumber = @p0", free)))
        For Each shown In Application.OpenForms.OfType(Of LogDetails)().ToList()
            shown.Close()
        Next

        ' Export to XML: the save dialog offers the workflow's name; given a path, the file holds the workflow's XOML.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Unique("export").Replace(" ", "") & ".xml")
        ReloadAndSelect(screen, free)
        Dim suggested = CStr(ReadBack("SELECT Name FROM Plans WHERE Pnumber = @p0", free))
        Dim exported = WithDialog(Of Form)(Sub(d)
                                              If Not d.GetType().Name.Contains("Dialog") Then Return
                                              Dim all = Descendants(d)
                                              all.OfType(Of ComboBox)().First(Function(c) c.Text = suggested).Text = file
                                              all.OfType(Of Button)().First(Function(b) b.Text.Contains("Save")).PerformClick()
                                          End Sub, Sub() Handle(screen, "HandleExport"))
        Assert.Equal({"Workflow exported successfully"}, exported)
        Assert.Equal(ReadBack("SELECT Xoml FROM Plans WHERE Pnumber = @p0", free), IO.File.ReadAllText(file))
        IO.File.Delete(file)

        ReloadAndSelect(screen, called, free)
        WithDialog(Of DeleteList)(Sub(d) d.OKBtn.PerformClick(), Sub() Click(screen, "DeleteBtn"))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Plans WHERE Pnumber = @p0", free)))
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Plans WHERE Pnumber = @p0", called)))
        ReadBack("DELETE FROM Plans WHERE Pnumber IN (@p0, @p1)", called, caller)
    End Sub

    <Fact>
    Public Sub TheLicenceRefusesANewWorkflowACopyAndAnImport()
        LoggedIn.AsUser()
        Dim name = Unique("wf")
        Dim workflow = NewWorkflow(name)
        Dim screen = Open(Of WorkflowsControl)("WorkflowDesignerTree", "Workflows")
        Dim count = CInt(ReadBack("SELECT COUNT(*) FROM Plans"))

        Assert.Equal({"This operation exceeds your license"}, Notifications.Answered(Sub() Click(screen, "Newbtn")))
        ReloadAndSelect(screen, workflow)
        Assert.Equal({"This operation exceeds your license"}, Notifications.Answered(Sub() Click(screen, "CopyBtn")))

        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), name & ".xml")
        IO.File.WriteAllText(file, CStr(ReadBack("SELECT Xoml FROM Plans WHERE Pnumber = @p0", workflow)))
        Dim shown = WithDialog(Of ImportWorkflows)(Sub(d)
                                                       For Each path In {"", file & ".missing", file}
                                                           d.TextBox1.Text = path
                                                           d.UltraButton1.PerformClick()
                                                       Next
                                                       d.UltraButton2.PerformClick()
                                                   End Sub, Sub() Handle(screen, "HandleImport"))
        Assert.Equal({"Workflow is missing", "File not found", "This operation exceeds your license"}, shown)
        Assert.Equal(count, CInt(ReadBack("SELECT COUNT(*) FROM Plans")))
        IO.File.Delete(file)
    End Sub

End Class
