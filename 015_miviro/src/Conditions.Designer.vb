<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Conditions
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
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("New")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Conditions))
        Dim Appearance2 As Infragistics.Win.Appearance
        EditorButton1 = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Appearance2 = New Infragistics.Win.Appearance
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.ObjectTypeCB = New System.Windows.Forms.ComboBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.GridControl1 = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RemoveBtn = New Infragistics.Win.Misc.UltraButton
        Me.AddBtn = New Infragistics.Win.Misc.UltraButton
        Me.ValuesCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UpdateBtn = New Infragistics.Win.Misc.UltraButton
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValuesCB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(137, 22)
        Me.TextBox1.MaxLength = 100
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(243, 21)
        Me.TextBox1.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(137, 51)
        Me.TextBox2.MaxLength = 300
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(354, 20)
        Me.TextBox2.TabIndex = 1
        '
        'ObjectTypeCB
        '
        Me.ObjectTypeCB.BackColor = System.Drawing.Color.White
        Me.ObjectTypeCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ObjectTypeCB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ObjectTypeCB.FormattingEnabled = True
        Me.ObjectTypeCB.Location = New System.Drawing.Point(33, 175)
        Me.ObjectTypeCB.MaxDropDownItems = 10
        Me.ObjectTypeCB.Name = "ObjectTypeCB"
        Me.ObjectTypeCB.Size = New System.Drawing.Size(145, 21)
        Me.ObjectTypeCB.Sorted = True
        Me.ObjectTypeCB.TabIndex = 5
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.White
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"At least one of the below (""OR"")", "All of the below (""AND"")"})
        Me.ComboBox1.Location = New System.Drawing.Point(137, 79)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(354, 21)
        Me.ComboBox1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(30, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Condition name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(30, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Description"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(33, 159)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(105, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Standard object type"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(336, 159)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Value"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(195, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Operator"
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.Color.White
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"<", "<=", "=>", ">", "Contains", "Equal", "Not Equal"})
        Me.ComboBox2.Location = New System.Drawing.Point(195, 176)
        Me.ComboBox2.MaxDropDownItems = 10
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(126, 21)
        Me.ComboBox2.Sorted = True
        Me.ComboBox2.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(30, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Condition"
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.BackPanel.Controls.Add(Me.GridControl1)
        Me.BackPanel.Controls.Add(Me.RadioButton2)
        Me.BackPanel.Controls.Add(Me.RadioButton1)
        Me.BackPanel.Controls.Add(Me.RemoveBtn)
        Me.BackPanel.Controls.Add(Me.AddBtn)
        Me.BackPanel.Controls.Add(Me.ValuesCB)
        Me.BackPanel.Controls.Add(Me.UpdateBtn)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.TextBox2)
        Me.BackPanel.Controls.Add(Me.Label2)
        Me.BackPanel.Controls.Add(Me.TextBox1)
        Me.BackPanel.Controls.Add(Me.Label3)
        Me.BackPanel.Controls.Add(Me.Label8)
        Me.BackPanel.Controls.Add(Me.Label1)
        Me.BackPanel.Controls.Add(Me.ObjectTypeCB)
        Me.BackPanel.Controls.Add(Me.ComboBox1)
        Me.BackPanel.Controls.Add(Me.ComboBox2)
        Me.BackPanel.Controls.Add(Me.Label4)
        Me.BackPanel.Controls.Add(Me.Label5)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(774, 436)
        Me.BackPanel.TabIndex = 18
        '
        'GridControl1
        '
        Me.GridControl1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridControl1.ColCount = 0
        Me.GridControl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GridControl1.GridVisualStyles = CType(4, Syncfusion.Windows.Forms.GridVisualStyles)
        Me.GridControl1.Location = New System.Drawing.Point(33, 203)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.NumberedRowHeaders = False
        Me.GridControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GridControl1.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 21)})
        Me.GridControl1.SerializeCellsBehavior = CType(2, Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior)
        Me.GridControl1.Size = New System.Drawing.Size(640, 174)
        Me.GridControl1.SmartSizeBox = False
        Me.GridControl1.TabIndex = 11
        Me.GridControl1.TabStop = False
        Me.GridControl1.UseRightToLeftCompatibleTextBox = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Location = New System.Drawing.Point(195, 130)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(68, 17)
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Variables"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Location = New System.Drawing.Point(33, 129)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(123, 17)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Standard object type"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'RemoveBtn
        '
        Me.RemoveBtn.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.RemoveBtn.Location = New System.Drawing.Point(679, 243)
        Me.RemoveBtn.Name = "RemoveBtn"
        Me.RemoveBtn.Size = New System.Drawing.Size(75, 23)
        Me.RemoveBtn.TabIndex = 10
        Me.RemoveBtn.Text = "&Remove"
        '
        'AddBtn
        '
        Me.AddBtn.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.AddBtn.Location = New System.Drawing.Point(679, 174)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(75, 23)
        Me.AddBtn.TabIndex = 8
        Me.AddBtn.Text = "&Add"
        '
        'ValuesCB
        '
        Me.ValuesCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Appearance1.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        EditorButton2.Appearance = Appearance1
        EditorButton2.Key = "New"
        Appearance2.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        EditorButton1.Appearance = Appearance2
        EditorButton1.Key = "Edit"
        Me.ValuesCB.ButtonsLeft.Add(EditorButton2)
        Me.ValuesCB.ButtonsLeft.Add(EditorButton1)
        Me.ValuesCB.DisplayStyle = CType(7, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.ValuesCB.Location = New System.Drawing.Point(339, 176)
        Me.ValuesCB.Name = "ValuesCB"
        Me.ValuesCB.Size = New System.Drawing.Size(334, 21)
        Me.ValuesCB.TabIndex = 7
        '
        'UpdateBtn
        '
        Me.UpdateBtn.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.UpdateBtn.Location = New System.Drawing.Point(679, 214)
        Me.UpdateBtn.Name = "UpdateBtn"
        Me.UpdateBtn.Size = New System.Drawing.Size(75, 23)
        Me.UpdateBtn.TabIndex = 9
        Me.UpdateBtn.Text = "&Update"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.OKBtn.Location = New System.Drawing.Point(679, 392)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 13
        Me.OKBtn.Text = "&OK"
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(598, 392)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 12
        Me.CancelBtn.Text = "&Cancel"
        '
        'Conditions
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(774, 436)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Conditions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Condition"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValuesCB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ObjectTypeCB As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UpdateBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents AddBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ValuesCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents RemoveBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GridControl1 As Syncfusion.Windows.Forms.Grid.GridControl
End Class
