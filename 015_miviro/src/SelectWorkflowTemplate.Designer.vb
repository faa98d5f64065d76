<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectWorkflowTemplate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectWorkflowTemplate))
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton
        Me.UltraListView1 = New Infragistics.Win.UltraWinListView.UltraListView
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.ViewTypeCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.BackFolderBtn = New Infragistics.Win.Misc.UltraButton
        Me.FolderTxt = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.UltraListView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.ViewTypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FolderTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.UltraListView1)
        Me.BackPanel.Controls.Add(Me.UltraGroupBox1)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(736, 356)
        Me.BackPanel.TabIndex = 11
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(568, 321)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 63
        Me.CancelBtn.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.OKBtn.Location = New System.Drawing.Point(649, 321)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 64
        Me.OKBtn.Text = "&OK"
        '
        'UltraListView1
        '
        Me.UltraListView1.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraListView1.ItemSettings.HotTracking = True
        Me.UltraListView1.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Extended
        Me.UltraListView1.Location = New System.Drawing.Point(3, 31)
        Me.UltraListView1.MainColumn.AllowMoving = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraListView1.Name = "UltraListView1"
        Me.UltraListView1.Size = New System.Drawing.Size(730, 279)
        Me.UltraListView1.TabIndex = 0
        Me.UltraListView1.Text = "UltraListView1"
        Me.UltraListView1.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Thumbnails
        Me.UltraListView1.ViewSettingsThumbnails.ImageSize = New System.Drawing.Size(32, 32)
        '
        'UltraGroupBox1
        '
        Appearance43.BackColor = System.Drawing.Color.Silver
        Appearance43.BackColor2 = System.Drawing.Color.DimGray
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance43.BorderColor = System.Drawing.Color.MidnightBlue
        Me.UltraGroupBox1.Appearance = Appearance43
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSolid
        Me.UltraGroupBox1.Controls.Add(Me.SplitContainer1)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraGroupBox1.Location = New System.Drawing.Point(3, 0)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(730, 31)
        Me.UltraGroupBox1.TabIndex = 62
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(185, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ViewTypeCB)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BackFolderBtn)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.FolderTxt)
        Me.SplitContainer1.Size = New System.Drawing.Size(541, 28)
        Me.SplitContainer1.SplitterDistance = 174
        Me.SplitContainer1.TabIndex = 103
        '
        'ViewTypeCB
        '
        Me.ViewTypeCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.ViewTypeCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.ViewTypeCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem1.DataValue = "ValueListItem2"
        ValueListItem1.DisplayText = "Details"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "List"
        ValueListItem3.DataValue = "ValueListItem0"
        ValueListItem3.DisplayText = "Thumbnails"
        Me.ViewTypeCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.ViewTypeCB.Location = New System.Drawing.Point(6, 4)
        Me.ViewTypeCB.Name = "ViewTypeCB"
        Me.ViewTypeCB.Size = New System.Drawing.Size(90, 21)
        Me.ViewTypeCB.TabIndex = 1
        Me.ViewTypeCB.Text = "Thumbnails"
        '
        'BackFolderBtn
        '
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance25.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance25.ForeColor = System.Drawing.Color.White
        Appearance25.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Appearance25.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
        Appearance25.TextHAlignAsString = "Left"
        Me.BackFolderBtn.Appearance = Appearance25
        Me.BackFolderBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.BackFolderBtn.Enabled = False
        Appearance39.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance39.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance39.BorderColor = System.Drawing.Color.DarkOrange
        Appearance39.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance39.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.BackFolderBtn.HotTrackAppearance = Appearance39
        Me.BackFolderBtn.ImageSize = New System.Drawing.Size(20, 20)
        Me.BackFolderBtn.Location = New System.Drawing.Point(102, 3)
        Me.BackFolderBtn.Name = "BackFolderBtn"
        Appearance18.BorderColor = System.Drawing.Color.Transparent
        Appearance18.BorderColor2 = System.Drawing.Color.Transparent
        Me.BackFolderBtn.PressedAppearance = Appearance18
        Me.BackFolderBtn.ShowFocusRect = False
        Me.BackFolderBtn.ShowOutline = False
        Me.BackFolderBtn.Size = New System.Drawing.Size(69, 22)
        Me.BackFolderBtn.TabIndex = 2
        Me.BackFolderBtn.Tag = "Back"
        Me.BackFolderBtn.Text = "Back"
        Me.BackFolderBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.BackFolderBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'FolderTxt
        '
        Me.FolderTxt.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.FolderTxt.Location = New System.Drawing.Point(3, 4)
        Me.FolderTxt.Name = "FolderTxt"
        Me.FolderTxt.Size = New System.Drawing.Size(357, 21)
        Me.FolderTxt.TabIndex = 3
        '
        'UltraLabel1
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Appearance11.ForeColor = System.Drawing.Color.White
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance11
        Me.UltraLabel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(182, 28)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Best Practice Templates"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "fluxdiagram_level_32.ico")
        Me.ImageList1.Images.SetKeyName(1, "folder_32.ico")
        '
        'SelectWorkflowTemplate
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(736, 356)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectWorkflowTemplate"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.UltraListView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.ViewTypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FolderTxt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraListView1 As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents FolderTxt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ViewTypeCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents BackFolderBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton

End Class
