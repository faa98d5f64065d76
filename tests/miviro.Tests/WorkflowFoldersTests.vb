Imports System.Reflection
Imports Infragistics.Win.UltraWinTree
Imports Xunit

' The folders of the management window's workflow tree (MainManagement: Add, Rename, Delete on TBL_WorkflowFolders).
Public Class WorkflowFoldersTests

    ' What the tree does when the user ends a label edit with the given text.
    Private Shared Sub EndEdit(ByVal tree As UltraTree, ByVal node As UltraTreeNode, ByVal text As String)
        tree.GetType().GetMethod("OnAfterLabelEdit", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tree, {New NodeLabelEditEventArgs(node, text)})
    End Sub

    <Fact>
    Public Sub AddsRenamesAndDeletesAFolderButNotTheRoot()
        LoggedIn.AsUser()
        ' a window of its own: in another test's window the root may be selected already, and selecting it again does not
        ' set the menu
        If Public_Subs.Management IsNot Nothing Then Public_Subs.Management.Dispose()
        Public_Subs.Management = New MainManagement
        Notifications.Answered(Sub() Public_Subs.Management.Show())
        With Public_Subs.Management
            Dim tree = .WorkflowDesignerTree
            .UltraExplorerBar1.Groups("Workflow Designer").Selected = True
            Dim root = tree.Nodes("Workflows")
            root.Selected = True
            ' the menu item is off on the root, and its handler leaves the root's name alone too
            Assert.False(.Rename.Enabled)
            Handle(Public_Subs.Management, "Rename_Click")
            Assert.False(tree.LabelEdit)

            .Add.PerformClick()
            Dim folder = tree.SelectedNodes(0)
            Assert.True(folder.IsEditing)
            Dim name = "Reports " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM TBL_WorkflowFolders WHERE KeyPath = @p0", folder.FullPath)))
            Dim oldPath = folder.FullPath
            ' a subfolder moves with its folder's new name
            .Add.PerformClick()
            Dim child = tree.SelectedNodes(0)
            EndEdit(tree, child, "Sub_")
            Dim subFolder = CInt(ReadBack("SELECT ID FROM TBL_WorkflowFolders WHERE KeyPath = @p0", child.FullPath))
            EndEdit(tree, folder, name)
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_WorkflowFolders WHERE KeyPath = @p0", oldPath)))
            Assert.Equal(name, ReadBack("SELECT Name FROM TBL_WorkflowFolders WHERE KeyPath = @p0", "Workflows\" & name))
            Assert.Equal("Workflows\" & name & "\Sub_", ReadBack("SELECT KeyPath FROM TBL_WorkflowFolders WHERE ID = @p0", subFolder))
            ' a name with a backslash is refused
            Dim renamed = tree.GetNodeByKey("Workflows\" & name)
            Assert.Equal({"Name contains restricted characters"}, Notifications.Answered(Sub() EndEdit(tree, renamed, "a\b")))

            ' a workflow in the subfolder keeps the folder; the delete takes no folder whose path only matches as a pattern
            Dim plan = CInt(ReadBack("INSERT INTO Plans (Name, Xoml, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, '<SequentialWorkflowActivity xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/workflow"" />', 0, 0, @p1); SELECT SCOPE_IDENTITY()", Unique("wf"), subFolder))
            renamed.Selected = True
            Assert.Equal({"This folder contains workflows and therefore cannot be deleted"}, Notifications.Answered(Sub() .Delete.PerformClick()))
            ReadBack("DELETE FROM Plans WHERE Pnumber = @p0", plan)
            Dim other = CInt(ReadBack("INSERT INTO TBL_WorkflowFolders (Name, KeyPath) VALUES ('SubX', @p0); SELECT SCOPE_IDENTITY()", "Workflows\" & name & "\SubX"))
            renamed.Selected = True
            Assert.Equal({"Delete folder " & name & "?"}, Notifications.Answered(Sub() .Delete.PerformClick()))
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_WorkflowFolders WHERE Name = @p0", name)))
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_WorkflowFolders WHERE ID = @p0", subFolder)))
            Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM TBL_WorkflowFolders WHERE ID = @p0", other)))
            ReadBack("DELETE FROM TBL_WorkflowFolders WHERE ID = @p0", other)
        End With
    End Sub

End Class
