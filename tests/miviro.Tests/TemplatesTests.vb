Imports Xunit

' Message Templates (workflow tools): the templates grid, its Templates dialog, and delete, which keeps a template
' that a saved workflow sends (055's check for templates).
Public Class TemplatesTests

    ' The dialog's boxes in the order of its columns: name, description, subject, e-mail, SMS, voice.
    Private Shared Function Box(ByVal d As Templates, ByVal index As Integer) As TextBox
        Return d.Controls.OfType(Of TextBox)().ElementAt(index)
    End Function

    <Fact>
    Public Sub ATemplateIsAddedEditedAndDeletedUnlessAWorkflowSendsIt()
        LoggedIn.AsUser()
        Dim name = Unique("tpl"), used = Unique("tpl")
        Dim screen = Open(Of TemplatesControl)("WorkflowDesignerTree", "Message Templates")
        For Each added In {name, used}
            WithDialog(Of Templates)(Sub(d)
                                         Box(d, 0).Text = added
                                         Box(d, 2).Text = "Down: {0}"
                                         d.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                     End Sub, Sub() Click(screen, "Newbtn"))
        Next
        Dim number = CInt(ReadBack("SELECT Tnumber FROM Templates WHERE Tname = @p0", name))
        Dim usedNumber = CInt(ReadBack("SELECT Tnumber FROM Templates WHERE Tname = @p0", used))
        Assert.Equal("Down: {0}", ReadBack("SELECT TemplSubjectDown FROM Templates WHERE Tnumber = @p0", number))

        ReloadAndSelect(screen, number)
        WithDialog(Of Templates)(Sub(d)
                                     Assert.Equal(name, Box(d, 0).Text)
                                     Box(d, 4).Text = "sms"
                                     d.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                 End Sub, Sub() Click(screen, "EditBtn"))
        Assert.Equal("sms", ReadBack("SELECT TemplSMSDown FROM Templates WHERE Tnumber = @p0", number))

        Dim workflow = CInt(ReadBack("INSERT INTO Plans (Name, Xoml, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, @p1, 0, 0, 0); SELECT SCOPE_IDENTITY()", Unique("wf"),
            "<SequentialWorkflowActivity xmlns:ns0=""clr-namespace:ActivityLibrary;Assembly=ActivityLibrary"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/workflow""><ns0:Email MessageType=""Template"" TemplateNumber=""" & usedNumber & """ /></SequentialWorkflowActivity>"))
        Try
            ReloadAndSelect(screen, number, usedNumber)
            WithDialog(Of DeleteList)(Sub(d) d.OKBtn.PerformClick(), Sub() Click(screen, "DeleteBtn"))
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM Templates WHERE Tnumber = @p0", number)))
            Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM Templates WHERE Tnumber = @p0", usedNumber)))
        Finally
            ReadBack("DELETE FROM Plans WHERE Pnumber = @p0", workflow)
        End Try
    End Sub

End Class
