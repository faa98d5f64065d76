<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Codes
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
        Me.CancelBtn = New System.Windows.Forms.Button
        Me.OKBtn = New System.Windows.Forms.Button
        If CodeType = 1 Then
            Me.UserControlCodeEditor1 = New ActivityLibraryUserControls.UserControlCSharpCodeEditor
        ElseIf CodeType = 2 Then
            Me.UserControlCodeEditor1 = New ActivityLibraryUserControls.UserControlVBNETCodeEditor

        End If
        Me.UserControlCodeEditor1.BackColor = System.Drawing.Color.Transparent
        Me.BackPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.BackPanel.Controls.Add(Me.UserControlCodeEditor1)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(732, 524)
        Me.BackPanel.TabIndex = 9
        '
        'CancelBtn
        '
        Me.CancelBtn.BackColor = System.Drawing.Color.Gainsboro
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CancelBtn.Location = New System.Drawing.Point(555, 472)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 5
        Me.CancelBtn.Text = "&Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = False
        '
        'OKBtn
        '
        Me.OKBtn.BackColor = System.Drawing.Color.Gainsboro
        Me.OKBtn.Location = New System.Drawing.Point(636, 472)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 6
        Me.OKBtn.Text = "&OK"
        Me.OKBtn.UseVisualStyleBackColor = False
        '
        'UserControlVBNETCodeEditor1
        '
        Me.UserControlCodeEditor1.AssemblyList = ""
        Me.UserControlCodeEditor1.Code = ""
        Me.UserControlCodeEditor1.CodeDescription = ""
        Me.UserControlCodeEditor1.Location = New System.Drawing.Point(3, 3)
        Me.UserControlCodeEditor1.Name = "UserControlVBNETCodeEditor1"
        Me.UserControlCodeEditor1.Size = New System.Drawing.Size(720, 451)
        Me.UserControlCodeEditor1.TabIndex = 7
        '
        'Code
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AcceptButton = Me.OKBtn
        Me.ClientSize = New System.Drawing.Size(732, 524)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Code"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Code"
        Me.BackPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents OKBtn As System.Windows.Forms.Button
    Friend WithEvents UserControlCodeEditor1 As ActivityLibraryUserControls.UserControlCodeEditor
End Class
