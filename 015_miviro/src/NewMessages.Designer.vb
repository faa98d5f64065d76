<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewMessages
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
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.TemplateCb = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.TemplateLb = New System.Windows.Forms.Label
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.TemplateRb = New System.Windows.Forms.RadioButton
        Me.CustomRb = New System.Windows.Forms.RadioButton
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton
        Me.BodyTb = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.SubjectTb = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.CommunicationCb = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.ObjectCb = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.BodyLb = New System.Windows.Forms.Label
        Me.CommunicationLb = New System.Windows.Forms.Label
        Me.GroupRb = New System.Windows.Forms.RadioButton
        Me.UserRb = New System.Windows.Forms.RadioButton
        Me.SubjectLb = New System.Windows.Forms.Label
        Me.NameLb = New System.Windows.Forms.Label
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.TemplateCb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.BodyTb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubjectTb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommunicationCb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ObjectCb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.Controls.Add(Me.TemplateCb)
        Me.BackPanel.Controls.Add(Me.TemplateLb)
        Me.BackPanel.Controls.Add(Me.UltraGroupBox1)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.BodyTb)
        Me.BackPanel.Controls.Add(Me.SubjectTb)
        Me.BackPanel.Controls.Add(Me.CommunicationCb)
        Me.BackPanel.Controls.Add(Me.ObjectCb)
        Me.BackPanel.Controls.Add(Me.BodyLb)
        Me.BackPanel.Controls.Add(Me.CommunicationLb)
        Me.BackPanel.Controls.Add(Me.GroupRb)
        Me.BackPanel.Controls.Add(Me.UserRb)
        Me.BackPanel.Controls.Add(Me.SubjectLb)
        Me.BackPanel.Controls.Add(Me.NameLb)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(515, 391)
        Me.BackPanel.TabIndex = 14
        '
        'TemplateCb
        '
        Me.TemplateCb.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.TemplateCb.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.WindowsVista
        Me.TemplateCb.Location = New System.Drawing.Point(118, 286)
        Me.TemplateCb.Name = "TemplateCb"
        Me.TemplateCb.Size = New System.Drawing.Size(221, 21)
        Me.TemplateCb.TabIndex = 8
        '
        'TemplateLb
        '
        Me.TemplateLb.AutoSize = True
        Me.TemplateLb.BackColor = System.Drawing.Color.Transparent
        Me.TemplateLb.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TemplateLb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemplateLb.ForeColor = System.Drawing.Color.Black
        Me.TemplateLb.Location = New System.Drawing.Point(33, 290)
        Me.TemplateLb.Name = "TemplateLb"
        Me.TemplateLb.Size = New System.Drawing.Size(51, 13)
        Me.TemplateLb.TabIndex = 25
        Me.TemplateLb.Text = "Template"
        '
        'UltraGroupBox1
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Appearance = Appearance10
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.None
        Me.UltraGroupBox1.Controls.Add(Me.TemplateRb)
        Me.UltraGroupBox1.Controls.Add(Me.CustomRb)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(118, 119)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(200, 36)
        Me.UltraGroupBox1.TabIndex = 23
        '
        'TemplateRb
        '
        Me.TemplateRb.AutoSize = True
        Me.TemplateRb.BackColor = System.Drawing.Color.Transparent
        Me.TemplateRb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TemplateRb.Location = New System.Drawing.Point(66, 19)
        Me.TemplateRb.Name = "TemplateRb"
        Me.TemplateRb.Size = New System.Drawing.Size(69, 17)
        Me.TemplateRb.TabIndex = 5
        Me.TemplateRb.Text = "Template"
        Me.TemplateRb.UseVisualStyleBackColor = False
        '
        'CustomRb
        '
        Me.CustomRb.AutoSize = True
        Me.CustomRb.BackColor = System.Drawing.Color.Transparent
        Me.CustomRb.Checked = True
        Me.CustomRb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CustomRb.Location = New System.Drawing.Point(0, 19)
        Me.CustomRb.Name = "CustomRb"
        Me.CustomRb.Size = New System.Drawing.Size(60, 17)
        Me.CustomRb.TabIndex = 4
        Me.CustomRb.TabStop = True
        Me.CustomRb.Text = "Custom"
        Me.CustomRb.UseVisualStyleBackColor = False
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio7Button
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(337, 343)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 9
        Me.CancelBtn.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio7Button
        Me.OKBtn.Location = New System.Drawing.Point(418, 343)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 10
        Me.OKBtn.Text = "&OK"
        '
        'BodyTb
        '
        Me.BodyTb.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.WindowsVista
        Me.BodyTb.Location = New System.Drawing.Point(118, 197)
        Me.BodyTb.Multiline = True
        Me.BodyTb.Name = "BodyTb"
        Me.BodyTb.Size = New System.Drawing.Size(375, 76)
        Me.BodyTb.TabIndex = 7
        '
        'SubjectTb
        '
        Me.SubjectTb.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.WindowsVista
        Me.SubjectTb.Location = New System.Drawing.Point(118, 161)
        Me.SubjectTb.Name = "SubjectTb"
        Me.SubjectTb.Size = New System.Drawing.Size(375, 21)
        Me.SubjectTb.TabIndex = 6
        '
        'CommunicationCb
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.CommunicationCb.Appearance = Appearance1
        Me.CommunicationCb.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.CommunicationCb.BackColor = System.Drawing.Color.Transparent
        Me.CommunicationCb.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.WindowsVista
        Me.CommunicationCb.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CommunicationCb.Location = New System.Drawing.Point(118, 92)
        Me.CommunicationCb.Name = "CommunicationCb"
        Me.CommunicationCb.Size = New System.Drawing.Size(200, 21)
        Me.CommunicationCb.TabIndex = 3
        '
        'ObjectCb
        '
        Me.ObjectCb.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.ObjectCb.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.WindowsVista
        Me.ObjectCb.Location = New System.Drawing.Point(118, 56)
        Me.ObjectCb.Name = "ObjectCb"
        Me.ObjectCb.Size = New System.Drawing.Size(200, 21)
        Me.ObjectCb.TabIndex = 2
        '
        'BodyLb
        '
        Me.BodyLb.AutoSize = True
        Me.BodyLb.BackColor = System.Drawing.Color.Transparent
        Me.BodyLb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BodyLb.ForeColor = System.Drawing.Color.Black
        Me.BodyLb.Location = New System.Drawing.Point(33, 199)
        Me.BodyLb.Name = "BodyLb"
        Me.BodyLb.Size = New System.Drawing.Size(31, 13)
        Me.BodyLb.TabIndex = 22
        Me.BodyLb.Text = "Body"
        '
        'CommunicationLb
        '
        Me.CommunicationLb.AutoSize = True
        Me.CommunicationLb.BackColor = System.Drawing.Color.Transparent
        Me.CommunicationLb.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CommunicationLb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommunicationLb.ForeColor = System.Drawing.Color.Black
        Me.CommunicationLb.Location = New System.Drawing.Point(33, 96)
        Me.CommunicationLb.Name = "CommunicationLb"
        Me.CommunicationLb.Size = New System.Drawing.Size(79, 13)
        Me.CommunicationLb.TabIndex = 20
        Me.CommunicationLb.Text = "Communication"
        '
        'GroupRb
        '
        Me.GroupRb.AutoSize = True
        Me.GroupRb.BackColor = System.Drawing.Color.Transparent
        Me.GroupRb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GroupRb.Location = New System.Drawing.Point(184, 25)
        Me.GroupRb.Name = "GroupRb"
        Me.GroupRb.Size = New System.Drawing.Size(54, 17)
        Me.GroupRb.TabIndex = 1
        Me.GroupRb.Text = "Group"
        Me.GroupRb.UseVisualStyleBackColor = False
        '
        'UserRb
        '
        Me.UserRb.AutoSize = True
        Me.UserRb.BackColor = System.Drawing.Color.Transparent
        Me.UserRb.Checked = True
        Me.UserRb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.UserRb.Location = New System.Drawing.Point(118, 25)
        Me.UserRb.Name = "UserRb"
        Me.UserRb.Size = New System.Drawing.Size(47, 17)
        Me.UserRb.TabIndex = 0
        Me.UserRb.TabStop = True
        Me.UserRb.Text = "User"
        Me.UserRb.UseVisualStyleBackColor = False
        '
        'SubjectLb
        '
        Me.SubjectLb.AutoSize = True
        Me.SubjectLb.BackColor = System.Drawing.Color.Transparent
        Me.SubjectLb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubjectLb.ForeColor = System.Drawing.Color.Black
        Me.SubjectLb.Location = New System.Drawing.Point(33, 165)
        Me.SubjectLb.Name = "SubjectLb"
        Me.SubjectLb.Size = New System.Drawing.Size(43, 13)
        Me.SubjectLb.TabIndex = 4
        Me.SubjectLb.Text = "Subject"
        '
        'NameLb
        '
        Me.NameLb.AutoSize = True
        Me.NameLb.BackColor = System.Drawing.Color.Transparent
        Me.NameLb.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NameLb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLb.ForeColor = System.Drawing.Color.Black
        Me.NameLb.Location = New System.Drawing.Point(33, 60)
        Me.NameLb.Name = "NameLb"
        Me.NameLb.Size = New System.Drawing.Size(35, 13)
        Me.NameLb.TabIndex = 3
        Me.NameLb.Text = "Name"
        '
        'NewMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(515, 391)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewMessages"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Message"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.TemplateCb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.BodyTb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubjectTb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommunicationCb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ObjectCb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents SubjectLb As System.Windows.Forms.Label
    Friend WithEvents NameLb As System.Windows.Forms.Label
    Friend WithEvents GroupRb As System.Windows.Forms.RadioButton
    Friend WithEvents UserRb As System.Windows.Forms.RadioButton
    Friend WithEvents CommunicationLb As System.Windows.Forms.Label
    Friend WithEvents BodyLb As System.Windows.Forms.Label
    Friend WithEvents CommunicationCb As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ObjectCb As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents SubjectTb As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BodyTb As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TemplateRb As System.Windows.Forms.RadioButton
    Friend WithEvents CustomRb As System.Windows.Forms.RadioButton
    Friend WithEvents TemplateCb As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TemplateLb As System.Windows.Forms.Label
End Class
