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
            EndEdit(tree, folder, name)
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_WorkflowFolders WHERE KeyPath = @p0", oldPath)))
            Assert.Equal(name, ReadBack("SELECT Name FROM TBL_WorkflowFolders WHERE KeyPath = @p0", "Workflows\" & name))
            ' a name with a backslash is refused
            Dim renamed = tree.GetNodeByKey("Workflows\" & name)
            Assert.Equal({"Name contains restricted characters"}, Notifications.Answered(Sub() EndEdit(tree, renamed, "a\b")))

            renamed.Selected = True
            Assert.Equal({"Delete folder " & name & "?"}, Notifications.Answered(Sub() .Delete.PerformClick()))
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_WorkflowFolders WHERE Name = @p0", name)))
        End With
    End Sub

End Class
