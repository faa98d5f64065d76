<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KnowledgeBase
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        Me.OkBtn = New Infragistics.Win.Misc.UltraButton
        Me.SelectionGroup = New Infragistics.Win.Misc.UltraGroupBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.RankTxt = New System.Windows.Forms.TextBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.UpdateBtn = New Infragistics.Win.Misc.UltraButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.GridControl1 = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.NameCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.RemoveBtn = New Infragistics.Win.Misc.UltraButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.AddBtn = New Infragistics.Win.Misc.UltraButton
        Me.ClassCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        CType(Me.SelectionGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectionGroup.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NameCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClassCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.White
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(33, 155)
        Me.TextBox6.MaxLength = 10000
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(664, 128)
        Me.TextBox6.TabIndex = 2
        Me.TextBox6.Tag = ""
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.Color.White
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(33, 72)
        Me.TextBox5.MaxLength = 150
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(664, 54)
        Me.TextBox5.TabIndex = 1
        Me.TextBox5.Tag = ""
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(71, 22)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(622, 20)
        Me.TextBox1.TabIndex = 0
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(541, 604)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 12
        Me.CancelBtn.Text = "&Cancel"
        '
        'OkBtn
        '
        Me.OkBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.OkBtn.Location = New System.Drawing.Point(622, 604)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(75, 23)
        Me.OkBtn.TabIndex = 13
        Me.OkBtn.Text = "&OK"
        '
        'SelectionGroup
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.SelectionGroup.Appearance = Appearance2
        Me.SelectionGroup.Controls.Add(Me.CheckBox2)
        Me.SelectionGroup.Controls.Add(Me.CheckBox1)
        Me.SelectionGroup.Controls.Add(Me.RankTxt)
        Me.SelectionGroup.Controls.Add(Me.RadioButton1)
        Me.SelectionGroup.Controls.Add(Me.UpdateBtn)
        Me.SelectionGroup.Controls.Add(Me.Label7)
        Me.SelectionGroup.Controls.Add(Me.GridControl1)
        Me.SelectionGroup.Controls.Add(Me.RadioButton3)
        Me.SelectionGroup.Controls.Add(Me.NameCB)
        Me.SelectionGroup.Controls.Add(Me.RemoveBtn)
        Me.SelectionGroup.Controls.Add(Me.RadioButton2)
        Me.SelectionGroup.Controls.Add(Me.AddBtn)
        Me.SelectionGroup.Controls.Add(Me.ClassCB)
        Me.SelectionGroup.Controls.Add(Me.Label4)
        Me.SelectionGroup.Location = New System.Drawing.Point(34, 289)
        Me.SelectionGroup.Name = "SelectionGroup"
        Me.SelectionGroup.Size = New System.Drawing.Size(663, 300)
        Me.SelectionGroup.TabIndex = 3
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(388, 77)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(108, 17)
        Me.CheckBox2.TabIndex = 6
        Me.CheckBox2.Text = "Any Classification"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(388, 50)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(116, 17)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "Any Incident Name"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'RankTxt
        '
        Me.RankTxt.BackColor = System.Drawing.Color.White
        Me.RankTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RankTxt.Location = New System.Drawing.Point(600, 167)
        Me.RankTxt.MaxLength = 3
        Me.RankTxt.Name = "RankTxt"
        Me.RankTxt.Size = New System.Drawing.Size(41, 20)
        Me.RankTxt.TabIndex = 10
        Me.RankTxt.Text = "0"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(90, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(59, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Device"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'UpdateBtn
        '
        Me.UpdateBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.UpdateBtn.Location = New System.Drawing.Point(582, 138)
        Me.UpdateBtn.Name = "UpdateBtn"
        Me.UpdateBtn.Size = New System.Drawing.Size(75, 23)
        Me.UpdateBtn.TabIndex = 9
        Me.UpdateBtn.Text = "&Set Rank"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(16, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 87
        Me.Label7.Text = "Name"
        '
        'GridControl1
        '
        Me.GridControl1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridControl1.ColCount = 0
        Me.GridControl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GridControl1.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2007Blue
        Me.GridControl1.Location = New System.Drawing.Point(22, 109)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.NumberedRowHeaders = False
        Me.GridControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GridControl1.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 21)})
        Me.GridControl1.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeValues
        Me.GridControl1.Size = New System.Drawing.Size(545, 185)
        Me.GridControl1.SmartSizeBox = False
        Me.GridControl1.TabIndex = 100
        Me.GridControl1.TabStop = False
        Me.GridControl1.UseRightToLeftCompatibleTextBox = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(229, 19)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(63, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Problem"
        Me.RadioButton3.UseVisualStyleBackColor = False
        '
        'NameCB
        '
        Me.NameCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.NameCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.NameCB.Location = New System.Drawing.Point(90, 46)
        Me.NameCB.Name = "NameCB"
        Me.NameCB.Size = New System.Drawing.Size(282, 21)
        Me.NameCB.TabIndex = 3
        '
        'RemoveBtn
        '
        Me.RemoveBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.RemoveBtn.Location = New System.Drawing.Point(582, 220)
        Me.RemoveBtn.Name = "RemoveBtn"
        Me.RemoveBtn.Size = New System.Drawing.Size(75, 23)
        Me.RemoveBtn.TabIndex = 11
        Me.RemoveBtn.Text = "&Remove"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(155, 19)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(61, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Service"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'AddBtn
        '
        Me.AddBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.AddBtn.Location = New System.Drawing.Point(582, 109)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(75, 23)
        Me.AddBtn.TabIndex = 7
        Me.AddBtn.Text = "&Add"
        '
        'ClassCB
        '
        Me.ClassCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.ClassCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.ClassCB.Location = New System.Drawing.Point(90, 73)
        Me.ClassCB.Name = "ClassCB"
        Me.ClassCB.Size = New System.Drawing.Size(282, 21)
        Me.ClassCB.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(16, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 88
        Me.Label4.Text = "Classification"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(30, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Detailed Description"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(30, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Short Description"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(30, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Name"
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Style3D
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.TextBox6)
        Me.BackPanel.Controls.Add(Me.OkBtn)
        Me.BackPanel.Controls.Add(Me.TextBox1)
        Me.BackPanel.Controls.Add(Me.SelectionGroup)
        Me.BackPanel.Controls.Add(Me.Label3)
        Me.BackPanel.Controls.Add(Me.TextBox5)
        Me.BackPanel.Controls.Add(Me.Label5)
        Me.BackPanel.Controls.Add(Me.Label6)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(724, 645)
        Me.BackPanel.TabIndex = 31
        '
        'KnowledgeBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(724, 645)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KnowledgeBase"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Knowledge Base"
        CType(Me.SelectionGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectionGroup.ResumeLayout(False)
        Me.SelectionGroup.PerformLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NameCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClassCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SelectionGroup As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ClassCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents NameCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RemoveBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents AddBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OkBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents GridControl1 As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents RankTxt As System.Windows.Forms.TextBox
    Friend WithEvents UpdateBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
End Class
