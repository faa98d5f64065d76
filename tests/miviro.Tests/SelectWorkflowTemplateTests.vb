Imports Xunit

' Workflows, "New From Template": the templates dialog lists the Best Practices folder's templates with their
' icons (ImageList1) and descriptions; OK is offered once one template is chosen, and the chosen template's toolbox
' is then asked of the engine, whose stand-in refuses every licence.
Public Class SelectWorkflowTemplateTests

    <Fact>
    Public Sub ATemplateOfBestPracticesIsChosenAndTheLicenceRefusesItsToolbox()
        LoggedIn.AsUser()
        Dim name = Unique("template")
        Dim template = CInt(ReadBack("INSERT INTO Plans (Name, Description, Xoml, XomlStatus, WorkflowType, WorkflowFolderID) " &
                                     "SELECT @p0, 'a best practice', '<SequentialWorkflowActivity />', 0, 0, ID FROM TBL_WorkflowFolders WHERE KeyPath = 'Workflows\Best Practices'; SELECT SCOPE_IDENTITY()", name))
        Dim screen = Open(Of WorkflowsControl)("WorkflowDesignerTree", "Workflows")

        Dim listed As String = Nothing, offered As Boolean = True, asked As Integer
        Dim shown = WithDialog(Of SelectWorkflowTemplate)(Sub(d)
                                                               Dim item = d.UltraListView1.Items(CStr(template))
                                                               listed = item.Text & ": " & CStr(item.SubItems("Description").Value)
                                                               offered = d.OKBtn.Enabled
                                                               item.Selected = True
                                                               Press(d, "OKBtn")
                                                               asked = d.TemplateNumber
                                                           End Sub, Sub() Handle(screen, "HandleAddFromTemplate"))
        Assert.Equal(name & ": a best practice", listed)
        Assert.False(offered)
        ' the toolbox is asked for the template picked with OK
        Assert.Equal(template, asked)
        Assert.Equal({"This operation exceeds your license"}, shown)
        ReadBack("DELETE FROM Plans WHERE Pnumber = @p0", template)
    End Sub

End Class
