' Builds and runs a management window in which six tree views, one per explorer-bar group, act as
' a navigator for the panel on the right. At construction time, each tree node is created once
' with a grid-style control stored in its Tag. Selecting a node docks that same control into the
' right-hand panel and reloads its data. The Active Logs and Workflows branches mirror folder rows
' held in database tables, keyed by the node's full backslash path. Adding, renaming, deleting or
' moving those folders writes to the database, reloads the in-memory path/ID dictionaries and
' rebuilds the cloned side trees so that all of these stay in step.
Imports Infragistics.Win.UltraWinTree
Imports System.Data.SqlClient
Imports eyeShareGrid
Imports Microsoft.Win32

Public Class MainManagement
    ''' <summary>
    ''' Text and key of the node last selected in the Workflow Designer or Active Logs tree; only
    ''' those two AfterSelect handlers write these public fields.
    ''' </summary>
    Public CurrentNode As String = ""
    Public CurrentNodeKey As String = ""
    ''' <summary>
    ''' Scratch list of full paths that GetNodesKey fills recursively and Remove_Click reads; it is
    ''' shared state, so it must be cleared before each walk or keys from an earlier delete would
    ''' leak into the next one.
    ''' </summary>
    Private NodeKeyList As New List(Of String)
    ''' <summary>
    ''' The order of the steps below matters: connection strings first, then colours, then the
    ''' lookup dictionaries, then the trees that read those dictionaries, and finally the initial
    ''' selection.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Hands the shared connection string to three other libraries before any control is
        ' created, because the tree loaders below construct controls that may query the database.
        eyeShareDAL.DashboardDataProvider.ConnectionString = Public_Subs.connectionstring
        RuleEvaluator.RuleEvaluator.connectionString = Public_Subs.connectionstring
        ActivityLibraryUserControls.DAL.ConnectionString = Public_Subs.connectionstring


        NameLabel.Text = userfirstname + " " + userlastname
        NameLabel.ForeColor = Public_Subs.ManagementTextColor

        ' Attaches a creation filter to the explorer bar, so this step must happen before the bar
        ' draws its UI elements.
        UltraExplorerBar1.CreationFilter = New RemoveQuickCustomizeButtonCreationFilter


        LowerPanel.Appearance.BackColor = Public_Subs.ManagementButtomColor
        LowerPanel.Appearance.BackColor2 = Public_Subs.ManagementTopColor
        LowerPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        UltraGroupBox2.Appearance.BackColor = Public_Subs.ManagementTopColor
        UltraGroupBox2.Appearance.BackColor2 = Public_Subs.ManagementButtomColor
        UltraGroupBox2.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraLabel2.Appearance.ForeColor = Public_Subs.ManagementTextColor

        UltraGroupBox3.Appearance.BackColor = Public_Subs.ManagementTopColor
        UltraGroupBox3.Appearance.BackColor2 = Public_Subs.ManagementButtomColor
        UltraGroupBox3.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraLabel3.Appearance.ForeColor = Public_Subs.ManagementTextColor

        UltraGroupBox4.Appearance.BackColor = Public_Subs.ManagementTopColor
        UltraGroupBox4.Appearance.BackColor2 = Public_Subs.ManagementButtomColor
        UltraGroupBox4.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraLabel4.Appearance.ForeColor = Public_Subs.ManagementTextColor

        UltraGroupBox5.Appearance.BackColor = Public_Subs.ManagementTopColor
        UltraGroupBox5.Appearance.BackColor2 = Public_Subs.ManagementButtomColor
        UltraGroupBox5.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraLabel5.Appearance.ForeColor = Public_Subs.ManagementTextColor

        UltraGroupBox6.Appearance.BackColor = Public_Subs.ManagementTopColor
        UltraGroupBox6.Appearance.BackColor2 = Public_Subs.ManagementButtomColor
        UltraGroupBox6.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraLabel6.Appearance.ForeColor = Public_Subs.ManagementTextColor

        UltraGroupBox7.Appearance.BackColor = Public_Subs.ManagementTopColor
        UltraGroupBox7.Appearance.BackColor2 = Public_Subs.ManagementButtomColor
        UltraGroupBox7.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraLabel7.Appearance.ForeColor = Public_Subs.ManagementTextColor



        ' Group headers and the navigation overflow and splitter areas use the same top-to-bottom
        ' gradient as the group boxes above, so the theme colours set in Public_Subs drive the
        ' whole window.
        UltraExplorerBar1.GroupSettings.AppearancesLarge.HeaderAppearance.BackColor = Public_Subs.ManagementTopColor
        UltraExplorerBar1.GroupSettings.AppearancesLarge.HeaderAppearance.BackColor2 = Public_Subs.ManagementButtomColor
        UltraExplorerBar1.GroupSettings.AppearancesLarge.HeaderAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraExplorerBar1.GroupSettings.AppearancesLarge.HeaderAppearance.ForeColor = Public_Subs.ManagementTextColor


        UltraExplorerBar1.NavigationOverflowButtonAreaAppearance.BackColor = Public_Subs.ManagementTopColor
        UltraExplorerBar1.NavigationOverflowButtonAreaAppearance.BackColor2 = Public_Subs.ManagementButtomColor
        UltraExplorerBar1.NavigationOverflowButtonAreaAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraExplorerBar1.NavigationSplitterAppearance.BackColor = Public_Subs.ManagementTopColor
        UltraExplorerBar1.NavigationSplitterAppearance.BackColor2 = Public_Subs.ManagementButtomColor
        UltraExplorerBar1.NavigationSplitterAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical


        StudioTree.Override.SelectionType = CType(1, SelectType)


        StudioTree.Appearance.BackColor = System.Drawing.Color.FromArgb(252, 252, 252)
        StudioTree.Appearance.BackColor2 = System.Drawing.Color.WhiteSmoke
        StudioTree.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        WorkflowDesignerTree.Appearance.BackColor = System.Drawing.Color.FromArgb(252, 252, 252)
        WorkflowDesignerTree.Appearance.BackColor2 = System.Drawing.Color.WhiteSmoke
        WorkflowDesignerTree.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        IncidentManagementTree.Appearance.BackColor = System.Drawing.Color.FromArgb(252, 252, 252)
        IncidentManagementTree.Appearance.BackColor2 = System.Drawing.Color.WhiteSmoke
        IncidentManagementTree.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        ResourcesTree.Appearance.BackColor = System.Drawing.Color.FromArgb(252, 252, 252)
        ResourcesTree.Appearance.BackColor2 = System.Drawing.Color.WhiteSmoke
        ResourcesTree.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        ActiveLogsTreeControl.Appearance.BackColor = System.Drawing.Color.FromArgb(252, 252, 252)
        ActiveLogsTreeControl.Appearance.BackColor2 = System.Drawing.Color.WhiteSmoke
        ActiveLogsTreeControl.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        ConfigurationTree.Appearance.BackColor = System.Drawing.Color.FromArgb(252, 252, 252)
        ConfigurationTree.Appearance.BackColor2 = System.Drawing.Color.WhiteSmoke
        ConfigurationTree.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        ActiveLogsTreeControl.Override.Sort = CType(1, SortType)
        WorkflowDesignerTree.Override.Sort = CType(1, SortType)
        ' The dictionaries of log categories, workflow folders and sites must be loaded before the
        ' trees are built, because LoadActiveLogsTree and LoadWorkflowDesignerTree walk
        ' LogsCategories and WorkflowFolders to create their folder nodes.
        GetInfo.Load_LogsCategories()
        GetInfo.Load_WorkflowFolders()
        SiteDictionary = GetInfo.Load_Sites()

        ' Each loader adds its nodes with AddNode and then styles the tree; the Workflow Designer
        ' loader also needs its "Workflows\Best Practices" node so it can clone that node into
        ' WorkflowTree.
        LoadActiveLogsTree()

        LoadWorkflowDesignerTree()

        LoadIncidentsTree()

        LoadResourcesTree()

        LoadConfigurationTree()

        LoadStudioTree()

        ' Opens on the second explorer group (Workflow Designer), selecting its Workflows root
        ' node and making it the active node. MainManagement_Load may later switch to the Studio
        ' group, depending on the license mode.
        UltraExplorerBar1.Groups(1).Selected = True

        WorkflowDesignerTree.Nodes("Workflows").Selected = True

        WorkflowDesignerTree.ActiveNode = WorkflowDesignerTree.SelectedNodes(0)

        ' The handler is called directly with Nothing for both arguments; every AfterSelect
        ' handler in this class treats a Nothing argument as "read SelectedNodes(0)", which is how
        ' the first grid gets docked here.
        WorkflowDesignerTree_AfterSelect(Nothing, Nothing)

        WorkflowDesignerTree.Focus()

    End Sub

    ''' <summary>
    ''' Reloads the grid of whichever tree's group is selected. The groups are checked in order, so
    ''' if more than one reported Selected, the last match (highest index) would win. Any exception
    ''' is swallowed silently, including the case where no group matches or no node is selected, and
    ''' so is a Tag that is not a Grid.
    ''' </summary>
    Public Sub ReloadData()
        Try

            Dim ActiveTree As UltraTree = Nothing
            If UltraExplorerBar1.Groups(0).Selected = True Then
                ActiveTree = StudioTree
            End If

            If UltraExplorerBar1.Groups(1).Selected = True Then
                ActiveTree = WorkflowDesignerTree
            End If

            If UltraExplorerBar1.Groups(2).Selected = True Then
                ActiveTree = IncidentManagementTree
            End If

            If UltraExplorerBar1.Groups(3).Selected = True Then
                ActiveTree = ResourcesTree
            End If

            If UltraExplorerBar1.Groups(4).Selected = True Then
                ActiveTree = ConfigurationTree
            End If

            If UltraExplorerBar1.Groups(5).Selected = True Then
                ActiveTree = ActiveLogsTreeControl
            End If

            ' A node without a control in its Tag, such as the Development folder, leaves the
            ' panel as it is.
            If Not ActiveTree.SelectedNodes(0).Tag Is Nothing Then


                Dim SelectedGrid As Grid = DirectCast(ActiveTree.SelectedNodes(0).Tag, Grid)
                SelectedGrid.ReloadData("")
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the Studio tree; all five nodes are enabled. "Message Objects" is nested under
    ''' "Conditions" by passing that node's key as its parent.
    ''' </summary>
    Public Sub LoadStudioTree()

        StudioTree.BeginUpdate()


        AddNode(StudioTree, "Action Rules", "", My.Resources.accounting_config_32.ToBitmap, New RulesControl, False)

        AddNode(StudioTree, "Conditions", "", My.Resources.maths_32.ToBitmap, New ConditionsControl, False)
        AddNode(StudioTree, "Message Objects", "Conditions", My.Resources.objects_32.ToBitmap, New MessageObjectsControl, False)

        AddNode(StudioTree, "Scheduled Actions", "", My.Resources.calendar_month_config_32.ToBitmap, New SchedulesControl, False)
        AddNode(StudioTree, "Time Frames", "", My.Resources.filed_clock_32.ToBitmap, New TimeFramesControl, False)

        ' Both trees use the same appearance block: the second BackColor assignment replaces the
        ' first, so DarkGray is the colour in effect for selected and active nodes.
        StudioTree.Override.SelectedNodeAppearance.BackColor = Color.Black
        StudioTree.Override.SelectedNodeAppearance.BackColor = Color.DarkGray
        StudioTree.Override.SelectedNodeAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        StudioTree.Override.SelectedNodeAppearance.BorderColor = Color.Gray
        StudioTree.Override.ActiveNodeAppearance.BackColor = Color.Black
        StudioTree.Override.ActiveNodeAppearance.BackColor = Color.DarkGray
        StudioTree.Override.ActiveNodeAppearance.BackGradientStyle = CType(13, Infragistics.Win.GradientStyle)
        StudioTree.Override.ActiveNodeAppearance.BorderColor = Color.Gray

        ' HideSelection = False keeps the highlighted node visible while focus sits in the docked
        ' grid on the right.
        StudioTree.AllowDrop = True
        StudioTree.AllowAutoDragScrolling = True
        StudioTree.HideSelection = False

        StudioTree.EndUpdate()


    End Sub

    ''' <summary>
    ''' Builds the Active Logs tree from a fixed root node plus one chain of nodes per
    ''' LogsCategories entry, whose value is a backslash path that starts with the root key and
    ''' whose key is the category ID.
    ''' </summary>
    Public Sub LoadActiveLogsTree()

        ActiveLogsTreeControl.BeginUpdate()


        ' The root control is created with category ID 0, while each folder control gets the ID of
        ' its own LogsCategories entry.
        AddNode(ActiveLogsTreeControl, "Active Logs", "", My.Resources.log_32.ToBitmap, New ActiveLogsControl(0), False)

        Try
            If LogsCategories.Count > 0 Then

                Dim s As Array
                Dim Parent As UltraTreeNode
                For Each item As KeyValuePair(Of Integer, String) In LogsCategories
                    ' Splits a path such as "Active Logs\Servers\Web" into ["Active Logs",
                    ' "Servers", "Web"]; the first segment is looked up as an existing root node
                    ' key, and each later segment is added under the node produced by the previous
                    ' step.
                    s = Split(item.Value, "\")
                    Parent = ActiveLogsTreeControl.GetNodeByKey(s(0))

                    ' AddNode returns a node that already exists at Parent\segment, so shared
                    ' prefixes are not duplicated. For example, after "Active Logs\Servers" has
                    ' been added, the entry "Active Logs\Servers\Web" reuses Servers at i = 1 and
                    ' only creates Web at i = 2.
                    For i = 1 To s.Length - 1
                        Parent = AddNode(ActiveLogsTreeControl, s(i), Parent.FullPath, My.Resources.folder_32.ToBitmap, New ActiveLogsControl(item.Key), False)
                    Next
                Next

            End If
        Catch ex As Exception

        End Try


        ' Rebuilds the ActiveLogsTree copy from the finished root node; this has to run after
        ' every folder is in place, because the copy is taken from the tree as it stands now.
        CreateActiveLogsTree(ActiveLogsTreeControl)

        ActiveLogsTreeControl.Override.SelectedNodeAppearance.BackColor = Color.Black
        ActiveLogsTreeControl.Override.SelectedNodeAppearance.BackColor = Color.DarkGray
        ActiveLogsTreeControl.Override.SelectedNodeAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        ActiveLogsTreeControl.Override.SelectedNodeAppearance.BorderColor = Color.Gray
        ActiveLogsTreeControl.Override.ActiveNodeAppearance.BackColor = Color.Black
        ActiveLogsTreeControl.Override.ActiveNodeAppearance.BackColor = Color.DarkGray
        ActiveLogsTreeControl.Override.ActiveNodeAppearance.BackGradientStyle = CType(13, Infragistics.Win.GradientStyle)
        ActiveLogsTreeControl.Override.ActiveNodeAppearance.BorderColor = Color.Gray

        ActiveLogsTreeControl.AllowDrop = True
        ActiveLogsTreeControl.AllowAutoDragScrolling = True
        ActiveLogsTreeControl.HideSelection = False

        ActiveLogsTreeControl.EndUpdate()


    End Sub
    ''' <summary>
    ''' Builds the Workflow Designer tree. Nodes passed True in the last argument start disabled
    ''' until EnableMenus turns them on.
    ''' </summary>
    Public Sub LoadWorkflowDesignerTree()
        WorkflowDesignerTree.BeginUpdate()

        ' Development carries no control; its AfterSelect branch redirects the selection to the
        ' C#.NET child instead.
        AddNode(WorkflowDesignerTree, "Development", "", My.Resources.codeview_32.ToBitmap, Nothing, True)
        AddNode(WorkflowDesignerTree, "C#.NET", "Development", My.Resources.c__32.ToBitmap, New CSharpCodeControl, False)

        AddNode(WorkflowDesignerTree, "VB.NET", "Development", My.Resources.source_code_32.ToBitmap, New VBNETCodesControl, False)
        AddNode(WorkflowDesignerTree, "Commands", "", My.Resources.terminal_32.ToBitmap, New CommandsControl, False)
        AddNode(WorkflowDesignerTree, "Knowledge Base", "", My.Resources.library_32.ToBitmap, New KnowledgeBaseControl, True)
        AddNode(WorkflowDesignerTree, "Recordings", "", My.Resources.microphone_32.ToBitmap, New VoicesControl, True)
        AddNode(WorkflowDesignerTree, "Message Templates", "", My.Resources.template_32.ToBitmap, New TemplatesControl, False)
        AddNode(WorkflowDesignerTree, "Web Services", "", My.Resources.internet_32.ToBitmap, New WebServicesControl, True)

        ' The Workflows root gets a standard-type control with folder ID 0; the folder entries
        ' loaded from WorkflowFolders are then added beneath it.
        AddNode(WorkflowDesignerTree, "Workflows", "", My.Resources.fluxdiagram_32.ToBitmap, New WorkflowsControl(0, WorkflowsControl.EWorkflowType.Standard), False)

        Try
            ' Each folder's type and icon are chosen from its full stored path (item.Value), not
            ' from the current segment. An exact match on the two special folders gets a distinct
            ' icon; any deeper path under them inherits their Snippet or Template type with a
            ' plain folder icon; everything else is Standard.
            If WorkflowFolders.Count > 0 Then


                Dim s As Array
                Dim Parent As UltraTreeNode
                Dim WorkflowType As WorkflowsControl.EWorkflowType

                For Each item As KeyValuePair(Of Integer, String) In WorkflowFolders
                    s = Split(item.Value, "\")
                    Parent = WorkflowDesignerTree.GetNodeByKey(s(0))

                    For i = 1 To s.Length - 1
                        WorkflowType = WorkflowsControl.EWorkflowType.Standard
                        ' Example: "Workflows\Snippets" takes this branch and gets the snippet
                        ' icon, while "Workflows\Snippets\Mail" fails this test and the next one,
                        ' then matches StartsWith("Workflows\Snippets") and becomes a Snippet
                        ' folder.
                        If item.Value = "Workflows\Snippets" Then


                            WorkflowType = WorkflowsControl.EWorkflowType.Snippet
                            Parent = AddNode(WorkflowDesignerTree, s(i), Parent.FullPath, My.Resources.fluxdiagram_fav_32.ToBitmap, New WorkflowsControl(item.Key, WorkflowType), False)
                        ElseIf item.Value = "Workflows\Best Practices" Then
                            WorkflowType = WorkflowsControl.EWorkflowType.Template
                            Parent = AddNode(WorkflowDesignerTree, s(i), Parent.FullPath, My.Resources.fluxdiagram_level_32.ToBitmap, New WorkflowsControl(item.Key, WorkflowType), False)
                        ElseIf item.Value.StartsWith("Workflows\Snippets") Then
                            WorkflowType = WorkflowsControl.EWorkflowType.Snippet
                            Parent = AddNode(WorkflowDesignerTree, s(i), Parent.FullPath, My.Resources.folder_32.ToBitmap, New WorkflowsControl(item.Key, WorkflowType), False)
                        ElseIf item.Value.StartsWith("Workflows\Best Practices") Then
                            WorkflowType = WorkflowsControl.EWorkflowType.Template
                            Parent = AddNode(WorkflowDesignerTree, s(i), Parent.FullPath, My.Resources.folder_32.ToBitmap, New WorkflowsControl(item.Key, WorkflowType), False)
                        Else
                            WorkflowType = WorkflowsControl.EWorkflowType.Standard
                            Parent = AddNode(WorkflowDesignerTree, s(i), Parent.FullPath, My.Resources.folder_32.ToBitmap, New WorkflowsControl(item.Key, WorkflowType), False)

                        End If
                    Next
                Next

            End If
        Catch ex As Exception

        End Try


        ' This call needs a node keyed "Workflows\Best Practices" to exist. It sits outside the
        ' Try, so a missing node would fail the load rather than being skipped.
        CreateWorkflowTemplateTree(WorkflowDesignerTree)

        WorkflowDesignerTree.Override.SelectedNodeAppearance.BackColor = Color.Black
        WorkflowDesignerTree.Override.SelectedNodeAppearance.BackColor = Color.DarkGray
        WorkflowDesignerTree.Override.SelectedNodeAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        WorkflowDesignerTree.Override.SelectedNodeAppearance.BorderColor = Color.Gray
        WorkflowDesignerTree.Override.ActiveNodeAppearance.BackColor = Color.Black
        WorkflowDesignerTree.Override.ActiveNodeAppearance.BackColor = Color.DarkGray
        WorkflowDesignerTree.Override.ActiveNodeAppearance.BackGradientStyle = CType(13, Infragistics.Win.GradientStyle)
        WorkflowDesignerTree.Override.ActiveNodeAppearance.BorderColor = Color.Gray
        WorkflowDesignerTree.AllowDrop = True
        WorkflowDesignerTree.AllowAutoDragScrolling = True
        WorkflowDesignerTree.HideSelection = False
        WorkflowDesignerTree.EndUpdate()

        ' In any license mode other than "Licensed", the Workflows root starts expanded.
        If Not LicenseMode = "Licensed" Then
            WorkflowDesignerTree.Nodes("Workflows").Expanded = True
        End If

    End Sub

    ''' <summary>
    ''' Replaces the contents of WorkflowTree with a clone of the Best Practices branch. Add, delete
    ''' and rename of workflow folders all call this again afterwards, so the copy reflects the
    ''' current folder set.
    ''' </summary>
    Public Sub CreateWorkflowTemplateTree(ByVal MyWorkflowDesignerTree As UltraTree)
        WorkflowTree.Nodes.Clear()
        Dim node As UltraTreeNode = CType(MyWorkflowDesignerTree.GetNodeByKey("Workflows\Best Practices").Clone, UltraTreeNode)
        WorkflowTree.Nodes.Add(node)
    End Sub

    ''' <summary>
    ''' Replaces the contents of ActiveLogsTree with a clone of the Active Logs root; it is called
    ''' again after every change to a category folder.
    ''' </summary>
    Public Sub CreateActiveLogsTree(ByVal MyActiveLogsTree As UltraTree)
        ActiveLogsTree.Nodes.Clear()
        Dim node As UltraTreeNode = CType(MyActiveLogsTree.GetNodeByKey("Active Logs").Clone, UltraTreeNode)
        ActiveLogsTree.Nodes.Add(node)
    End Sub
    ''' <summary>
    ''' Builds the Incidents Management tree. Devices is the only node that starts enabled; the
    ''' other four wait for EnableMenus.
    ''' </summary>
    Public Sub LoadIncidentsTree()

        IncidentManagementTree.BeginUpdate()

        AddNode(IncidentManagementTree, "Classifications", "", My.Resources.attributes_32.ToBitmap, New ClassificationsControl, True)
        AddNode(IncidentManagementTree, "Devices", "", My.Resources.server_32.ToBitmap, New HostsControl, False)
        AddNode(IncidentManagementTree, "Incidents", "", My.Resources.loop_cut_32.ToBitmap, New IncidentsControl, True)
        AddNode(IncidentManagementTree, "Problems", "", My.Resources.fix_32.ToBitmap, New ProblemsControl, True)
        AddNode(IncidentManagementTree, "Services", "", My.Resources.process_32.ToBitmap, New ServicesControl, True)


        IncidentManagementTree.Override.SelectedNodeAppearance.BackColor = Color.Black
        IncidentManagementTree.Override.SelectedNodeAppearance.BackColor = Color.DarkGray
        IncidentManagementTree.Override.SelectedNodeAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        IncidentManagementTree.Override.SelectedNodeAppearance.BorderColor = Color.Gray
        IncidentManagementTree.Override.ActiveNodeAppearance.BackColor = Color.Black
        IncidentManagementTree.Override.ActiveNodeAppearance.BackColor = Color.DarkGray
        IncidentManagementTree.Override.ActiveNodeAppearance.BackGradientStyle = CType(13, Infragistics.Win.GradientStyle)
        IncidentManagementTree.Override.ActiveNodeAppearance.BorderColor = Color.Gray

        IncidentManagementTree.AllowDrop = True
        IncidentManagementTree.AllowAutoDragScrolling = True
        IncidentManagementTree.HideSelection = False
        IncidentManagementTree.EndUpdate()


    End Sub

    ''' <summary>
    ''' Builds the Resources tree. Duties and Sites start disabled, while Users and User Groups are
    ''' always enabled.
    ''' </summary>
    Public Sub LoadResourcesTree()

        ResourcesTree.BeginUpdate()


        AddNode(ResourcesTree, "Duties", "", My.Resources.schedule_32.ToBitmap, New DutiesControl, True)
        AddNode(ResourcesTree, "Users", "", My.Resources.demographic_48.ToBitmap, New AccountsControl, False)
        AddNode(ResourcesTree, "User Groups", "", My.Resources.focus_group_48.ToBitmap, New UsersGroupsControl, False)
        ' The Sites node is only created for a user whose site number is 0. That is why
        ' EnableMenus checks that the node exists before enabling it.
        If LoggedInUserSiteNumber = 0 Then
            AddNode(ResourcesTree, "Sites", "", My.Resources.geography_48.ToBitmap, New SitesControl, True)
        End If

        ResourcesTree.Override.SelectedNodeAppearance.BackColor = Color.Black
        ResourcesTree.Override.SelectedNodeAppearance.BackColor = Color.DarkGray
        ResourcesTree.Override.SelectedNodeAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        ResourcesTree.Override.SelectedNodeAppearance.BorderColor = Color.Gray
        ResourcesTree.Override.ActiveNodeAppearance.BackColor = Color.Black
        ResourcesTree.Override.ActiveNodeAppearance.BackColor = Color.DarkGray
        ResourcesTree.Override.ActiveNodeAppearance.BackGradientStyle = CType(13, Infragistics.Win.GradientStyle)
        ResourcesTree.Override.ActiveNodeAppearance.BorderColor = Color.Gray

        ResourcesTree.AllowDrop = True
        ResourcesTree.AllowAutoDragScrolling = True
        ResourcesTree.HideSelection = False

        ResourcesTree.EndUpdate()


    End Sub

    ''' <summary>
    ''' Builds the Configuration tree. Tags and Variables start disabled; Settings holds a control
    ''' that ConfigurationTree_AfterSelect treats differently from the grids.
    ''' </summary>
    Public Sub LoadConfigurationTree()

        ConfigurationTree.BeginUpdate()


        AddNode(ConfigurationTree, "Modules", "", My.Resources.modules_32.ToBitmap, New ModulesControl, False)
        AddNode(ConfigurationTree, "Pronunciation", "", My.Resources.chat_48.ToBitmap, New SpellerControl, False)
        AddNode(ConfigurationTree, "Settings", "", My.Resources.control_panel_32.ToBitmap, New SettingsControl, False)
        AddNode(ConfigurationTree, "Tags", "", My.Resources.tag_32.ToBitmap, New TagsControl, True)
        AddNode(ConfigurationTree, "Variables", "", My.Resources.activex_32.ToBitmap, New VariablesControl, True)

        ConfigurationTree.Override.SelectedNodeAppearance.BackColor = Color.Black
        ConfigurationTree.Override.SelectedNodeAppearance.BackColor = Color.DarkGray
        ConfigurationTree.Override.SelectedNodeAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        ConfigurationTree.Override.SelectedNodeAppearance.BorderColor = Color.Gray
        ConfigurationTree.Override.ActiveNodeAppearance.BackColor = Color.Black
        ConfigurationTree.Override.ActiveNodeAppearance.BackColor = Color.DarkGray
        ConfigurationTree.Override.ActiveNodeAppearance.BackGradientStyle = CType(13, Infragistics.Win.GradientStyle)
        ConfigurationTree.Override.ActiveNodeAppearance.BorderColor = Color.Gray


        ConfigurationTree.AllowDrop = True
        ConfigurationTree.AllowAutoDragScrolling = True
        ConfigurationTree.HideSelection = False

        ConfigurationTree.EndUpdate()


    End Sub

    ''' <summary>
    ''' Adds a node whose key is its full path and returns it; callers chain the returned node as
    ''' the parent for the next path segment. The last parameter disables the node when True.
    ''' </summary>
    Public Function AddNode(ByVal TreeItem As UltraTree, ByVal Name As String, ByVal Parent As String, ByVal Icon As Object, ByVal FormControl As Object, ByVal eyeShareLiteEdition As Boolean) As UltraTreeNode

        ' Returns the existing node with key Parent\Name instead of adding a duplicate. A root
        ' call passes "" as Parent, so the key it probes is "\Name", which differs from a root key
        ' such as "Name".
        If Not String.IsNullOrEmpty(Name) AndAlso Not TreeItem.GetNodeByKey(Parent & "\" & Name) Is Nothing Then

            Return TreeItem.GetNodeByKey(Parent & "\" & Name)
        End If

        Dim Node As New UltraTreeNode

        Node.LeftImages.Add(Icon)

        ' A child node only gets a Tag when a control is supplied, while a root node is always
        ' assigned FormControl, which may be Nothing.
        If Not Parent = "" Then
            Dim ParentNode As UltraTreeNode = TreeItem.GetNodeByKey(Parent)
            Node.Text = Name

            If Not FormControl Is Nothing Then
                Node.Tag = FormControl
            End If

            ParentNode.Nodes.Add(Node)
            ' The key is set after the node is added because FullPath depends on the parent chain.
            ' For example, adding "Web" under "Active Logs\Servers" gives the key "Active
            ' Logs\Servers\Web".
            Node.Key = Node.FullPath

        Else

            Node.Text = Name
            Node.Tag = FormControl

            TreeItem.Nodes.Add(Node)
            Node.Key = Node.FullPath
        End If

        ' Nodes created disabled stay that way until EnableMenus is called from
        ' MainManagement_Load for non-Free licenses.
        Node.Enabled = Not eyeShareLiteEdition

        Return Node

    End Function

    ''' <summary>
    ''' Decides on each drag-over whether workflows dragged from a WorkflowsControl grid may be
    ''' dropped on the node under the cursor; the effect chosen here is what
    ''' WorkflowDesignerTree_DragDrop checks.
    ''' </summary>
    Private Sub WorkflowDesignerTree_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WorkflowDesignerTree.DragOver

        Dim DropLocation As Point = New Point(e.X, e.Y)
        ' The drag event reports screen coordinates, so they are converted to tree-client
        ' coordinates before the hit test.
        Dim Nodes_Collection = WorkflowDesignerTree.GetNodeFromPoint(WorkflowDesignerTree.PointToClient(DropLocation))
        Dim Data As eyeShareGrid.IDragData
        Data = TryCast(e.Data.GetData(GetType(WorkflowsControl.WorkflowDragData)), eyeShareGrid.IDragData)
        If Nodes_Collection IsNot Nothing Then


            If TypeOf (Data) Is WorkflowsControl.WorkflowDragData Then
                Dim currenWorkflowData As WorkflowsControl = TryCast(Nodes_Collection.Tag, WorkflowsControl)
                Dim CopiedWorkflowID As WorkflowsControl.WorkflowDragData = TryCast((e.Data.GetData(GetType(WorkflowsControl.WorkflowDragData))), WorkflowsControl.WorkflowDragData)
                ' The drop is refused when the target node holds no WorkflowsControl (for example
                ' C#.NET or Commands) or when it is the folder the workflows came from.
                If currenWorkflowData Is Nothing Then
                    e.Effect = DragDropEffects.None
                ElseIf currenWorkflowData.WorkflowFolderID = CopiedWorkflowID.Owner.WorkflowFolderID Then
                    e.Effect = DragDropEffects.None
                Else

                    ' Otherwise the folder type must match the type of the dragged workflows; see
                    ' HandleWorkflowDragDropEffects.
                    e.Effect = HandleWorkflowDragDropEffects(Nodes_Collection, DirectCast(Data, WorkflowsControl.WorkflowDragData))
                End If
            Else
                e.Effect = DragDropEffects.None
            End If

        Else
            e.Effect = DragDropEffects.None
        End If


    End Sub

    ''' <summary>
    ''' Completes a move that DragOver allowed: it asks for confirmation and then tells the drag
    ''' data to move its workflows into the target folder's ID.
    ''' </summary>
    Private Sub WorkflowDesignerTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WorkflowDesignerTree.DragDrop
        ' Only Move is handled; every rejected case in DragOver set None, so those drops do
        ' nothing.
        If e.Effect = DragDropEffects.Move Then
            Dim DropLocation As Point = New Point(e.X, e.Y)
            Dim Node = WorkflowDesignerTree.GetNodeFromPoint(WorkflowDesignerTree.PointToClient(DropLocation))
            Dim currentEyeshareControl As WorkflowsControl = CType(Node.Tag, WorkflowsControl)
            Dim draggedNode As WorkflowsControl.WorkflowDragData = TryCast((e.Data.GetData(GetType(WorkflowsControl.WorkflowDragData))), WorkflowsControl.WorkflowDragData)

            If Not draggedNode Is Nothing Then

                Dim notify As New Notification
                Dim CurrentNodeOriginalText As String = ""
                ' The prompt shows the target folder's stored path. When the folder ID has no
                ' entry in WorkflowFolders, the text falls back to "Workflows".
                WorkflowFolders.TryGetValue(currentEyeshareControl.WorkflowFolderID, CurrentNodeOriginalText)
                If String.IsNullOrEmpty(CurrentNodeOriginalText) Then
                    CurrentNodeOriginalText = "Workflows"
                End If

                ' The noun is plural when more than one item is dragged, for example "move the
                ' selected workflows to folder Workflows\Reports".
                notify.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, String.Format("Would you like to move the selected {0} to folder ", IIf(draggedNode.DragData.Count > 1, "workflows", "workflow")) & CurrentNodeOriginalText, Notification.DialogModeEnum.ShowDialog, Me)

                ' The move happens only when the shared NotificationResult equals 2 after the
                ' dialog closes; this code treats that value as confirmation.
                If NotificationResult = 2 Then
                    draggedNode.WorkflowMoveFolder(currentEyeshareControl.WorkflowFolderID)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Matches the dragged workflows' type against the target key prefix. A Snippet may only land
    ''' under "Workflows\Snippets" and a Template under "Workflows\Best Practices". A Standard
    ''' workflow may land anywhere under Workflows except those two branches, so "Workflows\Reports"
    ''' is allowed and "Workflows\Snippets\Mail" is not.
    ''' </summary>
    Private Function HandleWorkflowDragDropEffects(ByVal Node As UltraTreeNode, ByVal DragData As WorkflowsControl.WorkflowDragData) As DragDropEffects
        Dim Effect As DragDropEffects = DragDropEffects.None

        Select Case DragData.WorkflowType
            Case WorkflowsControl.EWorkflowType.Snippet
                If Node.Key.StartsWith("Workflows\Snippets") Then
                    Effect = DragDropEffects.Move
                End If
            Case WorkflowsControl.EWorkflowType.Template
                If Node.Key.StartsWith("Workflows\Best Practices") Then
                    Effect = DragDropEffects.Move
                End If
            Case WorkflowsControl.EWorkflowType.Standard
                If Node.Key.StartsWith("Workflows") AndAlso Not Node.Key.StartsWith("Workflows\Best Practices") AndAlso Not Node.Key.StartsWith("Workflows\Snippets") Then
                    Effect = DragDropEffects.Move
                End If
        End Select

        Return Effect
    End Function

    ''' <summary>
    ''' A right-click selects the node under the cursor and makes it active, so the context menu
    ''' then acts on that node; the five handlers below do the same for their own trees.
    ''' </summary>
    Private Sub StudioTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles StudioTree.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Node As UltraTreeNode = StudioTree.GetNodeFromPoint(e.Location)
            If Not Node Is Nothing Then
                Node.Selected = True
                StudioTree.ActiveNode = StudioTree.SelectedNodes(0)
            End If
        End If
    End Sub

    Private Sub WorkflowDesignerTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles WorkflowDesignerTree.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Node As UltraTreeNode = WorkflowDesignerTree.GetNodeFromPoint(e.Location)
            If Not Node Is Nothing Then
                Node.Selected = True
                WorkflowDesignerTree.ActiveNode = WorkflowDesignerTree.SelectedNodes(0)
            End If
        End If
    End Sub

    Private Sub IncidentManagementTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles IncidentManagementTree.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Node As UltraTreeNode = IncidentManagementTree.GetNodeFromPoint(e.Location)
            If Not Node Is Nothing Then
                Node.Selected = True
                IncidentManagementTree.ActiveNode = IncidentManagementTree.SelectedNodes(0)
            End If
        End If
    End Sub

    Private Sub ResourcesTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ResourcesTree.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Node As UltraTreeNode = ResourcesTree.GetNodeFromPoint(e.Location)
            If Not Node Is Nothing Then
                Node.Selected = True
                ResourcesTree.ActiveNode = ResourcesTree.SelectedNodes(0)
            End If
        End If
    End Sub

    Private Sub ConfigurationTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ConfigurationTree.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Node As UltraTreeNode = ConfigurationTree.GetNodeFromPoint(e.Location)
            If Not Node Is Nothing Then
                Node.Selected = True
                ConfigurationTree.ActiveNode = ConfigurationTree.SelectedNodes(0)
            End If
        End If
    End Sub

    Private Sub ActiveLogsTreeControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ActiveLogsTreeControl.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Node As UltraTreeNode = ActiveLogsTreeControl.GetNodeFromPoint(e.Location)
            If Not Node Is Nothing Then
                Node.Selected = True
                ActiveLogsTreeControl.ActiveNode = ActiveLogsTreeControl.SelectedNodes(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Docks the selected node's control into Panel2 and reloads it. The same control instance
    ''' created by LoadStudioTree is reused on every selection.
    ''' </summary>
    Private Sub StudioTree_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles StudioTree.AfterSelect
        Try
            Dim SelectedNode As UltraTreeNode
            ' A Nothing argument means the handler was called directly (from the constructor, Load
            ' or a group change), so the tree's current selection is used instead.
            If Not e Is Nothing Then
                SelectedNode = e.NewSelections(0)
            Else
                SelectedNode = StudioTree.SelectedNodes(0)
            End If
            ' Panel2 is cleared before the grid is added, so exactly one grid is shown; Panel2.Tag
            ' records that grid.
            If Not SelectedNode.Tag Is Nothing Then
                Dim g As Grid = DirectCast(SelectedNode.Tag, Grid)
                g.Dock = DockStyle.Fill
                ControlHelper.SuspendDrawing(SplitContainer1)
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(g)
                SplitContainer1.Panel2.Tag = g


                g.ReloadData("")

                ' Only the Scheduled Actions grid is switched to automatic refresh, and only after
                ' its first reload.
                If SelectedNode.Key = "Scheduled Actions" Then
                    g.DoAutomaticRefresh = True
                End If

                ControlHelper.ResumeDrawing(SplitContainer1)

            End If
        Catch ex As Exception
            writelog(2, "Unable to open studio node")
        End Try


    End Sub

    Private Sub ResourcesTree_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles ResourcesTree.AfterSelect
        Try
            Dim SelectedNode As UltraTreeNode
            If Not e Is Nothing Then
                SelectedNode = e.NewSelections(0)
            Else
                SelectedNode = ResourcesTree.SelectedNodes(0)
            End If
            If Not SelectedNode.Tag Is Nothing Then
                Dim g As Grid = DirectCast(SelectedNode.Tag, Grid)
                g.Dock = DockStyle.Fill
                ControlHelper.SuspendDrawing(SplitContainer1)
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(g)
                SplitContainer1.Panel2.Tag = g



                g.ReloadData("")

                ControlHelper.ResumeDrawing(SplitContainer1)

            End If
        Catch ex As Exception
            writelog(2, "Unable to open resources node")
        End Try
    End Sub

    Private Sub IncidentManagementTree_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles IncidentManagementTree.AfterSelect
        Try
            Dim SelectedNode As UltraTreeNode
            If Not e Is Nothing Then
                SelectedNode = e.NewSelections(0)
            Else
                SelectedNode = IncidentManagementTree.SelectedNodes(0)
            End If
            If Not SelectedNode.Tag Is Nothing Then
                Dim g As Grid = DirectCast(SelectedNode.Tag, Grid)
                g.Dock = DockStyle.Fill
                ControlHelper.SuspendDrawing(SplitContainer1)
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(g)
                SplitContainer1.Panel2.Tag = g


                g.ReloadData("")

                ControlHelper.ResumeDrawing(SplitContainer1)
            End If
        Catch ex As Exception
            writelog(2, "Unable to open incidents management node")
        End Try
    End Sub

    ''' <summary>
    ''' Besides docking the grid, this handler records the current node for other code and attaches
    ''' the folder context menu only inside the Workflows branch.
    ''' </summary>
    Private Sub WorkflowDesignerTree_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles WorkflowDesignerTree.AfterSelect
        Try
            Dim SelectedNode As UltraTreeNode
            If Not e Is Nothing Then
                SelectedNode = e.NewSelections(0)
            Else
                SelectedNode = WorkflowDesignerTree.SelectedNodes(0)
            End If
            CurrentNode = SelectedNode.Text
            CurrentNodeKey = SelectedNode.Key
            If SelectedNode.RootNode.Key = "Workflows" Then
                ' The Workflows root and its two fixed folders cannot be renamed or deleted, while
                ' user folders can; the same menu serves the Active Logs tree, so its item states
                ' are reset on each selection.
                WorkflowDesignerTree.ContextMenuStrip = Menu

                'Add-Rename-Delete
                If SelectedNode.Key = "Workflows" Or SelectedNode.Key = "Workflows\Best Practices" Or SelectedNode.Key = "Workflows\Snippets" Then
                    Me.Menu.Items("Rename").Enabled = False
                    Me.Menu.Items("Delete").Enabled = False
                Else
                    Me.Menu.Items("Rename").Enabled = True
                    Me.Menu.Items("Delete").Enabled = True
                End If
            Else

                WorkflowDesignerTree.ContextMenuStrip = Nothing
            End If

            ' Development holds no control. Selecting it expands the node and moves the selection
            ' to its C#.NET child, which raises AfterSelect again and docks that grid; Exit Sub
            ' skips the empty-tag path.
            If SelectedNode.Key = "Development" Then
                SelectedNode.ExpandAll()
                ' The child collection is indexed by the full key "Development\C#.NET", because
                ' AddNode sets keys to full paths.
                WorkflowDesignerTree.ActiveNode = WorkflowDesignerTree.Nodes("Development").Nodes("Development\C#.NET")
                WorkflowDesignerTree.Nodes("Development").Nodes("Development\C#.NET").Selected = True
                WorkflowDesignerTree.Select()
                Exit Sub
            End If
            If Not SelectedNode.Tag Is Nothing Then
                Dim g As Grid = DirectCast(SelectedNode.Tag, Grid)
                g.Dock = DockStyle.Fill
                ControlHelper.SuspendDrawing(SplitContainer1)
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(g)
                SplitContainer1.Panel2.Tag = g

                g.ReloadData("")

                ControlHelper.ResumeDrawing(SplitContainer1)
            End If
        Catch ex As Exception
            writelog(2, "Unable to open workflow designer node")
        End Try
    End Sub

    ''' <summary>
    ''' Settings is not handled as a grid: it is docked without being recorded in Panel2.Tag and
    ''' refreshed through Settings_Load. Every other node with a control follows the usual grid
    ''' path.
    ''' </summary>
    Private Sub ConfigurationTree_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles ConfigurationTree.AfterSelect
        Try
            Dim SelectedNode As UltraTreeNode
            If Not e Is Nothing Then
                SelectedNode = e.NewSelections(0)
            Else
                SelectedNode = ConfigurationTree.SelectedNodes(0)
            End If

            If SelectedNode.Key = "Settings" Then
                Dim settingsPage As SettingsControl = DirectCast(SelectedNode.Tag, SettingsControl)
                settingsPage.Dock = DockStyle.Fill
                ControlHelper.SuspendDrawing(SplitContainer1)
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(settingsPage)
                SplitContainer1.Panel2.Tag = Nothing
                settingsPage.Settings_Load()
                ControlHelper.ResumeDrawing(SplitContainer1)
            Else
                If Not SelectedNode.Tag Is Nothing Then
                    Dim g As Grid = DirectCast(SelectedNode.Tag, Grid)
                    g.Dock = DockStyle.Fill
                    ControlHelper.SuspendDrawing(SplitContainer1)
                    SplitContainer1.Panel2.Controls.Clear()
                    SplitContainer1.Panel2.Controls.Add(g)
                    SplitContainer1.Panel2.Tag = g

                    g.ReloadData("")

                    ' Only the Modules grid in this tree is switched to automatic refresh.
                    If SelectedNode.Key = "Modules" Then
                        g.DoAutomaticRefresh = True
                    End If
                    ControlHelper.ResumeDrawing(SplitContainer1)
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to open configuration node")
        End Try
    End Sub

    ''' <summary>
    ''' Works like the Workflow Designer handler for the Active Logs tree: it records the node,
    ''' gates the folder menu, and docks and reloads the category grid.
    ''' </summary>
    Private Sub ActiveLogsTreeControl_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles ActiveLogsTreeControl.AfterSelect
        Try
            Dim SelectedNode As UltraTreeNode
            If Not e Is Nothing Then
                SelectedNode = e.NewSelections(0)
            Else
                SelectedNode = ActiveLogsTreeControl.SelectedNodes(0)
            End If
            CurrentNode = SelectedNode.Text
            CurrentNodeKey = SelectedNode.Key
            If SelectedNode.RootNode.Key = "Active Logs" Then
                ' The root and the "Rules" and "Schedules" categories are fixed; only other
                ' category folders may be renamed or deleted.
                ActiveLogsTreeControl.ContextMenuStrip = Menu

                'Add-Rename-Delete
                If SelectedNode.Key = "Active Logs" Or SelectedNode.Key = "Active Logs\Rules" Or SelectedNode.Key = "Active Logs\Schedules" Then
                    Me.Menu.Items("Rename").Enabled = False
                    Me.Menu.Items("Delete").Enabled = False
                Else
                    Me.Menu.Items("Rename").Enabled = True
                    Me.Menu.Items("Delete").Enabled = True
                End If
            Else

                ActiveLogsTreeControl.ContextMenuStrip = Nothing
            End If

            If Not SelectedNode.Tag Is Nothing Then
                Dim g As Grid = DirectCast(SelectedNode.Tag, Grid)
                g.Dock = DockStyle.Fill
                ControlHelper.SuspendDrawing(SplitContainer1)
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(g)
                SplitContainer1.Panel2.Tag = g

                g.ReloadData("")

                ' Every node in this tree has a key under "Active Logs", so each category grid
                ' gets automatic refresh.
                If SelectedNode.Key.StartsWith("Active Logs") Then
                    g.DoAutomaticRefresh = True
                End If
                ControlHelper.ResumeDrawing(SplitContainer1)
            End If
        Catch ex As Exception
            writelog(2, "Unable to open active logs node")
        End Try
    End Sub


    ''' <summary>
    ''' Creates a new folder under the selected node of whichever of the two folder trees is active,
    ''' stores it in that tree's table, gives it a control, and opens it for renaming so the user
    ''' can name it at once.
    ''' </summary>
    Private Sub Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Add.Click
        Dim NewFolderNode As New UltraTreeNode
        Try

            Dim NewKey = New UltraTreeNode
            Dim CheckPass = False
            Dim Count = 0
            Dim StringNumber = ""

            Dim SelectedNode As UltraTreeNode = Nothing
            Dim CurrentTree As UltraTree = Nothing

            ' The tree is chosen by explorer group key. With neither group selected, SelectedNode
            ' stays Nothing, the Add call below throws, and the catch does nothing visible because
            ' the new node has no parent.
            If Me.UltraExplorerBar1.Groups("Active Logs").Selected = True Then
                SelectedNode = ActiveLogsTreeControl.SelectedNodes(0)

                CurrentTree = ActiveLogsTreeControl
            ElseIf Me.UltraExplorerBar1.Groups("Workflow Designer").Selected = True Then
                SelectedNode = WorkflowDesignerTree.SelectedNodes(0)

                CurrentTree = WorkflowDesignerTree
            End If

            SelectedNode.Nodes.Add(NewFolderNode)

            ' Finds the first free name by probing keys. While the new node's text is still empty,
            ' its FullPath is the parent path plus a trailing backslash. For example, under
            ' "Workflows", if "Workflows\New" and "Workflows\New1" both exist, the loop stops at
            ' "New2".
            Do Until CheckPass = True

                NewKey = CurrentTree.GetNodeByKey(NewFolderNode.FullPath & "New" & StringNumber)

                If NewKey Is Nothing Then
                    CheckPass = True
                Else
                    Count += 1
                    StringNumber = Count.ToString

                End If

            Loop
            NewFolderNode.Text = "New" & StringNumber

            ' The key can only be set now that the text is final; a key taken from the empty-text
            ' path would not match the folder's real path.
            NewFolderNode.Key = NewFolderNode.FullPath
            SelectedNode.Expanded = True

            NewFolderNode.LeftImages.Add(My.Resources.folder_32.ToBitmap)

            ' The log category row is inserted by name and path. The lookup dictionaries are then
            ' reloaded so that LogsCategoriesBack can map the new path back to the ID the database
            ' assigned.
            If SelectedNode.RootNode.Key = "Active Logs" Then
                Database.ExecuteSQLStmt("insert into TBL_LogsCategories (Name,KeyPath) VALUES ( '" & cont(NewFolderNode.Text) & "','" & cont(NewFolderNode.FullPath) & "')")
                GetInfo.Load_LogsCategories()
                NewFolderNode.Tag = New ActiveLogsControl(LogsCategoriesBack(NewFolderNode.Key))
                CreateActiveLogsTree(ActiveLogsTreeControl)
            End If

            ' For workflow folders, the value returned by the insert is used directly as the
            ' folder ID. The folder's type follows the parent's key prefix, matching how
            ' LoadWorkflowDesignerTree classifies stored paths.
            If SelectedNode.RootNode.Key = "Workflows" Then
                Dim FolderID = Database.ExecuteSQLStmt2("insert into TBL_WorkflowFolders (Name,KeyPath) VALUES ( '" & cont(NewFolderNode.Text) & "','" & cont(NewFolderNode.FullPath) & "')")
                If NewFolderNode.Parent.Key.StartsWith("Workflows\Best Practices") Then
                    NewFolderNode.Tag = New WorkflowsControl(FolderID, WorkflowsControl.EWorkflowType.Template)
                ElseIf NewFolderNode.Parent.Key.StartsWith("Workflows\Snippets") Then
                    NewFolderNode.Tag = New WorkflowsControl(FolderID, WorkflowsControl.EWorkflowType.Snippet)
                Else
                    NewFolderNode.Tag = New WorkflowsControl(FolderID, WorkflowsControl.EWorkflowType.Standard)
                End If

                GetInfo.Load_WorkflowFolders()
                CreateWorkflowTemplateTree(WorkflowDesignerTree)
            End If

            ' BeginEdit starts the label edit; its commit goes through
            ' WorkflowDesignerTree_ValidateLabelEdit or ActiveLogsTreeControl_ValidateLabelEdit,
            ' which update the just-inserted row by its path.
            NewFolderNode.Selected = True
            NewFolderNode.BeginEdit()
        Catch ex As Exception
            ' Clean-up only applies once the node has been attached to the tree. A node that never
            ' received a Tag (its insert or control creation failed) is removed again and its
            ' parent reselected, then an error is shown.
            If Not NewFolderNode.Parent Is Nothing Then
                writelog(2, "Unable to add folder " & ex.Message)
                If NewFolderNode.Tag Is Nothing Then
                    Dim ParentNode As UltraTreeNode = NewFolderNode.Parent
                    NewFolderNode.Remove()
                    ParentNode.Selected = True
                End If
                Dim notify As New Notification
                notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to add folder", Notification.DialogModeEnum.ShowDialog, Me)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected folder and all of its descendants from both the tree and the database
    ''' table, after confirmation, and then reselects the tree root.
    ''' </summary>
    Private Sub Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Delete.Click

        ' Resets the shared dialog result so that a value left over from an earlier dialog cannot
        ' count as confirmation below.
        NotificationResult = 0
        Dim EmpRole As String = ""
        Dim Delete_Notification As New Notification
        Dim NodeKeyRemember As String = ""

        Try

            Dim SelectedNode As UltraTreeNode = Nothing
            Dim CurrentTree As UltraTree = Nothing
            If UltraExplorerBar1.Groups("Active Logs").Selected = True Then
                SelectedNode = ActiveLogsTreeControl.SelectedNodes(0)
                CurrentTree = ActiveLogsTreeControl
            ElseIf UltraExplorerBar1.Groups("Workflow Designer").Selected = True Then
                SelectedNode = WorkflowDesignerTree.SelectedNodes(0)
                CurrentTree = WorkflowDesignerTree

            End If

            ' The node and each descendant are collected into NodeKeyList as full paths, parent
            ' first, and every one of those paths is deleted by KeyPath below.
            NodeKeyRemember = SelectedNode.Key
            NodeKeyList.Clear()
            GetNodesKey(SelectedNode)
            EmpRole = SelectedNode.RootNode.Key

            If EmpRole = "Active Logs" Then
                Delete_Notification.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Delete category " & SelectedNode.Text & "?", Notification.DialogModeEnum.ShowDialog, Me)
            End If

            If EmpRole = "Workflows" Then
                ' Every folder in the branch is checked for workflow items through the path-to-ID
                ' dictionary, not just the selected one; log categories have no such check.
                Dim FolderID As Integer = WorkflowFoldersBack(SelectedNode.FullPath)
                Dim HasWorkflows As Boolean = GetInfo.GetWorkflowFolderItemsCount(FolderID) > 0
                For Each Key In NodeKeyList
                    If Not Key = SelectedNode.FullPath AndAlso GetInfo.GetWorkflowFolderItemsCount(WorkflowFoldersBack(Key)) > 0 Then
                        HasWorkflows = True
                    End If
                Next
                ' A folder whose branch still holds workflows is refused outright, with no
                ' confirmation prompt.
                If HasWorkflows Then
                    Delete_Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "This folder contains workflows and therefore cannot be deleted", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                Else
                    Delete_Notification.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Delete folder " & SelectedNode.Text & "?", Notification.DialogModeEnum.ShowDialog, Me)
                End If
            End If

            ' Rows are deleted before the node is removed, so that NodeKeyList and SelectedNode
            ' still describe the branch while the statements run.
            If NotificationResult = 2 Then
                Try

                    For Each Key In NodeKeyList
                        If EmpRole = "Active Logs" Then

                            Database.ExecuteSQLStmt("Delete from TBL_LogsCategories where KeyPath = '" & cont(Key) & "'")
                        End If

                        If EmpRole = "Workflows" Then

                            Database.ExecuteSQLStmt("Delete from TBL_WorkflowFolders where KeyPath = '" & cont(Key) & "'")
                        End If

                    Next
                    SelectedNode.Remove()

                    ' The dictionaries and the cloned side tree are reloaded so that the deleted
                    ' paths disappear from both.
                    If EmpRole = "Active Logs" Then

                        GetInfo.Load_LogsCategories()
                        CreateActiveLogsTree(ActiveLogsTreeControl)
                    End If


                    If EmpRole = "Workflows" Then

                        GetInfo.Load_WorkflowFolders()
                        CreateWorkflowTemplateTree(WorkflowDesignerTree)
                    End If
                Catch ex As Exception
                    writelog(2, "Unable to delete " & SelectedNode.Text & " " & ex.Message)
                    Dim ErrorNotification As New Notification
                    ErrorNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to delete " & SelectedNode.Text, Notification.DialogModeEnum.ShowDialog, Me)
                End Try

                ' The root is reselected whether or not the delete succeeded, which docks the root
                ' grid in place of a grid that may belong to a removed node.
                If EmpRole = "Active Logs" Then
                    ActiveLogsTreeControl.Nodes("Active Logs").Selected = True
                    ActiveLogsTreeControl.ActiveNode = ActiveLogsTreeControl.SelectedNodes(0)

                End If

                If EmpRole = "Workflows" Then
                    WorkflowDesignerTree.Nodes("Workflows").Selected = True
                    WorkflowDesignerTree.ActiveNode = WorkflowDesignerTree.SelectedNodes(0)

                End If
            End If
        Catch ex As Exception
            ' On an unexpected failure before or during the prompt, the root of the affected tree
            ' is still reselected.
            If EmpRole = "Active Logs" Then
                ActiveLogsTreeControl.Nodes("Active Logs").Selected = True
                ActiveLogsTreeControl.ActiveNode = ActiveLogsTreeControl.SelectedNodes(0)
            End If

            If EmpRole = "Workflows" Then
                WorkflowDesignerTree.Nodes("Workflows").Selected = True
                WorkflowDesignerTree.ActiveNode = WorkflowDesignerTree.SelectedNodes(0)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Walks the subtree depth-first and appends each node's full path to NodeKeyList. Callers read
    ''' the field rather than the return value and must clear it first.
    ''' </summary>
    Public Function GetNodesKey(ByVal Node As UltraTreeNode) As List(Of String)
        NodeKeyList.Add(Node.FullPath)
        For Each Parent As UltraTreeNode In Node.Nodes
            GetNodesKey(Parent)
        Next
    End Function

    ''' <summary>
    ''' Rewrites the keys of every descendant after a folder rename, both in the tree and in the
    ''' given table. It must run before the new label is committed, because each child's FullPath
    ''' still carries the old prefix.
    ''' </summary>
    Private Sub RenameChildKeys(ByVal Node As UltraTreeNode, ByVal OldPath As String, ByVal NewPath As String, ByVal Table As String)
        For Each Child As UltraTreeNode In Node.Nodes
            ' Swaps the prefix: OldPath "Workflows\A", NewPath "Workflows\B" and child FullPath
            ' "Workflows\A\C" give "Workflows\B\C".
            Dim ChildKey As String = NewPath & Child.FullPath.Substring(OldPath.Length)
            Child.Key = ChildKey
            ' This update is parameterized and matches the row by its old path; a connection is
            ' opened and closed for each child.
            Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("update " & Table & " set KeyPath = @NewPath where KeyPath = @OldPath", conn)
                cmd.Parameters.AddWithValue("@NewPath", ChildKey)
                cmd.Parameters.AddWithValue("@OldPath", Child.FullPath)
                conn.Open()
                cmd.ExecuteNonQuery()
            End Using
            ' Grandchildren are handled with the same OldPath and NewPath, since their full paths
            ' also still begin with the old prefix.
            RenameChildKeys(Child, OldPath, NewPath, Table)
        Next
    End Sub


    ''' <summary>
    ''' Starts in-place editing of the selected folder in whichever folder group is active; the root
    ''' node is skipped even though its menu item is already disabled.
    ''' </summary>
    Private Sub Rename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rename.Click

        If Me.UltraExplorerBar1.Groups("Active Logs").Selected = True Then

            If Not ActiveLogsTreeControl.SelectedNodes(0).Text = "Active Logs" Then
                ActiveLogsTreeControl.SelectedNodes(0).BeginEdit()
            End If

        ElseIf Me.UltraExplorerBar1.Groups("Workflow Designer").Selected = True Then
            If Not WorkflowDesignerTree.SelectedNodes(0).Text = "Workflows" Then
                WorkflowDesignerTree.SelectedNodes(0).BeginEdit()
            End If
        End If

    End Sub

    ''' <summary>
    ''' After a committed rename, reloads the category dictionaries from the database so that
    ''' path/ID lookups see the new path, then rebuilds the cloned tree.
    ''' </summary>
    Private Sub ActiveLogsTreeControl_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeEventArgs) Handles ActiveLogsTreeControl.AfterLabelEdit

        If e.TreeNode.RootNode.Key = "Active Logs" Then
            GetInfo.Load_LogsCategories()
            CreateActiveLogsTree(ActiveLogsTreeControl)
        End If

    End Sub

    ''' <summary>
    ''' Same as above for workflow folders; it keeps WorkflowFoldersBack in step for later deletes
    ''' and drops.
    ''' </summary>
    Private Sub WorkflowDesignerTree_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeEventArgs) Handles WorkflowDesignerTree.AfterLabelEdit

        If e.TreeNode.RootNode.Key = "Workflows" Then
            GetInfo.Load_WorkflowFolders()
            CreateWorkflowTemplateTree(WorkflowDesignerTree)
        End If

    End Sub

    ''' <summary>
    ''' Validates a new folder name and persists it before the tree commits the label. Throwing
    ''' inside the Try, together with e.Cancel, turns any failure into a rejected edit with an error
    ''' dialog.
    ''' </summary>
    Private Sub WorkflowDesignerTree_ValidateLabelEdit(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.ValidateLabelEditEventArgs) Handles WorkflowDesignerTree.ValidateLabelEdit
        Dim ErrorMessage As String = ""
        Try
            If String.IsNullOrEmpty(e.LabelEditText) Then
                ErrorMessage = "Name is missing"
                Throw New Exception
            End If
            ' A backslash is the path separator in every key and stored path, so it cannot appear
            ' inside a name.
            If e.LabelEditText.Contains("\") Then
                ErrorMessage = "Name contains restricted characters"
                Throw New Exception
            End If

            If e.LabelEditText.Contains("""") OrElse e.LabelEditText.Contains("'") Then
                ErrorMessage = "Name contains restricted characters"
                Throw New Exception
            End If
            ' Keeps everything up to and including the last backslash and appends the new text.
            ' For example, "Workflows\Snippets\Old" with "Mail" gives "Workflows\Snippets\Mail".
            Dim newkey As String = e.Node.FullPath.Substring(0, e.Node.FullPath.LastIndexOf("\") + 1)
            newkey = newkey & e.LabelEditText
            ' The key changes now, but FullPath still returns the old path until the edit is
            ' committed. The update below relies on that, using Key as the new path and FullPath
            ' as the old one.
            e.Node.Key = newkey
            If e.Node.RootNode.Key = "Workflows" Then

                Database.ExecuteSQLStmt("update  TBL_WorkflowFolders set Name = '" & cont(e.LabelEditText) & "', KeyPath = '" & cont(e.Node.Key) & "' where KeyPath = '" & cont(e.Node.FullPath) & "'")
                RenameChildKeys(e.Node, e.Node.FullPath, e.Node.Key, "TBL_WorkflowFolders")

            End If

        Catch ex As Exception
            ' An exception raised without a message set, from the key change, the update or the
            ' child rename, is reported as a duplicate folder name.
            If ErrorMessage = "" AndAlso e.Node.RootNode.Key = "Workflows" Then
                ErrorMessage = "Workflow folder name already exists"
            End If
            Dim notify As New Notification
            notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Me)
            ' Cancelling keeps the node's old text.
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Same validation and persistence as the workflow version, applied to log categories and their
    ''' table.
    ''' </summary>
    Private Sub ActiveLogsTreeControl_ValidateLabelEdit(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.ValidateLabelEditEventArgs) Handles ActiveLogsTreeControl.ValidateLabelEdit
        Dim ErrorMessage As String = ""
        Try
            If String.IsNullOrEmpty(e.LabelEditText) Then
                ErrorMessage = "Name is missing"
                Throw New Exception
            End If
            If e.LabelEditText.Contains("\") Then
                ErrorMessage = "Name contains restricted characters"
                Throw New Exception
            End If

            If e.LabelEditText.Contains("""") OrElse e.LabelEditText.Contains("'") Then
                ErrorMessage = "Name contains restricted characters"
                Throw New Exception
            End If

            ' The new key is derived from the parent part of the full path, as in the workflow
            ' handler; for example, "Active Logs\Servers" renamed to "Hosts" gives "Active
            ' Logs\Hosts".
            Dim newkey As String = e.Node.FullPath.Substring(0, e.Node.FullPath.LastIndexOf("\") + 1)
            newkey = newkey & e.LabelEditText
            e.Node.Key = newkey
            If e.Node.RootNode.Key = "Active Logs" Then

                Database.ExecuteSQLStmt("update  TBL_LogsCategories set Name = '" & cont(e.LabelEditText) & "', KeyPath = '" & cont(e.Node.Key) & "' where KeyPath = '" & cont(e.Node.FullPath) & "'")
                RenameChildKeys(e.Node, e.Node.FullPath, e.Node.Key, "TBL_LogsCategories")

            End If

        Catch ex As Exception
            If ErrorMessage = "" AndAlso e.Node.RootNode.Key = "Active Logs" Then
                ErrorMessage = "Log category name already exists"
            End If
            Dim notify As New Notification
            notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Me)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs while the active explorer group is changing and makes the incoming group's tree show a
    ''' grid. If the tree still has a selection, that node is reselected and its AfterSelect handler
    ''' is called directly. Otherwise a default node is selected, which raises AfterSelect itself.
    ''' In both cases the first selected node becomes the active one.
    ''' </summary>
    Private Sub UltraExplorerBar1_GroupClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles UltraExplorerBar1.ActiveGroupChanging
        Dim GroupKey As String = e.Group.Key
        If GroupKey = "Studio" Then
            StudioTree.Focus()
            If StudioTree.SelectedNodes.Count > 0 Then
                StudioTree.SelectedNodes.Item(0).Selected = True
                StudioTree_AfterSelect(Nothing, Nothing)
            Else
                Dim titem = StudioTree.GetNodeByKey("Action Rules")
                titem.Selected = True
            End If
            StudioTree.ActiveNode = StudioTree.SelectedNodes(0)
        ElseIf GroupKey = "Workflow Designer" Then
            WorkflowDesignerTree.Focus()
            If WorkflowDesignerTree.SelectedNodes.Count > 0 Then
                WorkflowDesignerTree.SelectedNodes.Item(0).Selected = True
                WorkflowDesignerTree_AfterSelect(Nothing, Nothing)
            Else
                Dim TItem = WorkflowDesignerTree.GetNodeByKey("Workflows")
                TItem.Selected = True
            End If
            WorkflowDesignerTree.ActiveNode = WorkflowDesignerTree.SelectedNodes(0)
        ElseIf GroupKey = "Incidents Management" Then
            IncidentManagementTree.Focus()
            If IncidentManagementTree.SelectedNodes.Count > 0 Then
                IncidentManagementTree.SelectedNodes.Item(0).Selected = True
                IncidentManagementTree_AfterSelect(Nothing, Nothing)
            Else
                ' The Incidents tree defaults to Incidents, except when the free-edition flag is
                ' set, where Devices is chosen, since EnableMenus is never run for the Free
                ' license mode and Incidents would still be disabled.
                Dim TItem As UltraTreeNode
                If eyeShareFreeEdition = False Then
                    TItem = IncidentManagementTree.GetNodeByKey("Incidents")
                Else
                    TItem = IncidentManagementTree.GetNodeByKey("Devices")
                End If
                TItem.Selected = True
            End If
            IncidentManagementTree.ActiveNode = IncidentManagementTree.SelectedNodes(0)
        ElseIf GroupKey = "Resources" Then
            ResourcesTree.Focus()
            If ResourcesTree.SelectedNodes.Count > 0 Then
                ResourcesTree.SelectedNodes.Item(0).Selected = True
                ResourcesTree_AfterSelect(Nothing, Nothing)
            Else
                Dim TItem = ResourcesTree.GetNodeByKey("Users")
                TItem.Selected = True
            End If
            ResourcesTree.ActiveNode = ResourcesTree.SelectedNodes(0)
        ElseIf GroupKey = "Configuration" Then
            ConfigurationTree.Focus()
            If ConfigurationTree.SelectedNodes.Count > 0 Then
                ConfigurationTree.SelectedNodes.Item(0).Selected = True
                ConfigurationTree_AfterSelect(Nothing, Nothing)
            Else
                Dim TItem = ConfigurationTree.GetNodeByKey("Modules")
                TItem.Selected = True
            End If
            ConfigurationTree.ActiveNode = ConfigurationTree.SelectedNodes(0)
        ElseIf GroupKey = "Active Logs" Then

            ActiveLogsTreeControl.Focus()
            If ActiveLogsTreeControl.SelectedNodes.Count > 0 Then
                ActiveLogsTreeControl.SelectedNodes.Item(0).Selected = True
                ActiveLogsTreeControl_AfterSelect(Nothing, Nothing)
            Else
                Dim TItem = ActiveLogsTreeControl.GetNodeByKey("Active Logs")
                TItem.Selected = True
            End If
            ActiveLogsTreeControl.ActiveNode = ActiveLogsTreeControl.SelectedNodes(0)
        End If


    End Sub
    ''' <summary>
    ''' Runs when the control loads: it picks the starting group, performs first-run license and
    ''' admin-password setup, optionally checks for updates and shows tutorials, and then enables or
    ''' keeps locking the edition-restricted nodes.
    ''' </summary>
    Private Sub MainManagement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Server.GetSystemClock(ParentForm)
        ' Outside "Licensed" mode the window starts in the Workflow Designer group; in Licensed
        ' mode it opens Studio on Action Rules. Each path docks its grid by calling AfterSelect
        ' directly.
        If Not LicenseMode = "Licensed" Then

            UltraExplorerBar1.Groups(1).Selected = True
            WorkflowDesignerTree.Nodes("Workflows").Selected = True
            WorkflowDesignerTree.ActiveNode = WorkflowDesignerTree.SelectedNodes(0)
            WorkflowDesignerTree_AfterSelect(Nothing, Nothing)
            WorkflowDesignerTree.Focus()
        Else
            UltraExplorerBar1.Groups(0).Selected = True
            StudioTree.Nodes("Action Rules").Selected = True
            StudioTree.ActiveNode = StudioTree.SelectedNodes(0)
            StudioTree_AfterSelect(Nothing, Nothing)
            StudioTree.Focus()
        End If


        ' On first run, after the activation dialog: the stored default user value is cleared, the
        ' password of account 1 is reset, and the user is made to set a new one. The license mode
        ' is then refreshed from the engine, and the edition check is run again.
        If Not LicenseInstalled Then

            Dim activationForm As New ActivationPage
            activationForm.ShowDialog(Me.Parent)

            Try
                ' A failure to open or write the key is only logged; the password reset after it
                ' still runs.
                Dim Key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\eyeShare\Eyeshare Dashboard", True)

                Key.SetValue("eyeShareDefaultUser", "")
                Key.Close()
            Catch ex As Exception
                writelog(2, "Unable to reset registry default user " & Err.Description)
            End Try
            Database.ExecuteSQLStmt("update accounts set password1 = '" & Recover_ENCR.ComputeHash("Admin", "SHA512", Nothing) & "' where unumber= 1")
            Dim FirstAdminPassword As New SetPassword(1, True)
            FirstAdminPassword.ShowDialog(ParentForm)
            LicenseMode = engineInstance.LicenseMode
            LicenseInstalled = True

            My.Forms.Loader.eyeShareEditionCheck()
        End If

        Try
            ' The update check only runs when the setting is "1". Any failure, including a network
            ' error, is logged and ignored so that loading can continue.
            If eyeShareSettings._CheckForUpdates = "1" Then
                Dim eyeShareWS As New miviro.WSRenvelin.eyeShareWSRenvelinProxy
                If eyeShareWS.UpdateProduct(productkey, BuildNumber) Then
                    Dim eyeShareUpdateMsg As New UpdateProductMessage
                    eyeShareUpdateMsg.ShowDialog(ParentForm)
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to check for eyeshare new version " & Err.Description)
        End Try


        ' TutorialsShow is set before the query, so the tutorials window is offered at most once
        ' while the flag stays set, and only when the stored setting is "1".
        If Not TutorialsShow Then
            TutorialsShow = True
            Dim ShowTutorialsWindow As String = Database.ExecuteQuery("select Value from TBL_Settings where Name = 'ShowTutorialsWindow'", "Value")
            If Not String.IsNullOrEmpty(ShowTutorialsWindow) AndAlso ShowTutorialsWindow = "1" Then
                Dim TutorialsWindow As New TutorialPage
                TutorialsWindow.ShowDialog(Me.Parent)
            End If
        End If

        eyeShareSettings._Page = 0

        ' In the Free license mode the restricted nodes stay disabled and the free-edition flag is
        ' set; every other mode enables them.
        If LicenseMode = "Free" Then
            eyeShareFreeEdition = True
        Else
            EnableMenus()
        End If


    End Sub


    ''' <summary>
    ''' Re-enables every node that was created disabled, plus Commands, addressing root nodes by key
    ''' because root keys equal their names.
    ''' </summary>
    Public Sub EnableMenus()
        WorkflowDesignerTree.Nodes("Commands").Enabled = True
        WorkflowDesignerTree.Nodes("Development").Enabled = True
        WorkflowDesignerTree.Nodes("Knowledge Base").Enabled = True
        WorkflowDesignerTree.Nodes("Recordings").Enabled = True
        WorkflowDesignerTree.Nodes("Web Services").Enabled = True

        IncidentManagementTree.Nodes("Classifications").Enabled = True
        IncidentManagementTree.Nodes("Incidents").Enabled = True
        IncidentManagementTree.Nodes("Problems").Enabled = True
        IncidentManagementTree.Nodes("Services").Enabled = True

        ResourcesTree.Nodes("Duties").Enabled = True
        ' Sites exists only for users at site 0 (see LoadResourcesTree), so it is looked up before
        ' being indexed.
        If Not ResourcesTree.GetNodeByKey("Sites") Is Nothing Then
            ResourcesTree.Nodes("Sites").Enabled = True
        End If
        ConfigurationTree.Nodes("Tags").Enabled = True
        ConfigurationTree.Nodes("Variables").Enabled = True

    End Sub

End Class
