' Lets the user browse a tree of workflow folders and pick one stored workflow template, reporting
' its markup and number to the caller. The folder structure comes from the UltraTree passed to the
' constructor. The templates in each folder are read from the Plans table through
' DashboardDataProvider. Each list item carries a FolderListItem tag that marks it as a folder
' (ObjectType 1) or a plan (ObjectType 0), and the click, double-click and OK handlers branch on
' that tag. A successful pick fills SelecetedTemplate and TemplateNumber, then closes the dialog
' with DialogResult.OK.
Imports eyeShareDAL

Public Class SelectWorkflowTemplate
    ''' <summary>
    ''' Holds the caller's tree; every folder lookup goes through its node keys and is never copied
    ''' into local data.
    ''' </summary>
    Dim _WorkflowTree As Infragistics.Win.UltraWinTree.UltraTree
    ''' <summary>
    ''' Filled from the chosen Plan's Xoml only on a successful pick, so callers should read it only
    ''' after DialogResult.OK.
    ''' </summary>
    Public SelecetedTemplate As String
    Public TemplateNumber As Integer
    ''' <summary>
    ''' Builds the list's columns and appearances before loading anything, because DeepInFolder
    ''' relies on the "folder" appearance and the "Description" sub-item column already existing.
    ''' </summary>
    Public Sub New(ByVal WorkflowTree As Infragistics.Win.UltraWinTree.UltraTree)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        UltraListView1.MainColumn.DataType = GetType(System.String)
        UltraListView1.MainColumn.Text = "Name"
        UltraListView1.MainColumn.Width = 300
        Dim folderappearance As Infragistics.Win.Appearance
        ' Named appearances are registered once here and shared by reference by every item added
        ' later.
        folderappearance = UltraListView1.Appearances.Add("folder")
        folderappearance.Image = ImageList1.Images(1)
        Dim WorkflowAppearance As Infragistics.Win.Appearance
        WorkflowAppearance = UltraListView1.Appearances.Add("Workflow")
        WorkflowAppearance.Image = ImageList1.Images(0)
        UltraListView1.ItemSettings.ActiveAppearance.BackColor = Color.GhostWhite
        UltraListView1.ItemSettings.ActiveAppearance.BackColor2 = Color.LightGray
        UltraListView1.ItemSettings.ActiveAppearance.ForeColor = Color.Black
        UltraListView1.ItemSettings.ActiveAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraListView1.ItemSettings.HotTrackingAppearance.BackColor = Color.Orange
        UltraListView1.ItemSettings.HotTrackingAppearance.BackColor2 = Color.White
        UltraListView1.ItemSettings.HotTrackingAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraListView1.ItemSettings.HotTrackingAppearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.False
        UltraListView1.ItemSettings.HotTrackingAppearance.ForeColor = Color.Black
        Dim DescriptionColumn As Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn = Nothing
        UltraListView1.ViewSettingsDetails.SubItemColumnsVisibleByDefault = True
        UltraListView1.ViewSettingsTiles.SubItemsVisibleByDefault = True
        UltraListView1.ItemSettings.SubItemsVisibleInToolTipByDefault = True
        UltraListView1.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.Default
        ' OK stays disabled until the selection handler sees exactly one plan selected.
        Me.OKBtn.Enabled = False
        DescriptionColumn = UltraListView1.SubItemColumns.Add("Description")
        DescriptionColumn.DataType = GetType(System.String)
        ' Splits the list width between the two columns; for an 800-pixel list, Description gets
        ' 500 after the 300-pixel Name column.
        DescriptionColumn.Width = UltraListView1.Width - 300 'Width of the item 
        UltraListView1.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Thumbnails

        _WorkflowTree = WorkflowTree
        Me.FolderTxt.Enabled = False
        Me.FolderTxt.Appearance.BackColorDisabled = Color.White
        Me.FolderTxt.Appearance.ForeColorDisabled = Color.Black

        UltraListView1.ViewSettingsDetails.ColumnHeaderAppearance.BackColor = Color.Silver
        UltraListView1.ViewSettingsDetails.ColumnHeaderAppearance.BackColor2 = Color.DimGray
        UltraListView1.ViewSettingsDetails.ColumnHeaderAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraListView1.ViewSettingsDetails.FullRowSelect = True
        ' Opens at the node keyed "Workflows\Best Practices"; GetNodeByKey returns Nothing for a
        ' missing key, and the next line would then fail.
        Me.DeepInFolder("Workflows\Best Practices")
        UltraListView1.Focus()

    End Sub

    ''' <summary>
    ''' Adds the child folders of the node keyed Path, then the plans stored under that folder. It
    ''' does not clear the list first, so callers clear it, and the constructor starts with an empty
    ''' list.
    ''' </summary>
    Public Sub DeepInFolder(ByVal Path As String)
        Dim TemplateitemNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim ListViewItem As Infragistics.Win.UltraWinListView.UltraListViewItem
        Dim FolderItem As FolderListItem
        TemplateitemNode = _WorkflowTree.GetNodeByKey(Path)
        ' The displayed text is the node's FullPath, which DeepOutFolder later turns back into a
        ' key by prefixing "Workflows\".
        FolderTxt.Text = TemplateitemNode.FullPath

        For Each NodeIterator As Infragistics.Win.UltraWinTree.UltraTreeNode In TemplateitemNode.Nodes
            ' Folder items use the node key as the item key, so the key needed to descend is also
            ' kept in ObjectPath.
            ListViewItem = UltraListView1.Items.Add(NodeIterator.Key, NodeIterator.Text)
            FolderItem = New FolderListItem
            FolderItem.ObjectName = NodeIterator.Text
            FolderItem.ObjectPath = NodeIterator.Key
            FolderItem.ObjectType = 1
            FolderItem.ObjectRecord = 0
            ListViewItem.Tag = FolderItem
            ListViewItem.Appearance = UltraListView1.Appearances("folder")
        Next
        ' WorkflowFoldersBack turns the tree path into the integer folder ID that Plans rows are
        ' filtered on.
        Me.LoadWorkflowsTemplates(WorkflowFoldersBack(Path))

    End Sub

    ''' <summary>
    ''' Takes a displayed FullPath and shows the contents of its parent folder. It assumes the node
    ''' key equals "Workflows\" plus that path, and that the node has a parent.
    ''' </summary>
    Public Sub DeepOutFolder(ByVal Path As String)
        Dim TemplateitemNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim ListViewItem As Infragistics.Win.UltraWinListView.UltraListViewItem
        Dim FolderItem As FolderListItem
        TemplateitemNode = _WorkflowTree.GetNodeByKey("Workflows\" & Path)
        FolderTxt.Text = TemplateitemNode.Parent.FullPath

        For Each NodeIterator As Infragistics.Win.UltraWinTree.UltraTreeNode In TemplateitemNode.Parent.Nodes
            ListViewItem = UltraListView1.Items.Add(NodeIterator.Key, NodeIterator.Text)
            FolderItem = New FolderListItem
            FolderItem.ObjectName = NodeIterator.Text
            FolderItem.ObjectPath = NodeIterator.Key
            FolderItem.ObjectType = 1
            FolderItem.ObjectRecord = 0
            ListViewItem.Tag = FolderItem
            ListViewItem.Appearance = UltraListView1.Appearances("folder")
        Next
        Me.LoadWorkflowsTemplates(WorkflowFoldersBack("Workflows\" & TemplateitemNode.Parent.FullPath))

    End Sub

    ''' <summary>
    ''' The LINQ query is deferred, so both Count and the loop run it against the database. Both
    ''' must therefore stay inside the Using block before the context is disposed.
    ''' </summary>
    Public Sub LoadWorkflowsTemplates(ByVal FolderKey As Integer)
        Dim WorkflowBestPractices As IEnumerable(Of Plan)
        Dim ListViewItem As Infragistics.Win.UltraWinListView.UltraListViewItem
        Dim FolderItem As FolderListItem
        Using dc = DashboardDataProvider.GetDashBoardData
            WorkflowBestPractices = From Itemtosearch As Plan In dc.Plans Where Itemtosearch.WorkflowFolderID = FolderKey

            If WorkflowBestPractices.Count > 0 Then
                For Each Iterate As Plan In WorkflowBestPractices
                    ' Plan items are keyed by their number as text, so plan 42 gets key "42", and
                    ' the number is kept in ObjectRecord for the later lookup.
                    ListViewItem = UltraListView1.Items.Add(CStr(Iterate.Pnumber), Iterate.Name)
                    FolderItem = New FolderListItem
                    FolderItem.ObjectName = Iterate.Name
                    FolderItem.ObjectType = 0
                    FolderItem.ObjectRecord = Iterate.Pnumber
                    ListViewItem.Tag = FolderItem
                    ListViewItem.Appearance = UltraListView1.Appearances("workflow")
                    ListViewItem.SubItems("Description").Value = Iterate.Description
                Next
            End If
        End Using

    End Sub
    Private Sub UltraListView1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinListView.ItemSelectionChangedEventArgs) Handles UltraListView1.ItemSelectionChanged
        ' Only a single selected plan enables OK; a folder, several items or none keep it
        ' disabled. OKBtn_Click relies on this.
        If e.SelectedItems.Count = 1 Then
            Dim GridRowObject As FolderListItem = CType(e.SelectedItems(0).Tag, FolderListItem)
            If GridRowObject.ObjectType = 1 Then
                Me.OKBtn.Enabled = False
            Else
                Me.OKBtn.Enabled = True
            End If
        Else
            Me.OKBtn.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Double-clicking a folder descends into it. Double-clicking a plan selects it immediately,
    ''' the same way OK does.
    ''' </summary>
    Private Sub UltraListView1_ItemDoubleClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinListView.ItemDoubleClickEventArgs) Handles UltraListView1.ItemDoubleClick
        Dim GridRowObject As FolderListItem = CType(e.Item.Tag, FolderListItem)
        If GridRowObject.ObjectType = 1 Then
            UltraListView1.Items.Clear()
            DeepInFolder(GridRowObject.ObjectPath)
        Else
            Using dc = eyeShareDAL.DashboardDataProvider.GetDashBoardData
                ' Single throws unless exactly one Plan has this number.
                Dim arow As Plan = (From Itemtosearch As Plan In dc.Plans Where Itemtosearch.Pnumber = GridRowObject.ObjectRecord).Single
                SelecetedTemplate = arow.Xoml
                TemplateNumber = arow.Pnumber
                ' DialogResult is set before Close so a ShowDialog caller sees OK and can read the
                ' two public fields.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End Using

        End If
        UltraListView1.Focus()
    End Sub
    ''' <summary>
    ''' Tag payload for list items: folders use ObjectPath (a tree key), plans use ObjectRecord
    ''' (Pnumber), and ObjectType tells which is meaningful.
    ''' </summary>
    Public Class FolderListItem
        Public ObjectType As Integer
        Public ObjectPath As String
        Public ObjectName As String
        Public ObjectRecord As Integer
    End Class

    Private Sub BackFolderBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackFolderBtn.Click
        UltraListView1.Items.Clear()
        ' Passes the displayed FullPath, which DeepOutFolder maps back to a tree key.
        DeepOutFolder(FolderTxt.Text)
        UltraListView1.Focus()
    End Sub

    Private Sub FolderTxt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FolderTxt.KeyPress
        ' Swallows every keystroke so the path box changes only when DeepInFolder or DeepOutFolder
        ' sets it.
        e.Handled = True
    End Sub

    Private Sub FolderTxt_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FolderTxt.ValueChanged
        ' Back is disabled only when the text is exactly "Best Practices"; any other path enables
        ' it.
        If FolderTxt.Text <> "Best Practices" Then
            Me.BackFolderBtn.Enabled = True
        Else
            Me.BackFolderBtn.Enabled = False
        End If
    End Sub

    Private Sub ViewTypeCB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewTypeCB.ValueChanged
        ' Text values not listed here leave the current view unchanged.
        Select Case ViewTypeCB.Text
            Case "Thumbnails"
                UltraListView1.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Thumbnails
            Case "List"
                UltraListView1.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
            Case "Details"
                UltraListView1.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
            Case "Tiles"
                UltraListView1.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Tiles
        End Select
        UltraListView1.Focus()
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        ' Closes without setting OK, so the template fields keep whatever they held before.
        Me.Close()
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        ' Reads the first selected item without checking; this works because OK is enabled only
        ' while exactly one plan is selected.
        Dim GridRowObject As FolderListItem = CType(Me.UltraListView1.SelectedItems(0).Tag, FolderListItem)
        Using dc = eyeShareDAL.DashboardDataProvider.GetDashBoardData
            Dim arow As Plan = (From Itemtosearch As Plan In dc.Plans Where Itemtosearch.Pnumber = GridRowObject.ObjectRecord).Single
            SelecetedTemplate = arow.Xoml
            TemplateNumber = arow.Pnumber
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End Using
    End Sub
End Class
