<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScheduleWFs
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
        Dim Appearance8 As Infragistics.Win.Appearance
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("New")
        Appearance8 = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScheduleWFs))
        Dim EditorButton5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance9 As Infragistics.Win.Appearance
        Appearance9 = New Infragistics.Win.Appearance
        Dim DropDownEditorButton1 As Infragistics.Win.UltraWinEditors.DropDownEditorButton
        DropDownEditorButton1 = New Infragistics.Win.UltraWinEditors.DropDownEditorButton
        Me.LogCategoryTree = New Infragistics.Win.UltraWinTree.UltraTree
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.HourlyRuntAtPicker = New System.Windows.Forms.DateTimePicker
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.ChkDelete = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker5 = New System.Windows.Forms.DateTimePicker
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.DailyRunAtPicker = New System.Windows.Forms.DateTimePicker
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.PropBox = New System.Windows.Forms.GroupBox
        Me.WorkflowCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.LogCategoryTB = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label19 = New System.Windows.Forms.Label
        Me.EnabledCHB = New System.Windows.Forms.CheckBox
        Me.LogCHB = New System.Windows.Forms.CheckBox
        Me.TimeZoneCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DescText = New System.Windows.Forms.TextBox
        Me.NameText = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ValidityBox = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.SVDate = New System.Windows.Forms.DateTimePicker
        Me.EVDate = New System.Windows.Forms.DateTimePicker
        Me.Label9 = New System.Windows.Forms.Label
        Me.EVTime = New System.Windows.Forms.DateTimePicker
        Me.SVTime = New System.Windows.Forms.DateTimePicker
        Me.ActiveBox = New System.Windows.Forms.GroupBox
        Me.WeeklyMinutes = New System.Windows.Forms.NumericUpDown
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.WeeklyEndTime = New System.Windows.Forms.DateTimePicker
        Me.Label15 = New System.Windows.Forms.Label
        Me.WeeklyStartTime = New System.Windows.Forms.DateTimePicker
        Me.RBTNBetween = New System.Windows.Forms.RadioButton
        Me.RBTNRunAt = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.STime = New System.Windows.Forms.DateTimePicker
        Me.isSun = New System.Windows.Forms.CheckBox
        Me.isMon = New System.Windows.Forms.CheckBox
        Me.isSat = New System.Windows.Forms.CheckBox
        Me.isTue = New System.Windows.Forms.CheckBox
        Me.isWed = New System.Windows.Forms.CheckBox
        Me.isFri = New System.Windows.Forms.CheckBox
        Me.isThu = New System.Windows.Forms.CheckBox
        CType(Me.LogCategoryTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.PropBox.SuspendLayout()
        CType(Me.WorkflowCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogCategoryTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeZoneCB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ValidityBox.SuspendLayout()
        Me.ActiveBox.SuspendLayout()
        CType(Me.WeeklyMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogCategoryTree
        '
        Me.LogCategoryTree.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.LogCategoryTree.Location = New System.Drawing.Point(1011, 341)
        Me.LogCategoryTree.Name = "LogCategoryTree"
        Me.LogCategoryTree.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        Me.LogCategoryTree.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.Solid
        Me.LogCategoryTree.Scrollable = Infragistics.Win.UltraWinTree.Scrollbar.VerticalAsNeeded
        Me.LogCategoryTree.Size = New System.Drawing.Size(180, 66)
        Me.LogCategoryTree.TabIndex = 58
        Me.LogCategoryTree.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.LogCategoryTree.Visible = False
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSolid
        Me.BackPanel.Controls.Add(Me.LogCategoryTree)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.GroupBox6)
        Me.BackPanel.Controls.Add(Me.GroupBox5)
        Me.BackPanel.Controls.Add(Me.GroupBox4)
        Me.BackPanel.Controls.Add(Me.GroupBox2)
        Me.BackPanel.Controls.Add(Me.GroupBox1)
        Me.BackPanel.Controls.Add(Me.PropBox)
        Me.BackPanel.Controls.Add(Me.ValidityBox)
        Me.BackPanel.Controls.Add(Me.ActiveBox)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(591, 688)
        Me.BackPanel.TabIndex = 0
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ToolbarButton
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(412, 644)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 23
        Me.CancelBtn.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ToolbarButton
        Me.OKBtn.Location = New System.Drawing.Point(493, 644)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 24
        Me.OKBtn.Text = "&OK"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.HourlyRuntAtPicker)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown6)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Location = New System.Drawing.Point(649, 176)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(542, 138)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Hourly - Active on"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(16, 49)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(40, 13)
        Me.Label20.TabIndex = 32
        Me.Label20.Text = "Run At"
        '
        'HourlyRuntAtPicker
        '
        Me.HourlyRuntAtPicker.CustomFormat = "HH:mm"
        Me.HourlyRuntAtPicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.HourlyRuntAtPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.HourlyRuntAtPicker.Location = New System.Drawing.Point(62, 47)
        Me.HourlyRuntAtPicker.Name = "HourlyRuntAtPicker"
        Me.HourlyRuntAtPicker.ShowUpDown = True
        Me.HourlyRuntAtPicker.Size = New System.Drawing.Size(58, 20)
        Me.HourlyRuntAtPicker.TabIndex = 0
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.Location = New System.Drawing.Point(165, 47)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumericUpDown6.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(58, 20)
        Me.NumericUpDown6.TabIndex = 1
        Me.NumericUpDown6.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(229, 49)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(43, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "minutes"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(126, 49)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(33, 13)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "every"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown5)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox5.Controls.Add(Me.CheckBox14)
        Me.GroupBox5.Controls.Add(Me.ChkDelete)
        Me.GroupBox5.Location = New System.Drawing.Point(26, 489)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(542, 138)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Settings"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(385, 76)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 13)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "minute(s)"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(288, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(39, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "hour(s)"
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.Location = New System.Drawing.Point(333, 74)
        Me.NumericUpDown5.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDown5.TabIndex = 22
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Location = New System.Drawing.Point(240, 74)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDown4.TabIndex = 54
        Me.NumericUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox14.ForeColor = System.Drawing.Color.Black
        Me.CheckBox14.Location = New System.Drawing.Point(39, 75)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(207, 17)
        Me.CheckBox14.TabIndex = 21
        Me.CheckBox14.Text = "Stop the scheduled action if it runs for "
        Me.CheckBox14.UseVisualStyleBackColor = False
        '
        'ChkDelete
        '
        Me.ChkDelete.AutoSize = True
        Me.ChkDelete.BackColor = System.Drawing.Color.Transparent
        Me.ChkDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDelete.ForeColor = System.Drawing.Color.Black
        Me.ChkDelete.Location = New System.Drawing.Point(39, 40)
        Me.ChkDelete.Name = "ChkDelete"
        Me.ChkDelete.Size = New System.Drawing.Size(314, 17)
        Me.ChkDelete.TabIndex = 20
        Me.ChkDelete.Text = "Delete the scheduled action if it is not scheduled to run again"
        Me.ChkDelete.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.DateTimePicker4)
        Me.GroupBox4.Controls.Add(Me.DateTimePicker5)
        Me.GroupBox4.Location = New System.Drawing.Point(649, 477)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(542, 138)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Once - Active on"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(16, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Run At"
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.CustomFormat = "MM/dd/yyyy"
        Me.DateTimePicker4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker4.Location = New System.Drawing.Point(62, 47)
        Me.DateTimePicker4.MinDate = New Date(2006, 1, 1, 0, 0, 0, 0)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(104, 20)
        Me.DateTimePicker4.TabIndex = 0
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.CustomFormat = "HH:mm"
        Me.DateTimePicker5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DateTimePicker5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker5.Location = New System.Drawing.Point(172, 47)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.ShowUpDown = True
        Me.DateTimePicker5.Size = New System.Drawing.Size(59, 20)
        Me.DateTimePicker5.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.DailyRunAtPicker)
        Me.GroupBox2.Location = New System.Drawing.Point(26, 345)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(542, 138)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Daily - Active on"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(127, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "every"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(218, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "days"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(166, 47)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDown1.TabIndex = 2
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(16, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Run At"
        '
        'DailyRunAtPicker
        '
        Me.DailyRunAtPicker.CustomFormat = "HH:mm"
        Me.DailyRunAtPicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DailyRunAtPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DailyRunAtPicker.Location = New System.Drawing.Point(62, 47)
        Me.DailyRunAtPicker.Name = "DailyRunAtPicker"
        Me.DailyRunAtPicker.ShowUpDown = True
        Me.DailyRunAtPicker.Size = New System.Drawing.Size(59, 20)
        Me.DailyRunAtPicker.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.RadioButton10)
        Me.GroupBox1.Controls.Add(Me.RadioButton9)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(309, 242)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(259, 97)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Perform this"
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(178, 28)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(58, 17)
        Me.RadioButton10.TabIndex = 2
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "Always"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(96, 28)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(55, 17)
        Me.RadioButton9.TabIndex = 1
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "Hourly"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(96, 62)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton4.TabIndex = 4
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Once"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(66, 80)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(62, 17)
        Me.RadioButton3.TabIndex = 16
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Monthly"
        Me.RadioButton3.UseVisualStyleBackColor = True
        Me.RadioButton3.Visible = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(23, 62)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(61, 17)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Weekly"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(23, 28)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(48, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Daily"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'PropBox
        '
        Me.PropBox.BackColor = System.Drawing.Color.Transparent
        Me.PropBox.Controls.Add(Me.WorkflowCB)
        Me.PropBox.Controls.Add(Me.LogCategoryTB)
        Me.PropBox.Controls.Add(Me.Label19)
        Me.PropBox.Controls.Add(Me.EnabledCHB)
        Me.PropBox.Controls.Add(Me.LogCHB)
        Me.PropBox.Controls.Add(Me.TimeZoneCB)
        Me.PropBox.Controls.Add(Me.Label34)
        Me.PropBox.Controls.Add(Me.Label1)
        Me.PropBox.Controls.Add(Me.DescText)
        Me.PropBox.Controls.Add(Me.NameText)
        Me.PropBox.Controls.Add(Me.Label3)
        Me.PropBox.Controls.Add(Me.Label4)
        Me.PropBox.Location = New System.Drawing.Point(23, 26)
        Me.PropBox.Name = "PropBox"
        Me.PropBox.Size = New System.Drawing.Size(543, 198)
        Me.PropBox.TabIndex = 0
        Me.PropBox.TabStop = False
        Me.PropBox.Text = "Properties"
        '
        'WorkflowCB
        '
        Me.WorkflowCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        EditorButton4.Appearance = Appearance8
        EditorButton4.Key = "New"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        EditorButton5.Appearance = Appearance9
        EditorButton5.Key = "Edit"
        Me.WorkflowCB.ButtonsLeft.Add(EditorButton4)
        Me.WorkflowCB.ButtonsLeft.Add(EditorButton5)
        Me.WorkflowCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.WorkflowCB.Location = New System.Drawing.Point(96, 83)
        Me.WorkflowCB.Name = "WorkflowCB"
        Me.WorkflowCB.Size = New System.Drawing.Size(347, 21)
        Me.WorkflowCB.TabIndex = 4
        '
        'LogCategoryTB
        '
        DropDownEditorButton1.Control = Me.LogCategoryTree
        Me.LogCategoryTB.ButtonsRight.Add(DropDownEditorButton1)
        Me.LogCategoryTB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.LogCategoryTB.Location = New System.Drawing.Point(96, 148)
        Me.LogCategoryTB.Name = "LogCategoryTB"
        Me.LogCategoryTB.Size = New System.Drawing.Size(228, 21)
        Me.LogCategoryTB.TabIndex = 6
        Me.LogCategoryTB.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(19, 152)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(70, 13)
        Me.Label19.TabIndex = 67
        Me.Label19.Text = "Log Category"
        '
        'EnabledCHB
        '
        Me.EnabledCHB.AutoSize = True
        Me.EnabledCHB.BackColor = System.Drawing.Color.Transparent
        Me.EnabledCHB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnabledCHB.ForeColor = System.Drawing.Color.Black
        Me.EnabledCHB.Location = New System.Drawing.Point(389, 21)
        Me.EnabledCHB.Name = "EnabledCHB"
        Me.EnabledCHB.Size = New System.Drawing.Size(65, 17)
        Me.EnabledCHB.TabIndex = 1
        Me.EnabledCHB.Text = "Enabled"
        Me.EnabledCHB.UseVisualStyleBackColor = False
        '
        'LogCHB
        '
        Me.LogCHB.AutoSize = True
        Me.LogCHB.BackColor = System.Drawing.Color.Transparent
        Me.LogCHB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogCHB.ForeColor = System.Drawing.Color.Black
        Me.LogCHB.Location = New System.Drawing.Point(470, 21)
        Me.LogCHB.Name = "LogCHB"
        Me.LogCHB.Size = New System.Drawing.Size(44, 17)
        Me.LogCHB.TabIndex = 2
        Me.LogCHB.Text = "Log"
        Me.LogCHB.UseVisualStyleBackColor = False
        '
        'TimeZoneCB
        '
        Me.TimeZoneCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.TimeZoneCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.TimeZoneCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.TimeZoneCB.Location = New System.Drawing.Point(96, 115)
        Me.TimeZoneCB.Name = "TimeZoneCB"
        Me.TimeZoneCB.Size = New System.Drawing.Size(345, 21)
        Me.TimeZoneCB.TabIndex = 5
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(19, 119)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(58, 13)
        Me.Label34.TabIndex = 64
        Me.Label34.Text = "Time Zone"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(19, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Workflow"
        '
        'DescText
        '
        Me.DescText.BackColor = System.Drawing.Color.White
        Me.DescText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DescText.Location = New System.Drawing.Point(96, 50)
        Me.DescText.MaxLength = 1000
        Me.DescText.Name = "DescText"
        Me.DescText.Size = New System.Drawing.Size(424, 20)
        Me.DescText.TabIndex = 3
        '
        'NameText
        '
        Me.NameText.BackColor = System.Drawing.Color.White
        Me.NameText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.NameText.Location = New System.Drawing.Point(96, 22)
        Me.NameText.MaxLength = 50
        Me.NameText.Name = "NameText"
        Me.NameText.Size = New System.Drawing.Size(232, 20)
        Me.NameText.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(19, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(19, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Description"
        '
        'ValidityBox
        '
        Me.ValidityBox.BackColor = System.Drawing.Color.Transparent
        Me.ValidityBox.Controls.Add(Me.Label5)
        Me.ValidityBox.Controls.Add(Me.SVDate)
        Me.ValidityBox.Controls.Add(Me.EVDate)
        Me.ValidityBox.Controls.Add(Me.Label9)
        Me.ValidityBox.Controls.Add(Me.EVTime)
        Me.ValidityBox.Controls.Add(Me.SVTime)
        Me.ValidityBox.Location = New System.Drawing.Point(23, 242)
        Me.ValidityBox.Name = "ValidityBox"
        Me.ValidityBox.Size = New System.Drawing.Size(276, 97)
        Me.ValidityBox.TabIndex = 1
        Me.ValidityBox.TabStop = False
        Me.ValidityBox.Text = "Validity"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(19, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "And"
        '
        'SVDate
        '
        Me.SVDate.CustomFormat = "MM/dd/yyyy"
        Me.SVDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.SVDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.SVDate.Location = New System.Drawing.Point(81, 28)
        Me.SVDate.MinDate = New Date(2006, 1, 1, 0, 0, 0, 0)
        Me.SVDate.Name = "SVDate"
        Me.SVDate.Size = New System.Drawing.Size(104, 20)
        Me.SVDate.TabIndex = 0
        '
        'EVDate
        '
        Me.EVDate.CustomFormat = "MM/dd/yyyy"
        Me.EVDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.EVDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EVDate.Location = New System.Drawing.Point(81, 60)
        Me.EVDate.MinDate = New Date(2006, 1, 1, 0, 0, 0, 0)
        Me.EVDate.Name = "EVDate"
        Me.EVDate.Size = New System.Drawing.Size(104, 20)
        Me.EVDate.TabIndex = 2
        Me.EVDate.Value = New Date(2099, 12, 31, 0, 0, 0, 0)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(19, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Between"
        '
        'EVTime
        '
        Me.EVTime.CustomFormat = "HH:mm"
        Me.EVTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.EVTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.EVTime.Location = New System.Drawing.Point(202, 60)
        Me.EVTime.Name = "EVTime"
        Me.EVTime.ShowUpDown = True
        Me.EVTime.Size = New System.Drawing.Size(59, 20)
        Me.EVTime.TabIndex = 3
        '
        'SVTime
        '
        Me.SVTime.CustomFormat = "HH:mm"
        Me.SVTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.SVTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.SVTime.Location = New System.Drawing.Point(202, 28)
        Me.SVTime.Name = "SVTime"
        Me.SVTime.ShowUpDown = True
        Me.SVTime.Size = New System.Drawing.Size(59, 20)
        Me.SVTime.TabIndex = 1
        '
        'ActiveBox
        '
        Me.ActiveBox.BackColor = System.Drawing.Color.Transparent
        Me.ActiveBox.Controls.Add(Me.WeeklyMinutes)
        Me.ActiveBox.Controls.Add(Me.Label21)
        Me.ActiveBox.Controls.Add(Me.Label22)
        Me.ActiveBox.Controls.Add(Me.WeeklyEndTime)
        Me.ActiveBox.Controls.Add(Me.Label15)
        Me.ActiveBox.Controls.Add(Me.WeeklyStartTime)
        Me.ActiveBox.Controls.Add(Me.RBTNBetween)
        Me.ActiveBox.Controls.Add(Me.RBTNRunAt)
        Me.ActiveBox.Controls.Add(Me.Label11)
        Me.ActiveBox.Controls.Add(Me.Label7)
        Me.ActiveBox.Controls.Add(Me.NumericUpDown2)
        Me.ActiveBox.Controls.Add(Me.STime)
        Me.ActiveBox.Controls.Add(Me.isSun)
        Me.ActiveBox.Controls.Add(Me.isMon)
        Me.ActiveBox.Controls.Add(Me.isSat)
        Me.ActiveBox.Controls.Add(Me.isTue)
        Me.ActiveBox.Controls.Add(Me.isWed)
        Me.ActiveBox.Controls.Add(Me.isFri)
        Me.ActiveBox.Controls.Add(Me.isThu)
        Me.ActiveBox.Location = New System.Drawing.Point(649, 26)
        Me.ActiveBox.Name = "ActiveBox"
        Me.ActiveBox.Size = New System.Drawing.Size(542, 138)
        Me.ActiveBox.TabIndex = 3
        Me.ActiveBox.TabStop = False
        Me.ActiveBox.Text = "Weekly - Active on"
        '
        'WeeklyMinutes
        '
        Me.WeeklyMinutes.Location = New System.Drawing.Point(101, 99)
        Me.WeeklyMinutes.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.WeeklyMinutes.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.WeeklyMinutes.Name = "WeeklyMinutes"
        Me.WeeklyMinutes.Size = New System.Drawing.Size(58, 20)
        Me.WeeklyMinutes.TabIndex = 21
        Me.WeeklyMinutes.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(165, 101)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 23
        Me.Label21.Text = "minutes"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(54, 101)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 13)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "Every"
        '
        'WeeklyEndTime
        '
        Me.WeeklyEndTime.CustomFormat = "HH:mm"
        Me.WeeklyEndTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.WeeklyEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.WeeklyEndTime.Location = New System.Drawing.Point(192, 74)
        Me.WeeklyEndTime.Name = "WeeklyEndTime"
        Me.WeeklyEndTime.ShowUpDown = True
        Me.WeeklyEndTime.Size = New System.Drawing.Size(58, 20)
        Me.WeeklyEndTime.TabIndex = 20
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(165, 77)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(25, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "and"
        '
        'WeeklyStartTime
        '
        Me.WeeklyStartTime.CustomFormat = "HH:mm"
        Me.WeeklyStartTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.WeeklyStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.WeeklyStartTime.Location = New System.Drawing.Point(101, 74)
        Me.WeeklyStartTime.Name = "WeeklyStartTime"
        Me.WeeklyStartTime.ShowUpDown = True
        Me.WeeklyStartTime.Size = New System.Drawing.Size(58, 20)
        Me.WeeklyStartTime.TabIndex = 17
        '
        'RBTNBetween
        '
        Me.RBTNBetween.AutoSize = True
        Me.RBTNBetween.Location = New System.Drawing.Point(35, 75)
        Me.RBTNBetween.Name = "RBTNBetween"
        Me.RBTNBetween.Size = New System.Drawing.Size(67, 17)
        Me.RBTNBetween.TabIndex = 16
        Me.RBTNBetween.TabStop = True
        Me.RBTNBetween.Text = "Between"
        Me.RBTNBetween.UseVisualStyleBackColor = True
        '
        'RBTNRunAt
        '
        Me.RBTNRunAt.AutoSize = True
        Me.RBTNRunAt.Location = New System.Drawing.Point(35, 44)
        Me.RBTNRunAt.Name = "RBTNRunAt"
        Me.RBTNRunAt.Size = New System.Drawing.Size(57, 17)
        Me.RBTNRunAt.TabIndex = 15
        Me.RBTNRunAt.TabStop = True
        Me.RBTNRunAt.Text = "Run at"
        Me.RBTNRunAt.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(165, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "every"
        Me.Label11.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(256, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Weeks"
        Me.Label7.Visible = False
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(204, 42)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDown2.TabIndex = 1
        Me.NumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Visible = False
        '
        'STime
        '
        Me.STime.CustomFormat = "HH:mm"
        Me.STime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.STime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.STime.Location = New System.Drawing.Point(101, 42)
        Me.STime.Name = "STime"
        Me.STime.ShowUpDown = True
        Me.STime.Size = New System.Drawing.Size(58, 20)
        Me.STime.TabIndex = 0
        '
        'isSun
        '
        Me.isSun.AutoSize = True
        Me.isSun.BackColor = System.Drawing.Color.Transparent
        Me.isSun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isSun.ForeColor = System.Drawing.Color.Black
        Me.isSun.Location = New System.Drawing.Point(460, 79)
        Me.isSun.Name = "isSun"
        Me.isSun.Size = New System.Drawing.Size(62, 17)
        Me.isSun.TabIndex = 8
        Me.isSun.Text = "Sunday"
        Me.isSun.UseVisualStyleBackColor = False
        '
        'isMon
        '
        Me.isMon.AutoSize = True
        Me.isMon.BackColor = System.Drawing.Color.Transparent
        Me.isMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isMon.ForeColor = System.Drawing.Color.Black
        Me.isMon.Location = New System.Drawing.Point(371, 33)
        Me.isMon.Name = "isMon"
        Me.isMon.Size = New System.Drawing.Size(64, 17)
        Me.isMon.TabIndex = 2
        Me.isMon.Text = "Monday"
        Me.isMon.UseVisualStyleBackColor = False
        '
        'isSat
        '
        Me.isSat.AutoSize = True
        Me.isSat.BackColor = System.Drawing.Color.Transparent
        Me.isSat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isSat.ForeColor = System.Drawing.Color.Black
        Me.isSat.Location = New System.Drawing.Point(460, 58)
        Me.isSat.Name = "isSat"
        Me.isSat.Size = New System.Drawing.Size(68, 17)
        Me.isSat.TabIndex = 7
        Me.isSat.Text = "Saturday"
        Me.isSat.UseVisualStyleBackColor = False
        '
        'isTue
        '
        Me.isTue.AutoSize = True
        Me.isTue.BackColor = System.Drawing.Color.Transparent
        Me.isTue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isTue.ForeColor = System.Drawing.Color.Black
        Me.isTue.Location = New System.Drawing.Point(371, 56)
        Me.isTue.Name = "isTue"
        Me.isTue.Size = New System.Drawing.Size(67, 17)
        Me.isTue.TabIndex = 3
        Me.isTue.Text = "Tuesday"
        Me.isTue.UseVisualStyleBackColor = False
        '
        'isWed
        '
        Me.isWed.AutoSize = True
        Me.isWed.BackColor = System.Drawing.Color.Transparent
        Me.isWed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isWed.ForeColor = System.Drawing.Color.Black
        Me.isWed.Location = New System.Drawing.Point(371, 79)
        Me.isWed.Name = "isWed"
        Me.isWed.Size = New System.Drawing.Size(83, 17)
        Me.isWed.TabIndex = 4
        Me.isWed.Text = "Wednesday"
        Me.isWed.UseVisualStyleBackColor = False
        '
        'isFri
        '
        Me.isFri.AutoSize = True
        Me.isFri.BackColor = System.Drawing.Color.Transparent
        Me.isFri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isFri.ForeColor = System.Drawing.Color.Black
        Me.isFri.Location = New System.Drawing.Point(460, 35)
        Me.isFri.Name = "isFri"
        Me.isFri.Size = New System.Drawing.Size(54, 17)
        Me.isFri.TabIndex = 6
        Me.isFri.Text = "Friday"
        Me.isFri.UseVisualStyleBackColor = False
        '
        'isThu
        '
        Me.isThu.AutoSize = True
        Me.isThu.BackColor = System.Drawing.Color.Transparent
        Me.isThu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isThu.ForeColor = System.Drawing.Color.Black
        Me.isThu.Location = New System.Drawing.Point(371, 100)
        Me.isThu.Name = "isThu"
        Me.isThu.Size = New System.Drawing.Size(70, 17)
        Me.isThu.TabIndex = 5
        Me.isThu.Text = "Thursday"
        Me.isThu.UseVisualStyleBackColor = False
        '
        'ScheduleWFs
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(591, 688)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ScheduleWFs"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scheduled Action"
        CType(Me.LogCategoryTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PropBox.ResumeLayout(False)
        Me.PropBox.PerformLayout()
        CType(Me.WorkflowCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogCategoryTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeZoneCB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ValidityBox.ResumeLayout(False)
        Me.ValidityBox.PerformLayout()
        Me.ActiveBox.ResumeLayout(False)
        Me.ActiveBox.PerformLayout()
        CType(Me.WeeklyMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents SVTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents EVDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents EVTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SVDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents PropBox As System.Windows.Forms.GroupBox
    Friend WithEvents DescText As System.Windows.Forms.TextBox
    Friend WithEvents NameText As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ValidityBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DailyRunAtPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents TimeZoneCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LogCHB As System.Windows.Forms.CheckBox
    Friend WithEvents EnabledCHB As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LogCategoryTB As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents HourlyRuntAtPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LogCategoryTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents WorkflowCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ActiveBox As System.Windows.Forms.GroupBox
    Friend WithEvents WeeklyMinutes As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents WeeklyEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents WeeklyStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents RBTNBetween As System.Windows.Forms.RadioButton
    Friend WithEvents RBTNRunAt As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents STime As System.Windows.Forms.DateTimePicker
    Friend WithEvents isSun As System.Windows.Forms.CheckBox
    Friend WithEvents isMon As System.Windows.Forms.CheckBox
    Friend WithEvents isSat As System.Windows.Forms.CheckBox
    Friend WithEvents isTue As System.Windows.Forms.CheckBox
    Friend WithEvents isWed As System.Windows.Forms.CheckBox
    Friend WithEvents isFri As System.Windows.Forms.CheckBox
    Friend WithEvents isThu As System.Windows.Forms.CheckBox
End Class
