<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IncidentManagemenet
    Inherits System.Windows.Forms.Form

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
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IncidentManagemenet))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.DetailsGrid = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.RemarksGrid = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.SolutionsGrid = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.HistoryGrid = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.UltraButton2 = New Infragistics.Win.Misc.UltraButton
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.InstancesGrid = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.WorkflowControlBox = New Infragistics.Win.Misc.UltraGroupBox
        Me.RunworkflowBtn = New Infragistics.Win.Misc.UltraButton
        Me.StopBtn = New Infragistics.Win.Misc.UltraButton
        Me.ContinueBtn = New Infragistics.Win.Misc.UltraButton
        Me.PauseBtn = New Infragistics.Win.Misc.UltraButton
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.AssigmnetControlBox = New Infragistics.Win.Misc.UltraGroupBox
        Me.AssignSiteBtn = New Infragistics.Win.Misc.UltraButton
        Me.TakeOwnerBtn = New Infragistics.Win.Misc.UltraButton
        Me.AssignToBtn = New Infragistics.Win.Misc.UltraButton
        Me.IncidentControlBox = New Infragistics.Win.Misc.UltraGroupBox
        Me.RemarkBtn = New Infragistics.Win.Misc.UltraButton
        Me.StatusBtn = New Infragistics.Win.Misc.UltraButton
        Me.ResetBtn = New Infragistics.Win.Misc.UltraButton
        Me.CloseBtn = New Infragistics.Win.Misc.UltraButton
        Me.HoursLb = New System.Windows.Forms.Label
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.MTTRLb = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.DetailsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.RemarksGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.SolutionsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.HistoryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.InstancesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WorkflowControlBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WorkflowControlBox.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AssigmnetControlBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AssigmnetControlBox.SuspendLayout()
        CType(Me.IncidentControlBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IncidentControlBox.SuspendLayout()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.DetailsGrid)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 20)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(536, 147)
        '
        'DetailsGrid
        '
        Me.DetailsGrid.AllowDrop = True
        Me.DetailsGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailsGrid.HorizontalThumbTrack = True
        Me.DetailsGrid.Location = New System.Drawing.Point(0, 0)
        Me.DetailsGrid.Name = "DetailsGrid"
        Me.DetailsGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeDisplayText
        Me.DetailsGrid.Size = New System.Drawing.Size(536, 147)
        Me.DetailsGrid.SmartSizeBox = False
        Me.DetailsGrid.TabIndex = 49
        Me.DetailsGrid.Text = "GridControl1"
        Me.DetailsGrid.UseRightToLeftCompatibleTextBox = True
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.RemarksGrid)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(536, 147)
        '
        'RemarksGrid
        '
        Me.RemarksGrid.AllowDrop = True
        Me.RemarksGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RemarksGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RemarksGrid.HorizontalThumbTrack = True
        Me.RemarksGrid.Location = New System.Drawing.Point(0, 0)
        Me.RemarksGrid.Name = "RemarksGrid"
        Me.RemarksGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeDisplayText
        Me.RemarksGrid.Size = New System.Drawing.Size(536, 147)
        Me.RemarksGrid.SmartSizeBox = False
        Me.RemarksGrid.TabIndex = 48
        Me.RemarksGrid.Text = "GridControl1"
        Me.RemarksGrid.UseRightToLeftCompatibleTextBox = True
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.SolutionsGrid)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(536, 147)
        '
        'SolutionsGrid
        '
        Me.SolutionsGrid.AllowDrop = True
        Me.SolutionsGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SolutionsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SolutionsGrid.HorizontalThumbTrack = True
        Me.SolutionsGrid.Location = New System.Drawing.Point(0, 0)
        Me.SolutionsGrid.Name = "SolutionsGrid"
        Me.SolutionsGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeDisplayText
        Me.SolutionsGrid.Size = New System.Drawing.Size(536, 147)
        Me.SolutionsGrid.SmartSizeBox = False
        Me.SolutionsGrid.TabIndex = 49
        Me.SolutionsGrid.Text = "GridControl2"
        Me.SolutionsGrid.UseRightToLeftCompatibleTextBox = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(536, 147)
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Appearance4.BackColor = System.Drawing.Color.Silver
        Appearance4.BackColor2 = System.Drawing.Color.DimGray
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance4
        Me.UltraGroupBox3.Controls.Add(Me.HistoryGrid)
        Me.UltraGroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance5.BackColor = System.Drawing.Color.Silver
        Appearance5.BackColor2 = System.Drawing.Color.DimGray
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance5.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox3.HeaderAppearance = Appearance5
        Me.UltraGroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(376, 177)
        Me.UltraGroupBox3.TabIndex = 1
        Me.UltraGroupBox3.Text = "History"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'HistoryGrid
        '
        Me.HistoryGrid.AllowDrop = True
        Me.HistoryGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HistoryGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryGrid.HorizontalThumbTrack = True
        Me.HistoryGrid.Location = New System.Drawing.Point(1, 20)
        Me.HistoryGrid.Name = "HistoryGrid"
        Me.HistoryGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeDisplayText
        Me.HistoryGrid.Size = New System.Drawing.Size(374, 156)
        Me.HistoryGrid.SmartSizeBox = False
        Me.HistoryGrid.TabIndex = 47
        Me.HistoryGrid.Text = "HistoryGrid"
        Me.HistoryGrid.UseRightToLeftCompatibleTextBox = True
        '
        'UltraButton2
        '
        Me.UltraButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraButton2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.UltraButton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UltraButton2.Location = New System.Drawing.Point(901, 601)
        Me.UltraButton2.Name = "UltraButton2"
        Me.UltraButton2.Size = New System.Drawing.Size(75, 23)
        Me.UltraButton2.TabIndex = 52
        Me.UltraButton2.Text = "&Close"
        Me.UltraButton2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Location = New System.Drawing.Point(438, 422)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.UltraTabControl1.Size = New System.Drawing.Size(538, 168)
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Appearance13.BackColor = System.Drawing.Color.Silver
        Appearance13.BackColor2 = System.Drawing.Color.DimGray
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.UltraTabControl1.TabHeaderAreaAppearance = Appearance13
        Me.UltraTabControl1.TabIndex = 60
        Appearance7.BackColor = System.Drawing.Color.Silver
        Appearance7.BackColor2 = System.Drawing.Color.DimGray
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.ForeColor = System.Drawing.Color.White
        UltraTab1.Appearance = Appearance7
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "Details"
        Appearance8.BackColor = System.Drawing.Color.Silver
        Appearance8.BackColor2 = System.Drawing.Color.DimGray
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.ForeColor = System.Drawing.Color.White
        UltraTab3.Appearance = Appearance8
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Remarks"
        Appearance9.BackColor = System.Drawing.Color.Silver
        Appearance9.BackColor2 = System.Drawing.Color.DimGray
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.ForeColor = System.Drawing.Color.White
        UltraTab2.Appearance = Appearance9
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Knowledge Base"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab3, UltraTab2})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(515, 152)
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.FontData.BoldAsString = "False"
        Appearance1.ForeColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox2.Appearance = Appearance1
        Me.UltraGroupBox2.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Appearance20.BackColor = System.Drawing.Color.Silver
        Appearance20.BackColor2 = System.Drawing.Color.DimGray
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance20
        Me.UltraGroupBox2.Controls.Add(Me.InstancesGrid)
        Me.UltraGroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance18.BackColor = System.Drawing.Color.Silver
        Appearance18.BackColor2 = System.Drawing.Color.DimGray
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance18.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox2.HeaderAppearance = Appearance18
        Me.UltraGroupBox2.Location = New System.Drawing.Point(392, 12)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(584, 177)
        Me.UltraGroupBox2.TabIndex = 0
        Me.UltraGroupBox2.Text = "Instances"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'InstancesGrid
        '
        Me.InstancesGrid.AllowDrop = True
        Me.InstancesGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InstancesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InstancesGrid.HorizontalThumbTrack = True
        Me.InstancesGrid.Location = New System.Drawing.Point(1, 20)
        Me.InstancesGrid.Name = "InstancesGrid"
        Me.InstancesGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeDisplayText
        Me.InstancesGrid.Size = New System.Drawing.Size(582, 156)
        Me.InstancesGrid.SmartSizeBox = False
        Me.InstancesGrid.TabIndex = 47
        Me.InstancesGrid.Text = "InstancesGrid"
        Me.InstancesGrid.UseRightToLeftCompatibleTextBox = True
        '
        'WorkflowControlBox
        '
        Me.WorkflowControlBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003IconAreaDivider
        Me.WorkflowControlBox.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Left
        Appearance6.BackColor = System.Drawing.Color.Silver
        Appearance6.BackColor2 = System.Drawing.Color.DimGray
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.WorkflowControlBox.ContentAreaAppearance = Appearance6
        Me.WorkflowControlBox.Controls.Add(Me.RunworkflowBtn)
        Me.WorkflowControlBox.Controls.Add(Me.StopBtn)
        Me.WorkflowControlBox.Controls.Add(Me.ContinueBtn)
        Me.WorkflowControlBox.Controls.Add(Me.PauseBtn)
        Me.WorkflowControlBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance15.BackColor = System.Drawing.Color.Silver
        Appearance15.BackColor2 = System.Drawing.Color.DimGray
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance15.ForeColor = System.Drawing.Color.White
        Me.WorkflowControlBox.HeaderAppearance = Appearance15
        Me.WorkflowControlBox.Location = New System.Drawing.Point(294, 422)
        Me.WorkflowControlBox.Name = "WorkflowControlBox"
        Me.WorkflowControlBox.Size = New System.Drawing.Size(138, 167)
        Me.WorkflowControlBox.TabIndex = 57
        Me.WorkflowControlBox.Text = "Workflow"
        Me.WorkflowControlBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'RunworkflowBtn
        '
        Me.RunworkflowBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RunworkflowBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.RunworkflowBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.RunworkflowBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RunworkflowBtn.Location = New System.Drawing.Point(16, 124)
        Me.RunworkflowBtn.Name = "RunworkflowBtn"
        Me.RunworkflowBtn.Size = New System.Drawing.Size(105, 23)
        Me.RunworkflowBtn.TabIndex = 59
        Me.RunworkflowBtn.Text = "Run &Workflow"
        Me.RunworkflowBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'StopBtn
        '
        Me.StopBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StopBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.StopBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.StopBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StopBtn.Location = New System.Drawing.Point(16, 37)
        Me.StopBtn.Name = "StopBtn"
        Me.StopBtn.Size = New System.Drawing.Size(105, 23)
        Me.StopBtn.TabIndex = 53
        Me.StopBtn.Text = "St&op"
        Me.StopBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ContinueBtn
        '
        Me.ContinueBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContinueBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.ContinueBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ContinueBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContinueBtn.Location = New System.Drawing.Point(16, 66)
        Me.ContinueBtn.Name = "ContinueBtn"
        Me.ContinueBtn.Size = New System.Drawing.Size(105, 23)
        Me.ContinueBtn.TabIndex = 56
        Me.ContinueBtn.Text = "Co&ntinue"
        Me.ContinueBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'PauseBtn
        '
        Me.PauseBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PauseBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.PauseBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.PauseBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PauseBtn.Location = New System.Drawing.Point(16, 95)
        Me.PauseBtn.Name = "PauseBtn"
        Me.PauseBtn.Size = New System.Drawing.Size(105, 23)
        Me.PauseBtn.TabIndex = 54
        Me.PauseBtn.Text = "&Pause"
        Me.PauseBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox4.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Appearance14.BackColor = System.Drawing.Color.Silver
        Appearance14.BackColor2 = System.Drawing.Color.DimGray
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance14
        Me.UltraGroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance16.BackColor = System.Drawing.Color.Silver
        Appearance16.BackColor2 = System.Drawing.Color.DimGray
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance16.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox4.HeaderAppearance = Appearance16
        Me.UltraGroupBox4.Location = New System.Drawing.Point(12, 195)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(964, 211)
        Me.UltraGroupBox4.TabIndex = 2
        Me.UltraGroupBox4.Text = "Active Logs"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'AssigmnetControlBox
        '
        Me.AssigmnetControlBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003IconAreaDivider
        Me.AssigmnetControlBox.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Left
        Appearance3.BackColor = System.Drawing.Color.Silver
        Appearance3.BackColor2 = System.Drawing.Color.DimGray
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.AssigmnetControlBox.ContentAreaAppearance = Appearance3
        Me.AssigmnetControlBox.Controls.Add(Me.AssignSiteBtn)
        Me.AssigmnetControlBox.Controls.Add(Me.TakeOwnerBtn)
        Me.AssigmnetControlBox.Controls.Add(Me.AssignToBtn)
        Me.AssigmnetControlBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance11.BackColor = System.Drawing.Color.Silver
        Appearance11.BackColor2 = System.Drawing.Color.DimGray
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance11.ForeColor = System.Drawing.Color.White
        Me.AssigmnetControlBox.HeaderAppearance = Appearance11
        Me.AssigmnetControlBox.Location = New System.Drawing.Point(150, 422)
        Me.AssigmnetControlBox.Name = "AssigmnetControlBox"
        Me.AssigmnetControlBox.Size = New System.Drawing.Size(138, 167)
        Me.AssigmnetControlBox.TabIndex = 59
        Me.AssigmnetControlBox.Text = "Assigment"
        Me.AssigmnetControlBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'AssignSiteBtn
        '
        Me.AssignSiteBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AssignSiteBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.AssignSiteBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AssignSiteBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AssignSiteBtn.Location = New System.Drawing.Point(16, 124)
        Me.AssignSiteBtn.Name = "AssignSiteBtn"
        Me.AssignSiteBtn.Size = New System.Drawing.Size(105, 23)
        Me.AssignSiteBtn.TabIndex = 57
        Me.AssignSiteBtn.Text = "Ass&ign Site"
        Me.AssignSiteBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'TakeOwnerBtn
        '
        Me.TakeOwnerBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TakeOwnerBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.TakeOwnerBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.TakeOwnerBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TakeOwnerBtn.Location = New System.Drawing.Point(16, 37)
        Me.TakeOwnerBtn.Name = "TakeOwnerBtn"
        Me.TakeOwnerBtn.Size = New System.Drawing.Size(105, 23)
        Me.TakeOwnerBtn.TabIndex = 53
        Me.TakeOwnerBtn.Text = "&Take Ownership"
        Me.TakeOwnerBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'AssignToBtn
        '
        Me.AssignToBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AssignToBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.AssignToBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AssignToBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AssignToBtn.Location = New System.Drawing.Point(16, 66)
        Me.AssignToBtn.Name = "AssignToBtn"
        Me.AssignToBtn.Size = New System.Drawing.Size(105, 23)
        Me.AssignToBtn.TabIndex = 56
        Me.AssignToBtn.Text = "&Assign To"
        Me.AssignToBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'IncidentControlBox
        '
        Me.IncidentControlBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003IconAreaDivider
        Me.IncidentControlBox.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Left
        Appearance2.BackColor = System.Drawing.Color.Silver
        Appearance2.BackColor2 = System.Drawing.Color.DimGray
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.IncidentControlBox.ContentAreaAppearance = Appearance2
        Me.IncidentControlBox.Controls.Add(Me.RemarkBtn)
        Me.IncidentControlBox.Controls.Add(Me.StatusBtn)
        Me.IncidentControlBox.Controls.Add(Me.ResetBtn)
        Me.IncidentControlBox.Controls.Add(Me.CloseBtn)
        Me.IncidentControlBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance17.BackColor = System.Drawing.Color.Silver
        Appearance17.BackColor2 = System.Drawing.Color.DimGray
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance17.ForeColor = System.Drawing.Color.White
        Me.IncidentControlBox.HeaderAppearance = Appearance17
        Me.IncidentControlBox.Location = New System.Drawing.Point(14, 422)
        Me.IncidentControlBox.Name = "IncidentControlBox"
        Me.IncidentControlBox.Size = New System.Drawing.Size(130, 167)
        Me.IncidentControlBox.TabIndex = 58
        Me.IncidentControlBox.Text = "Incident"
        Me.IncidentControlBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'RemarkBtn
        '
        Me.RemarkBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemarkBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.RemarkBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.RemarkBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemarkBtn.Location = New System.Drawing.Point(11, 124)
        Me.RemarkBtn.Name = "RemarkBtn"
        Me.RemarkBtn.Size = New System.Drawing.Size(105, 23)
        Me.RemarkBtn.TabIndex = 58
        Me.RemarkBtn.Text = "Add R&emark"
        Me.RemarkBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'StatusBtn
        '
        Me.StatusBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.StatusBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.StatusBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBtn.Location = New System.Drawing.Point(11, 95)
        Me.StatusBtn.Name = "StatusBtn"
        Me.StatusBtn.Size = New System.Drawing.Size(105, 23)
        Me.StatusBtn.TabIndex = 57
        Me.StatusBtn.Text = "&Status Message"
        Me.StatusBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ResetBtn
        '
        Me.ResetBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.ResetBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ResetBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetBtn.Location = New System.Drawing.Point(11, 66)
        Me.ResetBtn.Name = "ResetBtn"
        Me.ResetBtn.Size = New System.Drawing.Size(105, 23)
        Me.ResetBtn.TabIndex = 56
        Me.ResetBtn.Text = "&Reset"
        Me.ResetBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'CloseBtn
        '
        Me.CloseBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.CloseBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseBtn.Location = New System.Drawing.Point(11, 37)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(105, 23)
        Me.CloseBtn.TabIndex = 55
        Me.CloseBtn.Text = "Clos&e"
        Me.CloseBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'HoursLb
        '
        Me.HoursLb.AutoSize = True
        Me.HoursLb.BackColor = System.Drawing.Color.Transparent
        Me.HoursLb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HoursLb.ForeColor = System.Drawing.Color.DarkGreen
        Me.HoursLb.Location = New System.Drawing.Point(122, 602)
        Me.HoursLb.Name = "HoursLb"
        Me.HoursLb.Size = New System.Drawing.Size(64, 18)
        Me.HoursLb.TabIndex = 61
        Me.HoursLb.Text = "00:00:00"
        '
        'BackPanel
        '
        Appearance19.BackColor = System.Drawing.Color.Silver
        Appearance19.BackColor2 = System.Drawing.Color.DimGray
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.BackPanel.Appearance = Appearance19
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003IconAreaDivider
        Me.BackPanel.Controls.Add(Me.UltraButton2)
        Me.BackPanel.Controls.Add(Me.WorkflowControlBox)
        Me.BackPanel.Controls.Add(Me.UltraTabControl1)
        Me.BackPanel.Controls.Add(Me.MTTRLb)
        Me.BackPanel.Controls.Add(Me.Label2)
        Me.BackPanel.Controls.Add(Me.Label1)
        Me.BackPanel.Controls.Add(Me.HoursLb)
        Me.BackPanel.Controls.Add(Me.IncidentControlBox)
        Me.BackPanel.Controls.Add(Me.AssigmnetControlBox)
        Me.BackPanel.Controls.Add(Me.UltraGroupBox4)
        Me.BackPanel.Controls.Add(Me.UltraGroupBox2)
        Me.BackPanel.Controls.Add(Me.UltraGroupBox3)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(995, 631)
        Me.BackPanel.TabIndex = 61
        '
        'MTTRLb
        '
        Me.MTTRLb.AutoSize = True
        Me.MTTRLb.BackColor = System.Drawing.Color.Transparent
        Me.MTTRLb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MTTRLb.ForeColor = System.Drawing.Color.DarkGreen
        Me.MTTRLb.Location = New System.Drawing.Point(262, 602)
        Me.MTTRLb.Name = "MTTRLb"
        Me.MTTRLb.Size = New System.Drawing.Size(64, 18)
        Me.MTTRLb.TabIndex = 66
        Me.MTTRLb.Text = "00:00:00"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(206, 602)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 18)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "MTTR"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(19, 602)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 18)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Time Opened"
        '
        'IncidentManagemenet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseBtn
        Me.ClientSize = New System.Drawing.Size(995, 631)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "IncidentManagemenet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Incident Console"
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.DetailsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.RemarksGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.SolutionsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.HistoryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.InstancesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WorkflowControlBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WorkflowControlBox.ResumeLayout(False)
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AssigmnetControlBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AssigmnetControlBox.ResumeLayout(False)
        CType(Me.IncidentControlBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IncidentControlBox.ResumeLayout(False)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents HistoryGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents UltraButton2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents RemarksGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents SolutionsGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DetailsGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents InstancesGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents WorkflowControlBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents RunworkflowBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StopBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ContinueBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PauseBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents AssigmnetControlBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TakeOwnerBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents AssignToBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents IncidentControlBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents RemarkBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ResetBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CloseBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents HoursLb As System.Windows.Forms.Label
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MTTRLb As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents AssignSiteBtn As Infragistics.Win.Misc.UltraButton
End Class
