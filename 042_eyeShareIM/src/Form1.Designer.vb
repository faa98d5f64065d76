<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim GridBaseStyle1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim GridBaseStyle2 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim GridBaseStyle3 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim GridBaseStyle4 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim GridRangeStyle1 As Syncfusion.Windows.Forms.Grid.GridRangeStyle = New Syncfusion.Windows.Forms.Grid.GridRangeStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.RibbonControlAdv1 = New Syncfusion.Windows.Forms.Tools.RibbonControlAdv
        Me.ToolStripTabItem1 = New Syncfusion.Windows.Forms.Tools.ToolStripTabItem
        Me.ToolStripEx1 = New Syncfusion.Windows.Forms.Tools.ToolStripEx
        Me.AcceptButton = New System.Windows.Forms.ToolStripButton
        Me.DeclineButton = New System.Windows.Forms.ToolStripButton
        Me.MessageButton = New System.Windows.Forms.ToolStripButton
        Me.SettingsButton = New System.Windows.Forms.ToolStripButton
        Me.ClearButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.HideButton = New System.Windows.Forms.ToolStripButton
        Me.ExitButton = New Syncfusion.Windows.Forms.Tools.OfficeButton
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CustomPanel1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.GridControl1 = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.WaveExCtrl1 = New TAPIEx.WaveExNet.WaveExControl
        CType(Me.RibbonControlAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonControlAdv1.SuspendLayout()
        Me.ToolStripTabItem1.Panel.SuspendLayout()
        Me.ToolStripEx1.SuspendLayout()
        CType(Me.CustomPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControlAdv1
        '
        Me.RibbonControlAdv1.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonControlAdv1.Dock = Syncfusion.Windows.Forms.Tools.DockStyleEx.Top
        Me.RibbonControlAdv1.Header.AddMainItem(Me.ToolStripTabItem1)
        Me.RibbonControlAdv1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControlAdv1.Name = "RibbonControlAdv1"
        Me.RibbonControlAdv1.OfficeColorScheme = Syncfusion.Windows.Forms.Tools.ToolStripEx.ColorScheme.Silver
        '
        '
        '
        Me.RibbonControlAdv1.OfficeMenu.AuxPanel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitButton})
        Me.RibbonControlAdv1.OfficeMenu.Name = "OfficeMenu"
        Me.RibbonControlAdv1.OfficeMenu.Size = New System.Drawing.Size(60, 71)
        Me.RibbonControlAdv1.Size = New System.Drawing.Size(520, 112)
        Me.RibbonControlAdv1.SystemText.QuickAccessDialogDropDownName = "Start menu"
        Me.RibbonControlAdv1.TabIndex = 0
        Me.RibbonControlAdv1.Text = "RibbonControlAdv1"
        '
        'ToolStripTabItem1
        '
        Me.ToolStripTabItem1.Name = "ToolStripTabItem1"
        '
        '
        '
        Me.ToolStripTabItem1.Panel.Controls.Add(Me.ToolStripEx1)
        Me.ToolStripTabItem1.Panel.Name = "RibbonPanel1"
        Me.ToolStripTabItem1.Panel.ScrollPosition = 0
        Me.ToolStripTabItem1.Panel.TabIndex = 2
        Me.ToolStripTabItem1.Panel.Text = "Controls"
        Me.ToolStripTabItem1.Position = 0
        Me.ToolStripTabItem1.Size = New System.Drawing.Size(51, 19)
        Me.ToolStripTabItem1.Text = "Controls"
        '
        'ToolStripEx1
        '
        Me.ToolStripEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStripEx1.AutoSize = False
        Me.ToolStripEx1.BorderStyle = Syncfusion.Windows.Forms.Tools.ToolStripBorderStyle.Etched
        Me.ToolStripEx1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripEx1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripEx1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.ToolStripEx1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripEx1.Image = Nothing
        Me.ToolStripEx1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AcceptButton, Me.DeclineButton, Me.MessageButton, Me.SettingsButton, Me.ClearButton, Me.ToolStripButton1, Me.ToolStripLabel1, Me.HideButton})
        Me.ToolStripEx1.Location = New System.Drawing.Point(0, 1)
        Me.ToolStripEx1.Name = "ToolStripEx1"
        Me.ToolStripEx1.ShowCaption = False
        Me.ToolStripEx1.ShowLauncher = False
        Me.ToolStripEx1.Size = New System.Drawing.Size(506, 56)
        Me.ToolStripEx1.Stretch = True
        Me.ToolStripEx1.TabIndex = 0
        '
        'AcceptButton
        '
        Me.AcceptButton.AutoSize = False
        Me.AcceptButton.Image = CType(resources.GetObject("AcceptButton.Image"), System.Drawing.Image)
        Me.AcceptButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AcceptButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AcceptButton.Name = "AcceptButton"
        Me.AcceptButton.Size = New System.Drawing.Size(54, 50)
        Me.AcceptButton.Text = "Response"
        Me.AcceptButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'DeclineButton
        '
        Me.DeclineButton.AutoSize = False
        Me.DeclineButton.Image = CType(resources.GetObject("DeclineButton.Image"), System.Drawing.Image)
        Me.DeclineButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DeclineButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeclineButton.Name = "DeclineButton"
        Me.DeclineButton.Size = New System.Drawing.Size(54, 50)
        Me.DeclineButton.Text = "Decline"
        Me.DeclineButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MessageButton
        '
        Me.MessageButton.AutoSize = False
        Me.MessageButton.Image = CType(resources.GetObject("MessageButton.Image"), System.Drawing.Image)
        Me.MessageButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MessageButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MessageButton.Name = "MessageButton"
        Me.MessageButton.Size = New System.Drawing.Size(54, 50)
        Me.MessageButton.Text = "Message"
        Me.MessageButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SettingsButton
        '
        Me.SettingsButton.AutoSize = False
        Me.SettingsButton.Image = CType(resources.GetObject("SettingsButton.Image"), System.Drawing.Image)
        Me.SettingsButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SettingsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingsButton.Name = "SettingsButton"
        Me.SettingsButton.Size = New System.Drawing.Size(54, 50)
        Me.SettingsButton.Text = "Settings"
        Me.SettingsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ClearButton
        '
        Me.ClearButton.AutoSize = False
        Me.ClearButton.Image = CType(resources.GetObject("ClearButton.Image"), System.Drawing.Image)
        Me.ClearButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ClearButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(54, 50)
        Me.ClearButton.Text = "Clear All"
        Me.ClearButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(54, 50)
        Me.ToolStripButton1.Text = "Mute"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(109, 49)
        Me.ToolStripLabel1.Text = "                                  "
        '
        'HideButton
        '
        Me.HideButton.AutoSize = False
        Me.HideButton.Image = CType(resources.GetObject("HideButton.Image"), System.Drawing.Image)
        Me.HideButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.HideButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HideButton.Name = "HideButton"
        Me.HideButton.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.HideButton.Size = New System.Drawing.Size(50, 50)
        Me.HideButton.Text = "Hide"
        Me.HideButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ExitButton
        '
        Me.ExitButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.ExitButton.Image = CType(resources.GetObject("ExitButton.Image"), System.Drawing.Image)
        Me.ExitButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(48, 23)
        Me.ExitButton.Text = "Exit"
        Me.ExitButton.ToolTipText = "Exit"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'CustomPanel1
        '
        Appearance1.BackColor = System.Drawing.Color.LightBlue
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        Me.CustomPanel1.Appearance = Appearance1
        Me.CustomPanel1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Style3D
        Me.CustomPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CustomPanel1.Location = New System.Drawing.Point(0, 312)
        Me.CustomPanel1.Name = "CustomPanel1"
        Me.CustomPanel1.Size = New System.Drawing.Size(520, 10)
        Me.CustomPanel1.TabIndex = 5
        '
        'GridControl1
        '
        Me.GridControl1.BackColor = System.Drawing.Color.White
        GridBaseStyle1.Name = "Header"
        GridBaseStyle1.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle1.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle1.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle1.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle1.StyleInfo.CellType = "Header"
        GridBaseStyle1.StyleInfo.Font.Bold = True
        GridBaseStyle1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        GridBaseStyle1.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridBaseStyle2.Name = "Standard"
        GridBaseStyle2.StyleInfo.Font.Facename = "Tahoma"
        GridBaseStyle2.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        GridBaseStyle3.Name = "Row Header"
        GridBaseStyle3.StyleInfo.BaseStyle = "Header"
        GridBaseStyle3.StyleInfo.Enabled = False
        GridBaseStyle3.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        GridBaseStyle3.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Horizontal, System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        GridBaseStyle4.Name = "Column Header"
        GridBaseStyle4.StyleInfo.BaseStyle = "Header"
        GridBaseStyle4.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        Me.GridControl1.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {GridBaseStyle1, GridBaseStyle2, GridBaseStyle3, GridBaseStyle4})
        Me.GridControl1.ColCount = 8
        Me.GridControl1.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 35), New Syncfusion.Windows.Forms.Grid.GridColWidth(1, 76), New Syncfusion.Windows.Forms.Grid.GridColWidth(2, 294), New Syncfusion.Windows.Forms.Grid.GridColWidth(3, 105)})
        Me.GridControl1.ControllerOptions = CType((((((Syncfusion.Windows.Forms.Grid.GridControllerOptions.ClickCells Or Syncfusion.Windows.Forms.Grid.GridControllerOptions.DragSelectRowOrColumn) _
                    Or Syncfusion.Windows.Forms.Grid.GridControllerOptions.OleDataSource) _
                    Or Syncfusion.Windows.Forms.Grid.GridControllerOptions.OleDropTarget) _
                    Or Syncfusion.Windows.Forms.Grid.GridControllerOptions.ResizeCells) _
                    Or Syncfusion.Windows.Forms.Grid.GridControllerOptions.SelectCells), Syncfusion.Windows.Forms.Grid.GridControllerOptions)
        Me.GridControl1.DefaultColWidth = 100
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GridControl1.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2003
        Me.GridControl1.Location = New System.Drawing.Point(0, 112)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.NumberedRowHeaders = False
        GridRangeStyle1.Range = Syncfusion.Windows.Forms.Grid.GridRangeInfo.Col(2)
        GridRangeStyle1.StyleInfo.CellType = "TextBox"
        Me.GridControl1.RangeStyles.AddRange(New Syncfusion.Windows.Forms.Grid.GridRangeStyle() {GridRangeStyle1})
        Me.GridControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GridControl1.RowCount = 0
        Me.GridControl1.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 21)})
        Me.GridControl1.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeUniqueReferenceAware
        Me.GridControl1.Size = New System.Drawing.Size(520, 200)
        Me.GridControl1.SmartSizeBox = False
        Me.GridControl1.TabIndex = 6
        Me.GridControl1.UseRightToLeftCompatibleTextBox = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer3
        '
        Me.Timer3.Interval = 1000
        '
        'WaveExCtrl1
        '
        Me.WaveExCtrl1.AboutLicenseKey = "YOUR-WAVEEX-LICENSE-KEY"
        Me.WaveExCtrl1.Amplification = 0
        Me.WaveExCtrl1.PlayBufferLength = 0
        Me.WaveExCtrl1.PlayFormatID = "01000100401F0000803E0000020010000000"
        Me.WaveExCtrl1.PlayPaused = False
        Me.WaveExCtrl1.PlayPosition = 0
        Me.WaveExCtrl1.PlayVolume = -1610637313
        Me.WaveExCtrl1.RecordBufferLength = 0
        Me.WaveExCtrl1.RecordFormatID = "01000100401F0000803E0000020010000000"
        Me.WaveExCtrl1.RecordPaused = False
        Me.WaveExCtrl1.RecordTimeOut = 0
        Me.WaveExCtrl1.SynchronizeEvents = False
        Me.WaveExCtrl1.WaveInDevice = "[WAVE_MAPPER]"
        Me.WaveExCtrl1.WaveInDeviceID = -1
        Me.WaveExCtrl1.WaveOutDevice = "[WAVE_MAPPER]"
        Me.WaveExCtrl1.WaveOutDeviceID = -1
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 322)
        Me.ControlBox = False
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.CustomPanel1)
        Me.Controls.Add(Me.RibbonControlAdv1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eyeShare IM"
        CType(Me.RibbonControlAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonControlAdv1.ResumeLayout(False)
        Me.RibbonControlAdv1.PerformLayout()
        Me.ToolStripTabItem1.Panel.ResumeLayout(False)
        Me.ToolStripEx1.ResumeLayout(False)
        Me.ToolStripEx1.PerformLayout()
        CType(Me.CustomPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonControlAdv1 As Syncfusion.Windows.Forms.Tools.RibbonControlAdv
    Friend WithEvents ToolStripTabItem1 As Syncfusion.Windows.Forms.Tools.ToolStripTabItem
    Friend WithEvents ToolStripEx1 As Syncfusion.Windows.Forms.Tools.ToolStripEx
    Friend WithEvents AcceptButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeclineButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MessageButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SettingsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HideButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExitButton As Syncfusion.Windows.Forms.Tools.OfficeButton
    Friend WithEvents CustomPanel1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GridControl1 As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents ClearButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents WaveExCtrl1 As TAPIEx.WaveExNet.WaveExControl


End Class
