<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DetailedMessage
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
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DetailedMessage))
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.TxtMessage = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.CustomPanel2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.ExitBtn = New Infragistics.Win.Misc.UltraButton
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.TxtMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.Controls.Add(Me.TxtMessage)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(784, 167)
        Me.BackPanel.TabIndex = 18
        '
        'TxtMessage
        '
        Me.TxtMessage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.TxtMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMessage.Location = New System.Drawing.Point(3, 0)
        Me.TxtMessage.MaxLength = 65000
        Me.TxtMessage.Multiline = True
        Me.TxtMessage.Name = "TxtMessage"
        Me.TxtMessage.Scrollbars = System.Windows.Forms.ScrollBars.Both
        Me.TxtMessage.Size = New System.Drawing.Size(778, 164)
        Me.TxtMessage.TabIndex = 1
        '
        'CustomPanel2
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.BackColor2 = System.Drawing.Color.DimGray
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Me.CustomPanel2.Appearance = Appearance4
        Me.CustomPanel2.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rounded
        Me.CustomPanel2.Controls.Add(Me.ExitBtn)
        Me.CustomPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CustomPanel2.Location = New System.Drawing.Point(0, 167)
        Me.CustomPanel2.Name = "CustomPanel2"
        Me.CustomPanel2.Size = New System.Drawing.Size(784, 45)
        Me.CustomPanel2.TabIndex = 17
        '
        'ExitBtn
        '
        Me.ExitBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExitBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.ExitBtn.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.ExitBtn.Location = New System.Drawing.Point(693, 10)
        Me.ExitBtn.Name = "ExitBtn"
        Me.ExitBtn.Size = New System.Drawing.Size(79, 23)
        Me.ExitBtn.TabIndex = 6
        Me.ExitBtn.Text = "&Close"
        Me.ExitBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'DetailedMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(784, 212)
        Me.Controls.Add(Me.BackPanel)
        Me.Controls.Add(Me.CustomPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DetailedMessage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Detailed View"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.TxtMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CustomPanel2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TxtMessage As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ExitBtn As Infragistics.Win.Misc.UltraButton
End Class
