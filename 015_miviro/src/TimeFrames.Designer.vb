<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeFrames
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
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton
        Me.PropBox = New System.Windows.Forms.GroupBox
        Me.TimeZoneCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label34 = New System.Windows.Forms.Label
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
        Me.AllDay = New System.Windows.Forms.CheckBox
        Me.IsDaily = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.STime = New System.Windows.Forms.DateTimePicker
        Me.isSun = New System.Windows.Forms.CheckBox
        Me.isMon = New System.Windows.Forms.CheckBox
        Me.isSat = New System.Windows.Forms.CheckBox
        Me.isTue = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.isWed = New System.Windows.Forms.CheckBox
        Me.isFri = New System.Windows.Forms.CheckBox
        Me.isThu = New System.Windows.Forms.CheckBox
        Me.ETime = New System.Windows.Forms.DateTimePicker
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.PropBox.SuspendLayout()
        CType(Me.TimeZoneCB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ValidityBox.SuspendLayout()
        Me.ActiveBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.PropBox)
        Me.BackPanel.Controls.Add(Me.ValidityBox)
        Me.BackPanel.Controls.Add(Me.ActiveBox)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(487, 485)
        Me.BackPanel.TabIndex = 0
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(307, 441)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 18
        Me.CancelBtn.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.OKBtn.Location = New System.Drawing.Point(388, 441)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 19
        Me.OKBtn.Text = "&OK"
        '
        'PropBox
        '
        Me.PropBox.BackColor = System.Drawing.Color.Transparent
        Me.PropBox.Controls.Add(Me.TimeZoneCB)
        Me.PropBox.Controls.Add(Me.Label34)
        Me.PropBox.Controls.Add(Me.DescText)
        Me.PropBox.Controls.Add(Me.NameText)
        Me.PropBox.Controls.Add(Me.Label3)
        Me.PropBox.Controls.Add(Me.Label4)
        Me.PropBox.Location = New System.Drawing.Point(23, 26)
        Me.PropBox.Name = "PropBox"
        Me.PropBox.Size = New System.Drawing.Size(440, 121)
        Me.PropBox.TabIndex = 0
        Me.PropBox.TabStop = False
        Me.PropBox.Text = "Properties"
        '
        'TimeZoneCB
        '
        Me.TimeZoneCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.TimeZoneCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.TimeZoneCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.TimeZoneCB.Location = New System.Drawing.Point(96, 85)
        Me.TimeZoneCB.Name = "TimeZoneCB"
        Me.TimeZoneCB.Size = New System.Drawing.Size(316, 21)
        Me.TimeZoneCB.TabIndex = 2
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(19, 89)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(58, 13)
        Me.Label34.TabIndex = 62
        Me.Label34.Text = "Time Zone"
        '
        'DescText
        '
        Me.DescText.BackColor = System.Drawing.Color.White
        Me.DescText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DescText.Location = New System.Drawing.Point(96, 50)
        Me.DescText.MaxLength = 1000
        Me.DescText.Name = "DescText"
        Me.DescText.Size = New System.Drawing.Size(316, 20)
        Me.DescText.TabIndex = 1
        '
        'NameText
        '
        Me.NameText.BackColor = System.Drawing.Color.White
        Me.NameText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.NameText.Location = New System.Drawing.Point(96, 22)
        Me.NameText.MaxLength = 50
        Me.NameText.Name = "NameText"
        Me.NameText.Size = New System.Drawing.Size(172, 20)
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
        Me.ValidityBox.Location = New System.Drawing.Point(24, 162)
        Me.ValidityBox.Name = "ValidityBox"
        Me.ValidityBox.Size = New System.Drawing.Size(440, 108)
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
        Me.SVDate.Name = "SVDate"
        Me.SVDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SVDate.Size = New System.Drawing.Size(104, 20)
        Me.SVDate.TabIndex = 3
        '
        'EVDate
        '
        Me.EVDate.CustomFormat = "MM/dd/yyyy"
        Me.EVDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.EVDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EVDate.Location = New System.Drawing.Point(81, 60)
        Me.EVDate.Name = "EVDate"
        Me.EVDate.Size = New System.Drawing.Size(104, 20)
        Me.EVDate.TabIndex = 5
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
        Me.EVTime.Location = New System.Drawing.Point(288, 63)
        Me.EVTime.Name = "EVTime"
        Me.EVTime.ShowUpDown = True
        Me.EVTime.Size = New System.Drawing.Size(59, 20)
        Me.EVTime.TabIndex = 6
        '
        'SVTime
        '
        Me.SVTime.CustomFormat = "HH:mm"
        Me.SVTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.SVTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.SVTime.Location = New System.Drawing.Point(289, 28)
        Me.SVTime.Name = "SVTime"
        Me.SVTime.ShowUpDown = True
        Me.SVTime.Size = New System.Drawing.Size(59, 20)
        Me.SVTime.TabIndex = 4
        '
        'ActiveBox
        '
        Me.ActiveBox.BackColor = System.Drawing.Color.Transparent
        Me.ActiveBox.Controls.Add(Me.AllDay)
        Me.ActiveBox.Controls.Add(Me.IsDaily)
        Me.ActiveBox.Controls.Add(Me.Label6)
        Me.ActiveBox.Controls.Add(Me.STime)
        Me.ActiveBox.Controls.Add(Me.isSun)
        Me.ActiveBox.Controls.Add(Me.isMon)
        Me.ActiveBox.Controls.Add(Me.isSat)
        Me.ActiveBox.Controls.Add(Me.isTue)
        Me.ActiveBox.Controls.Add(Me.Label7)
        Me.ActiveBox.Controls.Add(Me.isWed)
        Me.ActiveBox.Controls.Add(Me.isFri)
        Me.ActiveBox.Controls.Add(Me.isThu)
        Me.ActiveBox.Controls.Add(Me.ETime)
        Me.ActiveBox.Location = New System.Drawing.Point(24, 286)
        Me.ActiveBox.Name = "ActiveBox"
        Me.ActiveBox.Size = New System.Drawing.Size(439, 138)
        Me.ActiveBox.TabIndex = 2
        Me.ActiveBox.TabStop = False
        Me.ActiveBox.Text = "Active on"
        '
        'AllDay
        '
        Me.AllDay.AutoSize = True
        Me.AllDay.Location = New System.Drawing.Point(28, 99)
        Me.AllDay.Name = "AllDay"
        Me.AllDay.Size = New System.Drawing.Size(57, 17)
        Me.AllDay.TabIndex = 15
        Me.AllDay.Text = "All day"
        Me.AllDay.UseVisualStyleBackColor = True
        '
        'IsDaily
        '
        Me.IsDaily.AutoSize = True
        Me.IsDaily.Location = New System.Drawing.Point(28, 19)
        Me.IsDaily.Name = "IsDaily"
        Me.IsDaily.Size = New System.Drawing.Size(49, 17)
        Me.IsDaily.TabIndex = 7
        Me.IsDaily.Text = "Daily"
        Me.IsDaily.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(136, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Between"
        '
        'STime
        '
        Me.STime.CustomFormat = "HH:mm"
        Me.STime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.STime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.STime.Location = New System.Drawing.Point(202, 96)
        Me.STime.Name = "STime"
        Me.STime.ShowUpDown = True
        Me.STime.Size = New System.Drawing.Size(58, 20)
        Me.STime.TabIndex = 16
        '
        'isSun
        '
        Me.isSun.AutoSize = True
        Me.isSun.BackColor = System.Drawing.Color.Transparent
        Me.isSun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isSun.ForeColor = System.Drawing.Color.Black
        Me.isSun.Location = New System.Drawing.Point(359, 59)
        Me.isSun.Name = "isSun"
        Me.isSun.Size = New System.Drawing.Size(45, 17)
        Me.isSun.TabIndex = 14
        Me.isSun.Text = "Sun"
        Me.isSun.UseVisualStyleBackColor = False
        '
        'isMon
        '
        Me.isMon.AutoSize = True
        Me.isMon.BackColor = System.Drawing.Color.Transparent
        Me.isMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isMon.ForeColor = System.Drawing.Color.Black
        Me.isMon.Location = New System.Drawing.Point(28, 59)
        Me.isMon.Name = "isMon"
        Me.isMon.Size = New System.Drawing.Size(47, 17)
        Me.isMon.TabIndex = 8
        Me.isMon.Text = "Mon"
        Me.isMon.UseVisualStyleBackColor = False
        '
        'isSat
        '
        Me.isSat.AutoSize = True
        Me.isSat.BackColor = System.Drawing.Color.Transparent
        Me.isSat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isSat.ForeColor = System.Drawing.Color.Black
        Me.isSat.Location = New System.Drawing.Point(306, 59)
        Me.isSat.Name = "isSat"
        Me.isSat.Size = New System.Drawing.Size(42, 17)
        Me.isSat.TabIndex = 13
        Me.isSat.Text = "Sat"
        Me.isSat.UseVisualStyleBackColor = False
        '
        'isTue
        '
        Me.isTue.AutoSize = True
        Me.isTue.BackColor = System.Drawing.Color.Transparent
        Me.isTue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isTue.ForeColor = System.Drawing.Color.Black
        Me.isTue.Location = New System.Drawing.Point(86, 59)
        Me.isTue.Name = "isTue"
        Me.isTue.Size = New System.Drawing.Size(45, 17)
        Me.isTue.TabIndex = 9
        Me.isTue.Text = "Tue"
        Me.isTue.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(303, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "And"
        '
        'isWed
        '
        Me.isWed.AutoSize = True
        Me.isWed.BackColor = System.Drawing.Color.Transparent
        Me.isWed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isWed.ForeColor = System.Drawing.Color.Black
        Me.isWed.Location = New System.Drawing.Point(142, 59)
        Me.isWed.Name = "isWed"
        Me.isWed.Size = New System.Drawing.Size(49, 17)
        Me.isWed.TabIndex = 10
        Me.isWed.Text = "Wed"
        Me.isWed.UseVisualStyleBackColor = False
        '
        'isFri
        '
        Me.isFri.AutoSize = True
        Me.isFri.BackColor = System.Drawing.Color.Transparent
        Me.isFri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isFri.ForeColor = System.Drawing.Color.Black
        Me.isFri.Location = New System.Drawing.Point(258, 59)
        Me.isFri.Name = "isFri"
        Me.isFri.Size = New System.Drawing.Size(37, 17)
        Me.isFri.TabIndex = 12
        Me.isFri.Text = "Fri"
        Me.isFri.UseVisualStyleBackColor = False
        '
        'isThu
        '
        Me.isThu.AutoSize = True
        Me.isThu.BackColor = System.Drawing.Color.Transparent
        Me.isThu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isThu.ForeColor = System.Drawing.Color.Black
        Me.isThu.Location = New System.Drawing.Point(202, 59)
        Me.isThu.Name = "isThu"
        Me.isThu.Size = New System.Drawing.Size(45, 17)
        Me.isThu.TabIndex = 11
        Me.isThu.Text = "Thu"
        Me.isThu.UseVisualStyleBackColor = False
        '
        'ETime
        '
        Me.ETime.CustomFormat = "HH:mm"
        Me.ETime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ETime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.ETime.Location = New System.Drawing.Point(344, 96)
        Me.ETime.Name = "ETime"
        Me.ETime.ShowUpDown = True
        Me.ETime.Size = New System.Drawing.Size(58, 20)
        Me.ETime.TabIndex = 17
        '
        'TimeFrames
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(487, 485)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TimeFrames"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Time Frame"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.PropBox.ResumeLayout(False)
        Me.PropBox.PerformLayout()
        CType(Me.TimeZoneCB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ValidityBox.ResumeLayout(False)
        Me.ValidityBox.PerformLayout()
        Me.ActiveBox.ResumeLayout(False)
        Me.ActiveBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents SVTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents EVDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents EVTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SVDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents STime As System.Windows.Forms.DateTimePicker
    Friend WithEvents ETime As System.Windows.Forms.DateTimePicker
    Friend WithEvents isSun As System.Windows.Forms.CheckBox
    Friend WithEvents isMon As System.Windows.Forms.CheckBox
    Friend WithEvents isTue As System.Windows.Forms.CheckBox
    Friend WithEvents isWed As System.Windows.Forms.CheckBox
    Friend WithEvents isThu As System.Windows.Forms.CheckBox
    Friend WithEvents isFri As System.Windows.Forms.CheckBox
    Friend WithEvents isSat As System.Windows.Forms.CheckBox
    Friend WithEvents PropBox As System.Windows.Forms.GroupBox
    Friend WithEvents DescText As System.Windows.Forms.TextBox
    Friend WithEvents NameText As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ValidityBox As System.Windows.Forms.GroupBox
    Friend WithEvents ActiveBox As System.Windows.Forms.GroupBox
    Friend WithEvents AllDay As System.Windows.Forms.CheckBox
    Friend WithEvents IsDaily As System.Windows.Forms.CheckBox
    Friend WithEvents TimeZoneCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton
End Class
