<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainManagement
    Inherits Telerik.WinControls.UI.ShapedForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Override4 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Override5 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Override6 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Override7 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Override8 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Override9 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainManagement))
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.StudioTree = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.WorkflowDesignerTree = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.IncidentManagementTree = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ResourcesTree = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraGroupBox5 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBarContainerControl5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ConfigurationTree = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraGroupBox6 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBarContainerControl6 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ActiveLogsTreeControl = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraGroupBox7 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTree1 = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.NameLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rename = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LowerPanel = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.StudioTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        CType(Me.WorkflowDesignerTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        CType(Me.IncidentManagementTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        Me.UltraExplorerBarContainerControl4.SuspendLayout()
        CType(Me.ResourcesTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        Me.UltraExplorerBarContainerControl5.SuspendLayout()
        CType(Me.ConfigurationTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox6.SuspendLayout()
        Me.UltraExplorerBarContainerControl6.SuspendLayout()
        CType(Me.ActiveLogsTreeControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox7.SuspendLayout()
        CType(Me.UltraTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Menu.SuspendLayout()
        CType(Me.LowerPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LowerPanel.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.StudioTree)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraGroupBox2)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(198, 374)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        Me.UltraExplorerBarContainerControl1.Visible = False
        '
        'StudioTree
        '
        Me.StudioTree.DisplayStyle = CType(2, Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle)
        Me.StudioTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StudioTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StudioTree.FullRowSelect = True
        Me.StudioTree.HideSelection = False
        Me.StudioTree.LeftImagesSize = New System.Drawing.Size(32, 32)
        Me.StudioTree.Location = New System.Drawing.Point(0, 31)
        Me.StudioTree.Name = "StudioTree"
        Override4.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Override4.SelectionType = CType(1, Infragistics.Win.UltraWinTree.SelectType)
        Me.StudioTree.Override = Override4
        Me.StudioTree.Size = New System.Drawing.Size(198, 343)
        Me.StudioTree.TabIndex = 18
        '
        'UltraGroupBox2
        '
        Appearance52.BackColor = System.Drawing.Color.Silver
        Appearance52.BackColor2 = System.Drawing.Color.DimGray
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance52.BorderColor = System.Drawing.Color.MidnightBlue
        Me.UltraGroupBox2.Appearance = Appearance52
        Me.UltraGroupBox2.BorderStyle = CType(11, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraGroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(198, 31)
        Me.UltraGroupBox2.TabIndex = 17
        '
        'UltraLabel2
        '
        Appearance20.BackColor = System.Drawing.Color.Transparent
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.TextHAlignAsString = "Left"
        Appearance20.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance20
        Me.UltraLabel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(165, 28)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Studio"
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.WorkflowDesignerTree)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraGroupBox3)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(1, 1)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(198, 374)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'WorkflowDesignerTree
        '
        Me.WorkflowDesignerTree.DisplayStyle = CType(2, Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle)
        Me.WorkflowDesignerTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkflowDesignerTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WorkflowDesignerTree.FullRowSelect = True
        Me.WorkflowDesignerTree.HideSelection = False
        Me.WorkflowDesignerTree.LeftImagesSize = New System.Drawing.Size(32, 32)
        Me.WorkflowDesignerTree.Location = New System.Drawing.Point(0, 31)
        Me.WorkflowDesignerTree.Name = "WorkflowDesignerTree"
        Override5.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Override5.SelectionType = CType(1, Infragistics.Win.UltraWinTree.SelectType)
        Me.WorkflowDesignerTree.Override = Override5
        Me.WorkflowDesignerTree.Size = New System.Drawing.Size(198, 343)
        Me.WorkflowDesignerTree.TabIndex = 19
        '
        'UltraGroupBox3
        '
        Appearance12.BackColor = System.Drawing.Color.Silver
        Appearance12.BackColor2 = System.Drawing.Color.DimGray
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.BorderColor = System.Drawing.Color.MidnightBlue
        Me.UltraGroupBox3.Appearance = Appearance12
        Me.UltraGroupBox3.BorderStyle = CType(11, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraGroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(198, 31)
        Me.UltraGroupBox3.TabIndex = 18
        '
        'UltraLabel3
        '
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance13
        Me.UltraLabel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(165, 28)
        Me.UltraLabel3.TabIndex = 0
        Me.UltraLabel3.Text = "Workflow Designer"
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.IncidentManagementTree)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraGroupBox4)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(198, 374)
        Me.UltraExplorerBarContainerControl3.TabIndex = 2
        Me.UltraExplorerBarContainerControl3.Visible = False
        '
        'IncidentManagementTree
        '
        Me.IncidentManagementTree.DisplayStyle = CType(2, Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle)
        Me.IncidentManagementTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IncidentManagementTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IncidentManagementTree.FullRowSelect = True
        Me.IncidentManagementTree.HideSelection = False
        Me.IncidentManagementTree.LeftImagesSize = New System.Drawing.Size(32, 32)
        Me.IncidentManagementTree.Location = New System.Drawing.Point(0, 31)
        Me.IncidentManagementTree.Name = "IncidentManagementTree"
        Override6.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Override6.SelectionType = CType(1, Infragistics.Win.UltraWinTree.SelectType)
        Me.IncidentManagementTree.Override = Override6
        Me.IncidentManagementTree.Size = New System.Drawing.Size(198, 343)
        Me.IncidentManagementTree.TabIndex = 20
        '
        'UltraGroupBox4
        '
        Appearance14.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance14.BackColor2 = System.Drawing.Color.DarkGray
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.Color.MidnightBlue
        Me.UltraGroupBox4.Appearance = Appearance14
        Me.UltraGroupBox4.BorderStyle = CType(11, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.UltraGroupBox4.Controls.Add(Me.UltraLabel4)
        Me.UltraGroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraGroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(198, 31)
        Me.UltraGroupBox4.TabIndex = 19
        '
        'UltraLabel4
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance15
        Me.UltraLabel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(165, 28)
        Me.UltraLabel4.TabIndex = 0
        Me.UltraLabel4.Text = "Incidents Management"
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.ResourcesTree)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.UltraGroupBox5)
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(198, 374)
        Me.UltraExplorerBarContainerControl4.TabIndex = 3
        Me.UltraExplorerBarContainerControl4.Visible = False
        '
        'ResourcesTree
        '
        Me.ResourcesTree.DisplayStyle = CType(2, Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle)
        Me.ResourcesTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResourcesTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResourcesTree.FullRowSelect = True
        Me.ResourcesTree.HideSelection = False
        Me.ResourcesTree.LeftImagesSize = New System.Drawing.Size(32, 32)
        Me.ResourcesTree.Location = New System.Drawing.Point(0, 31)
        Me.ResourcesTree.Name = "ResourcesTree"
        Override7.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Override7.SelectionType = CType(1, Infragistics.Win.UltraWinTree.SelectType)
        Me.ResourcesTree.Override = Override7
        Me.ResourcesTree.Size = New System.Drawing.Size(198, 343)
        Me.ResourcesTree.TabIndex = 21
        '
        'UltraGroupBox5
        '
        Appearance2.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2.BackColor2 = System.Drawing.Color.DarkGray
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.Color.MidnightBlue
        Me.UltraGroupBox5.Appearance = Appearance2
        Me.UltraGroupBox5.BorderStyle = CType(11, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.UltraGroupBox5.Controls.Add(Me.UltraLabel5)
        Me.UltraGroupBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraGroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.Size = New System.Drawing.Size(198, 31)
        Me.UltraGroupBox5.TabIndex = 20
        '
        'UltraLabel5
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance3
        Me.UltraLabel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(165, 28)
        Me.UltraLabel5.TabIndex = 0
        Me.UltraLabel5.Text = "Resources"
        '
        'UltraExplorerBarContainerControl5
        '
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.ConfigurationTree)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.UltraGroupBox6)
        Me.UltraExplorerBarContainerControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl5.Name = "UltraExplorerBarContainerControl5"
        Me.UltraExplorerBarContainerControl5.Size = New System.Drawing.Size(198, 374)
        Me.UltraExplorerBarContainerControl5.TabIndex = 4
        Me.UltraExplorerBarContainerControl5.Visible = False
        '
        'ConfigurationTree
        '
        Me.ConfigurationTree.DisplayStyle = CType(2, Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle)
        Me.ConfigurationTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConfigurationTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfigurationTree.FullRowSelect = True
        Me.ConfigurationTree.HideSelection = False
        Me.ConfigurationTree.LeftImagesSize = New System.Drawing.Size(32, 32)
        Me.ConfigurationTree.Location = New System.Drawing.Point(0, 31)
        Me.ConfigurationTree.Name = "ConfigurationTree"
        Override8.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Override8.SelectionType = CType(1, Infragistics.Win.UltraWinTree.SelectType)
        Me.ConfigurationTree.Override = Override8
        Me.ConfigurationTree.Size = New System.Drawing.Size(198, 343)
        Me.ConfigurationTree.TabIndex = 22
        '
        'UltraGroupBox6
        '
        Appearance53.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance53.BackColor2 = System.Drawing.Color.DarkGray
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance53.BorderColor = System.Drawing.Color.MidnightBlue
        Me.UltraGroupBox6.Appearance = Appearance53
        Me.UltraGroupBox6.BorderStyle = CType(11, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.UltraGroupBox6.Controls.Add(Me.UltraLabel6)
        Me.UltraGroupBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraGroupBox6.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox6.Name = "UltraGroupBox6"
        Me.UltraGroupBox6.Size = New System.Drawing.Size(198, 31)
        Me.UltraGroupBox6.TabIndex = 21
        '
        'UltraLabel6
        '
        Appearance54.BackColor = System.Drawing.Color.Transparent
        Appearance54.ForeColor = System.Drawing.Color.Black
        Appearance54.TextHAlignAsString = "Left"
        Appearance54.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance54
        Me.UltraLabel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(165, 28)
        Me.UltraLabel6.TabIndex = 0
        Me.UltraLabel6.Text = "Configuration"
        '
        'UltraExplorerBarContainerControl6
        '
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.ActiveLogsTreeControl)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.UltraGroupBox7)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.UltraTree1)
        Me.UltraExplorerBarContainerControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl6.Name = "UltraExplorerBarContainerControl6"
        Me.UltraExplorerBarContainerControl6.Size = New System.Drawing.Size(198, 374)
        Me.UltraExplorerBarContainerControl6.TabIndex = 5
        Me.UltraExplorerBarContainerControl6.Visible = False
        '
        'ActiveLogsTreeControl
        '
        Me.ActiveLogsTreeControl.DisplayStyle = CType(2, Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle)
        Me.ActiveLogsTreeControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActiveLogsTreeControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActiveLogsTreeControl.FullRowSelect = True
        Me.ActiveLogsTreeControl.HideSelection = False
        Me.ActiveLogsTreeControl.LeftImagesSize = New System.Drawing.Size(32, 32)
        Me.ActiveLogsTreeControl.Location = New System.Drawing.Point(0, 31)
        Me.ActiveLogsTreeControl.Name = "ActiveLogsTreeControl"
        Override9.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Override9.SelectionType = CType(1, Infragistics.Win.UltraWinTree.SelectType)
        Me.ActiveLogsTreeControl.Override = Override9
        Me.ActiveLogsTreeControl.Size = New System.Drawing.Size(198, 343)
        Me.ActiveLogsTreeControl.TabIndex = 23
        '
        'UltraGroupBox7
        '
        Appearance31.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance31.BackColor2 = System.Drawing.Color.DarkGray
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance31.BorderColor = System.Drawing.Color.MidnightBlue
        Me.UltraGroupBox7.Appearance = Appearance31
        Me.UltraGroupBox7.BorderStyle = CType(11, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.UltraGroupBox7.Controls.Add(Me.UltraLabel7)
        Me.UltraGroupBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraGroupBox7.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox7.Name = "UltraGroupBox7"
        Me.UltraGroupBox7.Size = New System.Drawing.Size(198, 31)
        Me.UltraGroupBox7.TabIndex = 22
        '
        'UltraLabel7
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance6
        Me.UltraLabel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel7.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(165, 28)
        Me.UltraLabel7.TabIndex = 0
        Me.UltraLabel7.Text = "Active Logs"
        '
        'UltraTree1
        '
        Me.UltraTree1.DisplayStyle = CType(2, Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle)
        Me.UltraTree1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTree1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraTree1.FullRowSelect = True
        Me.UltraTree1.HideSelection = False
        Me.UltraTree1.LeftImagesSize = New System.Drawing.Size(32, 32)
        Me.UltraTree1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTree1.Name = "UltraTree1"
        Override1.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Override1.SelectionType = CType(1, Infragistics.Win.UltraWinTree.SelectType)
        Me.UltraTree1.Override = Override1
        Me.UltraTree1.Size = New System.Drawing.Size(198, 374)
        Me.UltraTree1.TabIndex = 16
        '
        'NameLabel
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.FontData.SizeInPoints = 11.0!
        Appearance1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.NameLabel.Appearance = Appearance1
        Me.NameLabel.Location = New System.Drawing.Point(59, 17)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(121, 30)
        Me.NameLabel.TabIndex = 2
        Me.NameLabel.Text = "Admin Admin"
        '
        'Add
        '
        Me.Add.Name = "Add"
        Me.Add.Size = New System.Drawing.Size(117, 22)
        Me.Add.Text = "Add"
        '
        'Delete
        '
        Me.Delete.Name = "Delete"
        Me.Delete.Size = New System.Drawing.Size(117, 22)
        Me.Delete.Text = "Delete"
        '
        'Rename
        '
        Me.Rename.Name = "Rename"
        Me.Rename.Size = New System.Drawing.Size(117, 22)
        Me.Rename.Text = "Rename"
        '
        'Menu
        '
        Me.Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Add, Me.Delete, Me.Rename})
        Me.Menu.Name = "Menu"
        Me.Menu.Size = New System.Drawing.Size(118, 70)
        Me.Menu.Text = "Menu"
        '
        'LowerPanel
        '
        Appearance4.BackColor = System.Drawing.Color.Gainsboro
        Appearance4.BackColor2 = System.Drawing.Color.Gray
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.LowerPanel.Appearance = Appearance4
        Me.LowerPanel.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.LowerPanel.Controls.Add(Me.UltraLabel1)
        Me.LowerPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LowerPanel.Location = New System.Drawing.Point(0, 670)
        Me.LowerPanel.Name = "LowerPanel"
        Me.LowerPanel.Size = New System.Drawing.Size(1000, 30)
        Me.LowerPanel.TabIndex = 75
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.UltraLabel1.Appearance = Appearance5
        Me.UltraLabel1.Location = New System.Drawing.Point(890, 6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(106, 14)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Powered by Renvelin"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraExplorerBar1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 670)
        Me.SplitContainer1.SplitterDistance = 204
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 76
        '
        'UltraExplorerBar1
        '
        Appearance28.FontData.SizeInPoints = 9.0!
        Appearance28.ForeColor = System.Drawing.Color.Black
        Me.UltraExplorerBar1.Appearance = Appearance28
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl5)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl6)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExplorerBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup2.Key = "Studio"
        Appearance21.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        UltraExplorerBarGroup2.Settings.AppearancesLarge.HeaderAppearance = Appearance21
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance23.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(136, Byte), Integer))
        UltraExplorerBarGroup2.Settings.AppearancesLarge.HeaderHotTrackAppearance = Appearance23
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance16.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        UltraExplorerBarGroup2.Settings.AppearancesLarge.SelectedHeaderAppearance = Appearance16
        Appearance38.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        UltraExplorerBarGroup2.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance38
        UltraExplorerBarGroup2.Settings.NavigationPaneCollapsedGroupAreaText = ""
        UltraExplorerBarGroup2.Settings.ShowToolTips = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup2.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup2.Text = "Studio"
        UltraExplorerBarGroup2.ToolTipText = "Studio"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup3.Key = "Workflow Designer"
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        UltraExplorerBarGroup3.Settings.AppearancesLarge.HeaderAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(136, Byte), Integer))
        UltraExplorerBarGroup3.Settings.AppearancesLarge.HeaderHotTrackAppearance = Appearance8
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance9.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        UltraExplorerBarGroup3.Settings.AppearancesLarge.SelectedHeaderAppearance = Appearance9
        Appearance48.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        UltraExplorerBarGroup3.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance48
        UltraExplorerBarGroup3.Settings.ShowToolTips = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup3.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup3.Text = "Workflow Designer"
        UltraExplorerBarGroup3.ToolTipText = "Workflow Designer"
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup4.Key = "Incidents Management"
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        UltraExplorerBarGroup4.Settings.AppearancesLarge.HeaderAppearance = Appearance10
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance11.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(136, Byte), Integer))
        UltraExplorerBarGroup4.Settings.AppearancesLarge.HeaderHotTrackAppearance = Appearance11
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance17.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        UltraExplorerBarGroup4.Settings.AppearancesLarge.SelectedHeaderAppearance = Appearance17
        Appearance49.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        UltraExplorerBarGroup4.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance49
        UltraExplorerBarGroup4.Settings.ShowToolTips = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup4.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup4.Text = "Incidents Management"
        UltraExplorerBarGroup4.ToolTipText = "Incidents Management"
        UltraExplorerBarGroup5.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup5.Key = "Resources"
        Appearance18.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        UltraExplorerBarGroup5.Settings.AppearancesLarge.HeaderAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance19.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(136, Byte), Integer))
        UltraExplorerBarGroup5.Settings.AppearancesLarge.HeaderHotTrackAppearance = Appearance19
        Appearance51.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance51.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        UltraExplorerBarGroup5.Settings.AppearancesLarge.SelectedHeaderAppearance = Appearance51
        Appearance50.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        UltraExplorerBarGroup5.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance50
        UltraExplorerBarGroup5.Settings.ShowToolTips = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup5.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup5.Text = "Resources"
        UltraExplorerBarGroup5.ToolTipText = "Resources"
        UltraExplorerBarGroup6.Container = Me.UltraExplorerBarContainerControl5
        UltraExplorerBarGroup6.Key = "Configuration"
        Appearance32.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        UltraExplorerBarGroup6.Settings.AppearancesLarge.HeaderAppearance = Appearance32
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance26.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(136, Byte), Integer))
        UltraExplorerBarGroup6.Settings.AppearancesLarge.HeaderHotTrackAppearance = Appearance26
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance27.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        UltraExplorerBarGroup6.Settings.AppearancesLarge.SelectedHeaderAppearance = Appearance27
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        UltraExplorerBarGroup6.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance39
        UltraExplorerBarGroup6.Settings.ShowToolTips = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup6.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup6.Text = "Configuration"
        UltraExplorerBarGroup6.ToolTipText = "Configuration"
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl6
        UltraExplorerBarGroup1.Key = "Active Logs"
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        UltraExplorerBarGroup1.Settings.AppearancesLarge.HeaderAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance30.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(136, Byte), Integer))
        UltraExplorerBarGroup1.Settings.AppearancesLarge.HeaderHotTrackAppearance = Appearance30
        Appearance41.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance41.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        UltraExplorerBarGroup1.Settings.AppearancesLarge.SelectedHeaderAppearance = Appearance41
        Appearance40.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        UltraExplorerBarGroup1.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance40
        UltraExplorerBarGroup1.Settings.ShowToolTips = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup1.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup1.Text = "Active Logs"
        UltraExplorerBarGroup1.ToolTipText = "Active Logs"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4, UltraExplorerBarGroup5, UltraExplorerBarGroup6, UltraExplorerBarGroup1})
        Me.UltraExplorerBar1.GroupSettings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraExplorerBar1.GroupSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraExplorerBar1.GroupSettings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
        Appearance42.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance42.BackColor2 = System.Drawing.Color.DarkGray
        Me.UltraExplorerBar1.GroupSettings.AppearancesLarge.HeaderAppearance = Appearance42
        Me.UltraExplorerBar1.GroupSettings.HeaderButtonStyle = CType(13, Infragistics.Win.UIElementButtonStyle)
        Me.UltraExplorerBar1.GroupSettings.NavigationAllowHide = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraExplorerBar1.GroupSettings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraExplorerBar1.GroupSettings.ShowInkButton = CType(3, Infragistics.Win.ShowInkButton)
        Me.UltraExplorerBar1.GroupSettings.ShowToolTips = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraExplorerBar1.GroupSettings.Style = CType(4, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.NavigationAllowGroupReorder = False
        Me.UltraExplorerBar1.NavigationCurrentGroupAreaHeaderVisible = False
        Appearance46.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance46.BackColor2 = System.Drawing.Color.DarkGray
        Me.UltraExplorerBar1.NavigationOverflowButtonAreaAppearance = Appearance46
        Me.UltraExplorerBar1.SettingsKey = "Main.UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(200, 666)
        Me.UltraExplorerBar1.Style = CType(3, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle)
        Me.UltraExplorerBar1.TabIndex = 1
        Me.UltraExplorerBar1.UseLargeGroupHeaderImages = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraExplorerBar1.ViewStyle = CType(4, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle)
        '
        'MainManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.LowerPanel)
        Me.Name = "MainManagement"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        CType(Me.StudioTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        CType(Me.WorkflowDesignerTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        CType(Me.IncidentManagementTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl4.ResumeLayout(False)
        CType(Me.ResourcesTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox5.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl5.ResumeLayout(False)
        CType(Me.ConfigurationTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox6.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl6.ResumeLayout(False)
        CType(Me.ActiveLogsTreeControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox7.ResumeLayout(False)
        CType(Me.UltraTree1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Menu.ResumeLayout(False)
        CType(Me.LowerPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LowerPanel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LowerPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents StudioTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents WorkflowDesignerTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents IncidentManagementTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ResourcesTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ConfigurationTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraGroupBox6 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ActiveLogsTreeControl As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraGroupBox7 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTree1 As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents NameLabel As Infragistics.Win.Misc.UltraLabel
End Class
