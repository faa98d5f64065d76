<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rules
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
        Dim DropDownEditorButton1 As Infragistics.Win.UltraWinEditors.DropDownEditorButton = New Infragistics.Win.UltraWinEditors.DropDownEditorButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Rules))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("New")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("New")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("New")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton6 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton7 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("New")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton8 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.LogCategoryTree = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton()
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton()
        Me.BtnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.BtnUpdate = New Infragistics.Win.Misc.UltraButton()
        Me.BtnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.LogCategoryTB = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BtnDown = New System.Windows.Forms.Button()
        Me.BtnUp = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TimingConstraint = New System.Windows.Forms.Label()
        Me.ActiveDays = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.GridControl1 = New Syncfusion.Windows.Forms.Grid.GridControl()
        Me.TimeFrameRuleCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.WorkflowCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ConditionsCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TimeFrameCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.LogCategoryTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogCategoryTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeFrameRuleCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WorkflowCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConditionsCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.TimeFrameCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogCategoryTree
        '
        Me.LogCategoryTree.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.LogCategoryTree.Location = New System.Drawing.Point(1017, 41)
        Me.LogCategoryTree.Name = "LogCategoryTree"
        Me.LogCategoryTree.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        Me.LogCategoryTree.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.Solid
        Me.LogCategoryTree.Scrollable = Infragistics.Win.UltraWinTree.Scrollbar.Both
        Me.LogCategoryTree.Size = New System.Drawing.Size(180, 213)
        Me.LogCategoryTree.TabIndex = 86
        Me.LogCategoryTree.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.LogCategoryTree.Visible = False
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(792, 547)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 4
        Me.CancelBtn.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.OKBtn.Location = New System.Drawing.Point(873, 547)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 5
        Me.OKBtn.Text = "&OK"
        '
        'BtnRemove
        '
        Me.BtnRemove.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.BtnRemove.Location = New System.Drawing.Point(843, 218)
        Me.BtnRemove.Name = "BtnRemove"
        Me.BtnRemove.Size = New System.Drawing.Size(75, 23)
        Me.BtnRemove.TabIndex = 9
        Me.BtnRemove.Text = "&Remove"
        '
        'BtnUpdate
        '
        Me.BtnUpdate.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.BtnUpdate.Location = New System.Drawing.Point(843, 85)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.BtnUpdate.TabIndex = 6
        Me.BtnUpdate.Text = "&Update"
        '
        'BtnAdd
        '
        Me.BtnAdd.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.BtnAdd.Location = New System.Drawing.Point(843, 46)
        Me.BtnAdd.Name = "BtnAdd"
        Me.BtnAdd.Size = New System.Drawing.Size(75, 23)
        Me.BtnAdd.TabIndex = 5
        Me.BtnAdd.Text = "&Add"
        '
        'LogCategoryTB
        '
        DropDownEditorButton1.Control = Me.LogCategoryTree
        Me.LogCategoryTB.ButtonsRight.Add(DropDownEditorButton1)
        Me.LogCategoryTB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.LogCategoryTB.Location = New System.Drawing.Point(647, 48)
        Me.LogCategoryTB.Name = "LogCategoryTB"
        Me.LogCategoryTB.Size = New System.Drawing.Size(190, 21)
        Me.LogCategoryTB.TabIndex = 3
        Me.LogCategoryTB.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(644, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Log categories"
        '
        'BtnDown
        '
        Me.BtnDown.BackColor = System.Drawing.Color.Gainsboro
        Me.BtnDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnDown.Image = CType(resources.GetObject("BtnDown.Image"), System.Drawing.Image)
        Me.BtnDown.Location = New System.Drawing.Point(868, 168)
        Me.BtnDown.Name = "BtnDown"
        Me.BtnDown.Size = New System.Drawing.Size(28, 28)
        Me.BtnDown.TabIndex = 8
        Me.BtnDown.UseVisualStyleBackColor = False
        '
        'BtnUp
        '
        Me.BtnUp.BackColor = System.Drawing.Color.Gainsboro
        Me.BtnUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnUp.Image = CType(resources.GetObject("BtnUp.Image"), System.Drawing.Image)
        Me.BtnUp.Location = New System.Drawing.Point(868, 134)
        Me.BtnUp.Name = "BtnUp"
        Me.BtnUp.Size = New System.Drawing.Size(28, 28)
        Me.BtnUp.TabIndex = 7
        Me.BtnUp.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(26, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Condition"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(232, 26)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(52, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Workflow"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(438, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Time frame"
        '
        'TimingConstraint
        '
        Me.TimingConstraint.AutoSize = True
        Me.TimingConstraint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimingConstraint.ForeColor = System.Drawing.Color.Black
        Me.TimingConstraint.Location = New System.Drawing.Point(327, 24)
        Me.TimingConstraint.Name = "TimingConstraint"
        Me.TimingConstraint.Size = New System.Drawing.Size(87, 13)
        Me.TimingConstraint.TabIndex = 2
        Me.TimingConstraint.Text = "Valid between"
        '
        'ActiveDays
        '
        Me.ActiveDays.AutoSize = True
        Me.ActiveDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActiveDays.ForeColor = System.Drawing.Color.Black
        Me.ActiveDays.Location = New System.Drawing.Point(327, 49)
        Me.ActiveDays.Name = "ActiveDays"
        Me.ActiveDays.Size = New System.Drawing.Size(61, 13)
        Me.ActiveDays.TabIndex = 3
        Me.ActiveDays.Text = "Active on"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(17, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox12.ForeColor = System.Drawing.Color.Black
        Me.CheckBox12.Location = New System.Drawing.Point(843, 87)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(44, 17)
        Me.CheckBox12.TabIndex = 4
        Me.CheckBox12.Text = "Log"
        Me.CheckBox12.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(17, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Description"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(94, 47)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(732, 21)
        Me.TextBox1.TabIndex = 1
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox10.ForeColor = System.Drawing.Color.Black
        Me.CheckBox10.Location = New System.Drawing.Point(843, 110)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(106, 17)
        Me.CheckBox10.TabIndex = 5
        Me.CheckBox10.Text = "Terminating Rule"
        Me.CheckBox10.UseVisualStyleBackColor = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(94, 85)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(732, 71)
        Me.TextBox2.TabIndex = 2
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox9.ForeColor = System.Drawing.Color.Black
        Me.CheckBox9.Location = New System.Drawing.Point(843, 49)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(65, 17)
        Me.CheckBox9.TabIndex = 3
        Me.CheckBox9.Text = "Enabled"
        Me.CheckBox9.UseVisualStyleBackColor = False
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.White
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(948, 3)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(56, 21)
        Me.ComboBox1.TabIndex = 1
        Me.ComboBox1.Visible = False
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSolidWithRaisedInnerEdge
        Me.BackPanel.Controls.Add(Me.LogCategoryTree)
        Me.BackPanel.Controls.Add(Me.UltraGroupBox4)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.UltraGroupBox3)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.UltraGroupBox2)
        Me.BackPanel.Controls.Add(Me.ComboBox1)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(991, 592)
        Me.BackPanel.TabIndex = 7
        '
        'UltraGroupBox4
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox4.Appearance = Appearance2
        Me.UltraGroupBox4.Controls.Add(Me.GridControl1)
        Me.UltraGroupBox4.Controls.Add(Me.TimeFrameRuleCB)
        Me.UltraGroupBox4.Controls.Add(Me.WorkflowCB)
        Me.UltraGroupBox4.Controls.Add(Me.ConditionsCB)
        Me.UltraGroupBox4.Controls.Add(Me.Label4)
        Me.UltraGroupBox4.Controls.Add(Me.LogCategoryTB)
        Me.UltraGroupBox4.Controls.Add(Me.Label7)
        Me.UltraGroupBox4.Controls.Add(Me.BtnRemove)
        Me.UltraGroupBox4.Controls.Add(Me.Label13)
        Me.UltraGroupBox4.Controls.Add(Me.BtnAdd)
        Me.UltraGroupBox4.Controls.Add(Me.BtnUpdate)
        Me.UltraGroupBox4.Controls.Add(Me.BtnUp)
        Me.UltraGroupBox4.Controls.Add(Me.BtnDown)
        Me.UltraGroupBox4.Controls.Add(Me.Label11)
        Me.UltraGroupBox4.Location = New System.Drawing.Point(30, 265)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(951, 267)
        Me.UltraGroupBox4.TabIndex = 3
        '
        'GridControl1
        '
        Me.GridControl1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridControl1.ColCount = 0
        Me.GridControl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GridControl1.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2007Black
        Me.GridControl1.Location = New System.Drawing.Point(29, 85)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.NumberedRowHeaders = False
        Me.GridControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GridControl1.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 21)})
        Me.GridControl1.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.Selected
        Me.GridControl1.Size = New System.Drawing.Size(808, 164)
        Me.GridControl1.SmartSizeBox = False
        Me.GridControl1.TabIndex = 25
        Me.GridControl1.TabStop = False
        Me.GridControl1.UseRightToLeftCompatibleTextBox = True
        '
        'TimeFrameRuleCB
        '
        Me.TimeFrameRuleCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        EditorButton1.Appearance = Appearance25
        EditorButton1.Key = "New"
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        EditorButton2.Appearance = Appearance26
        EditorButton2.Key = "Edit"
        Me.TimeFrameRuleCB.ButtonsLeft.Add(EditorButton1)
        Me.TimeFrameRuleCB.ButtonsLeft.Add(EditorButton2)
        Me.TimeFrameRuleCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.TimeFrameRuleCB.Location = New System.Drawing.Point(441, 48)
        Me.TimeFrameRuleCB.Name = "TimeFrameRuleCB"
        Me.TimeFrameRuleCB.Size = New System.Drawing.Size(200, 21)
        Me.TimeFrameRuleCB.TabIndex = 2
        '
        'WorkflowCB
        '
        Me.WorkflowCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        EditorButton3.Appearance = Appearance8
        EditorButton3.Key = "New"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        EditorButton4.Appearance = Appearance9
        EditorButton4.Key = "Edit"
        Me.WorkflowCB.ButtonsLeft.Add(EditorButton3)
        Me.WorkflowCB.ButtonsLeft.Add(EditorButton4)
        Me.WorkflowCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.WorkflowCB.Location = New System.Drawing.Point(235, 48)
        Me.WorkflowCB.Name = "WorkflowCB"
        Me.WorkflowCB.Size = New System.Drawing.Size(200, 21)
        Me.WorkflowCB.TabIndex = 1
        '
        'ConditionsCB
        '
        Me.ConditionsCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        EditorButton5.Appearance = Appearance6
        EditorButton5.Key = "New"
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        EditorButton6.Appearance = Appearance7
        EditorButton6.Key = "Edit"
        Me.ConditionsCB.ButtonsLeft.Add(EditorButton5)
        Me.ConditionsCB.ButtonsLeft.Add(EditorButton6)
        Me.ConditionsCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.ConditionsCB.Location = New System.Drawing.Point(29, 46)
        Me.ConditionsCB.Name = "ConditionsCB"
        Me.ConditionsCB.Size = New System.Drawing.Size(200, 21)
        Me.ConditionsCB.TabIndex = 0
        '
        'UltraGroupBox3
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox3.Appearance = Appearance3
        Me.UltraGroupBox3.Controls.Add(Me.TimeFrameCB)
        Me.UltraGroupBox3.Controls.Add(Me.ActiveDays)
        Me.UltraGroupBox3.Controls.Add(Me.TimingConstraint)
        Me.UltraGroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox3.Location = New System.Drawing.Point(30, 192)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(951, 67)
        Me.UltraGroupBox3.TabIndex = 1
        Me.UltraGroupBox3.Text = "Timing Constraints"
        '
        'TimeFrameCB
        '
        Me.TimeFrameCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        EditorButton7.Appearance = Appearance4
        EditorButton7.Key = "New"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        EditorButton8.Appearance = Appearance5
        EditorButton8.Key = "Edit"
        Me.TimeFrameCB.ButtonsLeft.Add(EditorButton7)
        Me.TimeFrameCB.ButtonsLeft.Add(EditorButton8)
        Me.TimeFrameCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.TimeFrameCB.Location = New System.Drawing.Point(29, 30)
        Me.TimeFrameCB.Name = "TimeFrameCB"
        Me.TimeFrameCB.Size = New System.Drawing.Size(209, 21)
        Me.TimeFrameCB.TabIndex = 1
        '
        'UltraGroupBox2
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox2.Appearance = Appearance1
        Me.UltraGroupBox2.Controls.Add(Me.Label6)
        Me.UltraGroupBox2.Controls.Add(Me.Label1)
        Me.UltraGroupBox2.Controls.Add(Me.CheckBox10)
        Me.UltraGroupBox2.Controls.Add(Me.CheckBox12)
        Me.UltraGroupBox2.Controls.Add(Me.CheckBox9)
        Me.UltraGroupBox2.Controls.Add(Me.Label2)
        Me.UltraGroupBox2.Controls.Add(Me.TextBox2)
        Me.UltraGroupBox2.Controls.Add(Me.TextBox1)
        Me.UltraGroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox2.Location = New System.Drawing.Point(30, 12)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(951, 174)
        Me.UltraGroupBox2.TabIndex = 0
        Me.UltraGroupBox2.Text = "Properties"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(91, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "Description"
        '
        'Rules
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(991, 592)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Rules"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rule"
        CType(Me.LogCategoryTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogCategoryTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraGroupBox4.PerformLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeFrameRuleCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WorkflowCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConditionsCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.TimeFrameCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ActiveDays As System.Windows.Forms.Label
    Friend WithEvents TimingConstraint As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnDown As System.Windows.Forms.Button
    Friend WithEvents BtnUp As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LogCategoryTB As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnUpdate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LogCategoryTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TimeFrameCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ConditionsCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents WorkflowCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TimeFrameRuleCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents GridControl1 As Syncfusion.Windows.Forms.Grid.GridControl
End Class
