<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tags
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
        Dim Appearance25 As Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton
        Dim ValueListItem3 As Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem
        Dim Config1 As Syncfusion.Windows.Forms.Edit.Implementation.Config.Config
        Dim GridBaseStyle1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim GridBaseStyle2 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim GridBaseStyle3 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim GridBaseStyle4 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        EditorButton3 = New Infragistics.Win.UltraWinEditors.EditorButton("New")
        Appearance25 = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Tags))
        EditorButton4 = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Appearance26 = New Infragistics.Win.Appearance
        ValueListItem3 = New Infragistics.Win.ValueListItem
        ValueListItem4 = New Infragistics.Win.ValueListItem
        Config1 = New Syncfusion.Windows.Forms.Edit.Implementation.Config.Config
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.RemoveBtn = New Infragistics.Win.Misc.UltraButton
        Me.AddBtn = New Infragistics.Win.Misc.UltraButton
        Me.UpdateBtn = New Infragistics.Win.Misc.UltraButton
        Me.GridControl1 = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.ValuesCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label8 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton
        Me.lblLanguageTypeTitle = New System.Windows.Forms.Label
        Me.UltraComboEditor1 = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.CustomPanel4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.TestIntBtn = New Infragistics.Win.Misc.UltraButton
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.codeEditor = New Syncfusion.Windows.Forms.Edit.EditControl
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.ObjectTypeCB = New System.Windows.Forms.ComboBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValuesCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraComboEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel4.SuspendLayout()
        CType(Me.codeEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(39, 263)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Integration Code"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(36, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Name"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(102, 19)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(317, 20)
        Me.TextBox1.TabIndex = 0
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.BackPanel.Controls.Add(Me.RemoveBtn)
        Me.BackPanel.Controls.Add(Me.AddBtn)
        Me.BackPanel.Controls.Add(Me.UpdateBtn)
        Me.BackPanel.Controls.Add(Me.GridControl1)
        Me.BackPanel.Controls.Add(Me.ValuesCB)
        Me.BackPanel.Controls.Add(Me.Label8)
        Me.BackPanel.Controls.Add(Me.ComboBox2)
        Me.BackPanel.Controls.Add(Me.Label1)
        Me.BackPanel.Controls.Add(Me.Label7)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.lblLanguageTypeTitle)
        Me.BackPanel.Controls.Add(Me.UltraComboEditor1)
        Me.BackPanel.Controls.Add(Me.CustomPanel4)
        Me.BackPanel.Controls.Add(Me.codeEditor)
        Me.BackPanel.Controls.Add(Me.CheckBox2)
        Me.BackPanel.Controls.Add(Me.ObjectTypeCB)
        Me.BackPanel.Controls.Add(Me.TextBox3)
        Me.BackPanel.Controls.Add(Me.Label5)
        Me.BackPanel.Controls.Add(Me.Label6)
        Me.BackPanel.Controls.Add(Me.TextBox1)
        Me.BackPanel.Controls.Add(Me.Label3)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(832, 676)
        Me.BackPanel.TabIndex = 40
        '
        'RemoveBtn
        '
        Me.RemoveBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007QuickAccessToolbarButton
        Me.RemoveBtn.Location = New System.Drawing.Point(737, 172)
        Me.RemoveBtn.Name = "RemoveBtn"
        Me.RemoveBtn.Size = New System.Drawing.Size(75, 23)
        Me.RemoveBtn.TabIndex = 8
        Me.RemoveBtn.Text = "&Remove"
        '
        'AddBtn
        '
        Me.AddBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007QuickAccessToolbarButton
        Me.AddBtn.Location = New System.Drawing.Point(737, 103)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(75, 23)
        Me.AddBtn.TabIndex = 6
        Me.AddBtn.Text = "&Add"
        '
        'UpdateBtn
        '
        Me.UpdateBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007QuickAccessToolbarButton
        Me.UpdateBtn.Location = New System.Drawing.Point(737, 143)
        Me.UpdateBtn.Name = "UpdateBtn"
        Me.UpdateBtn.Size = New System.Drawing.Size(75, 23)
        Me.UpdateBtn.TabIndex = 7
        Me.UpdateBtn.Text = "&Update"
        '
        'GridControl1
        '
        Me.GridControl1.BackColor = System.Drawing.Color.White
        GridBaseStyle1.Name = "Row Header"
        GridBaseStyle1.StyleInfo.BaseStyle = "Header"
        GridBaseStyle1.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        GridBaseStyle1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.ForwardDiagonal, System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        GridBaseStyle2.Name = "Column Header"
        GridBaseStyle2.StyleInfo.BaseStyle = "Header"
        GridBaseStyle2.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle3.Name = "Standard"
        GridBaseStyle3.StyleInfo.Font.Facename = "Tahoma"
        GridBaseStyle3.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        GridBaseStyle4.Name = "Header"
        GridBaseStyle4.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle4.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle4.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle4.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle4.StyleInfo.CellType = "Header"
        GridBaseStyle4.StyleInfo.Font.Bold = True
        GridBaseStyle4.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.BackwardDiagonal, System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        GridBaseStyle4.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Me.GridControl1.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {GridBaseStyle1, GridBaseStyle2, GridBaseStyle3, GridBaseStyle4})
        Me.GridControl1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridControl1.ColCount = 0
        Me.GridControl1.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 35)})
        Me.GridControl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GridControl1.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2007Blue
        Me.GridControl1.Location = New System.Drawing.Point(38, 134)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.NumberedRowHeaders = False
        Me.GridControl1.Properties.BackgroundColor = System.Drawing.Color.White
        Me.GridControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GridControl1.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 21), New Syncfusion.Windows.Forms.Grid.GridRowHeight(1, 20), New Syncfusion.Windows.Forms.Grid.GridRowHeight(2, 19)})
        Me.GridControl1.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeAllCells
        Me.GridControl1.Size = New System.Drawing.Size(684, 108)
        Me.GridControl1.SmartSizeBox = False
        Me.GridControl1.TabIndex = 6
        Me.GridControl1.TabStop = False
        Me.GridControl1.UseRightToLeftCompatibleTextBox = True
        '
        'ValuesCB
        '
        Me.ValuesCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        EditorButton3.Appearance = Appearance25
        EditorButton3.Key = "New"
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        EditorButton4.Appearance = Appearance26
        EditorButton4.Key = "Edit"
        Me.ValuesCB.ButtonsLeft.Add(EditorButton3)
        Me.ValuesCB.ButtonsLeft.Add(EditorButton4)
        Me.ValuesCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.ValuesCB.Location = New System.Drawing.Point(388, 103)
        Me.ValuesCB.Name = "ValuesCB"
        Me.ValuesCB.Size = New System.Drawing.Size(334, 21)
        Me.ValuesCB.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(39, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 117
        Me.Label8.Text = "Object type"
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.Color.White
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.ItemHeight = 13
        Me.ComboBox2.Items.AddRange(New Object() {"Contains", "Equals"})
        Me.ComboBox2.Location = New System.Drawing.Point(246, 103)
        Me.ComboBox2.MaxDropDownItems = 10
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(126, 21)
        Me.ComboBox2.Sorted = True
        Me.ComboBox2.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(246, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 119
        Me.Label1.Text = "Operator"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(385, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 120
        Me.Label7.Text = "Value"
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007QuickAccessToolbarButton
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(656, 642)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 11
        Me.CancelBtn.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007QuickAccessToolbarButton
        Me.OKBtn.Location = New System.Drawing.Point(737, 642)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 12
        Me.OKBtn.Text = "&OK"
        '
        'lblLanguageTypeTitle
        '
        Me.lblLanguageTypeTitle.AutoSize = True
        Me.lblLanguageTypeTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblLanguageTypeTitle.Location = New System.Drawing.Point(653, 259)
        Me.lblLanguageTypeTitle.Name = "lblLanguageTypeTitle"
        Me.lblLanguageTypeTitle.Size = New System.Drawing.Size(78, 13)
        Me.lblLanguageTypeTitle.TabIndex = 115
        Me.lblLanguageTypeTitle.Text = "Language type"
        '
        'UltraComboEditor1
        '
        Me.UltraComboEditor1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.UltraComboEditor1.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.UltraComboEditor1.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem3.DataValue = "ValueListItem0"
        ValueListItem3.DisplayText = "C#"
        ValueListItem4.DataValue = "ValueListItem1"
        ValueListItem4.DisplayText = "VB.NET"
        Me.UltraComboEditor1.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.UltraComboEditor1.Location = New System.Drawing.Point(737, 255)
        Me.UltraComboEditor1.Name = "UltraComboEditor1"
        Me.UltraComboEditor1.Size = New System.Drawing.Size(75, 21)
        Me.UltraComboEditor1.TabIndex = 9
        '
        'CustomPanel4
        '
        Me.CustomPanel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.CustomPanel4.Controls.Add(Me.TestIntBtn)
        Me.CustomPanel4.Controls.Add(Me.TextBox4)
        Me.CustomPanel4.Controls.Add(Me.TextBox2)
        Me.CustomPanel4.Controls.Add(Me.Label4)
        Me.CustomPanel4.Controls.Add(Me.Label2)
        Me.CustomPanel4.Location = New System.Drawing.Point(39, 488)
        Me.CustomPanel4.Name = "CustomPanel4"
        Me.CustomPanel4.Size = New System.Drawing.Size(773, 145)
        Me.CustomPanel4.TabIndex = 10
        '
        'TestIntBtn
        '
        Me.TestIntBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007QuickAccessToolbarButton
        Me.TestIntBtn.Location = New System.Drawing.Point(650, 112)
        Me.TestIntBtn.Name = "TestIntBtn"
        Me.TestIntBtn.Size = New System.Drawing.Size(102, 23)
        Me.TestIntBtn.TabIndex = 13
        Me.TestIntBtn.Text = "&Test Integration"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(61, 41)
        Me.TextBox4.MaxLength = 65000
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(691, 65)
        Me.TextBox4.TabIndex = 12
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(63, 15)
        Me.TextBox2.MaxLength = 1000
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(689, 20)
        Me.TextBox2.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Subject"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Message"
        '
        'codeEditor
        '
        Me.codeEditor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.codeEditor.Configurator = Config1
        Me.codeEditor.ContextMenuEnabled = False
        Me.codeEditor.FilterAutoCompleteItems = False
        Me.codeEditor.LineNumbersFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.codeEditor.Location = New System.Drawing.Point(38, 283)
        Me.codeEditor.Name = "codeEditor"
        Me.codeEditor.SaveOnClose = False
        Me.codeEditor.ScrollPosition = New System.Drawing.Point(0, 0)
        Me.codeEditor.ShowBookmarkTooltip = False
        Me.codeEditor.ShowContextTooltip = False
        Me.codeEditor.ShowOutliningTooltip = False
        Me.codeEditor.Size = New System.Drawing.Size(774, 197)
        Me.codeEditor.StatusBarSettings.StatusPanel.MinWidth = 70
        Me.codeEditor.StatusBarSettings.TextPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.codeEditor.TabIndex = 11
        Me.codeEditor.Text = ""
        Me.codeEditor.TransparentSelection = False
        Me.codeEditor.UseAutoreplaceTriggers = False
        Me.codeEditor.VisualColumn = 1
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.ForeColor = System.Drawing.Color.Black
        Me.CheckBox2.Location = New System.Drawing.Point(642, 84)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(80, 17)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Text = "Any Trigger"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'ObjectTypeCB
        '
        Me.ObjectTypeCB.BackColor = System.Drawing.Color.White
        Me.ObjectTypeCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ObjectTypeCB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ObjectTypeCB.FormattingEnabled = True
        Me.ObjectTypeCB.ItemHeight = 13
        Me.ObjectTypeCB.Items.AddRange(New Object() {"Condition", "Destination", "Message Body", "Source", "Subject"})
        Me.ObjectTypeCB.Location = New System.Drawing.Point(39, 103)
        Me.ObjectTypeCB.MaxDropDownItems = 9
        Me.ObjectTypeCB.Name = "ObjectTypeCB"
        Me.ObjectTypeCB.Size = New System.Drawing.Size(183, 21)
        Me.ObjectTypeCB.Sorted = True
        Me.ObjectTypeCB.TabIndex = 2
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(102, 50)
        Me.TextBox3.MaxLength = 50
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(620, 20)
        Me.TextBox3.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(36, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Description"
        '
        'Tags
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(832, 676)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Tags"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tag"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValuesCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel4.ResumeLayout(False)
        Me.CustomPanel4.PerformLayout()
        CType(Me.codeEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ObjectTypeCB As System.Windows.Forms.ComboBox
    Private WithEvents codeEditor As Syncfusion.Windows.Forms.Edit.EditControl
    Friend WithEvents CustomPanel4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents UltraComboEditor1 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents lblLanguageTypeTitle As System.Windows.Forms.Label
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TestIntBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ValuesCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GridControl1 As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents RemoveBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents AddBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UpdateBtn As Infragistics.Win.Misc.UltraButton
End Class
