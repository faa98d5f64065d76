<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridCopyPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim CopyButtonAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CopyButtonHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CopyButtonPressedAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.CopyBtn = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'CopyBtn
        '
        CopyButtonAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        CopyButtonAppearance.BorderColor3DBase = System.Drawing.Color.Transparent
        CopyButtonAppearance.ForeColor = System.Drawing.Color.White
        CopyButtonAppearance.Image = My.Resources.Resources.copy_24
        CopyButtonAppearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        CopyButtonAppearance.TextHAlignAsString = "Left"
        Me.CopyBtn.Appearance = CopyButtonAppearance
        Me.CopyBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.CopyBtn.Enabled = False
        CopyButtonHotTrackAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        CopyButtonHotTrackAppearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        CopyButtonHotTrackAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        CopyButtonHotTrackAppearance.BorderColor = System.Drawing.Color.DarkOrange
        CopyButtonHotTrackAppearance.BorderColor2 = System.Drawing.Color.DarkOrange
        CopyButtonHotTrackAppearance.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.CopyBtn.HotTrackAppearance = CopyButtonHotTrackAppearance
        Me.CopyBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.CopyBtn.Location = New System.Drawing.Point(0, 0)
        Me.CopyBtn.Name = "CopyBtn"
        CopyButtonPressedAppearance.BorderColor = System.Drawing.Color.Transparent
        CopyButtonPressedAppearance.BorderColor2 = System.Drawing.Color.Transparent
        Me.CopyBtn.PressedAppearance = CopyButtonPressedAppearance
        Me.CopyBtn.ShowFocusRect = False
        Me.CopyBtn.ShowOutline = False
        Me.CopyBtn.Size = New System.Drawing.Size(66, 27)
        Me.CopyBtn.TabIndex = 107
        Me.CopyBtn.Tag = "Copy"
        Me.CopyBtn.Text = "Copy"
        Me.CopyBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.CopyBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'GridCopyPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.CopyBtn)
        Me.Name = "GridCopyPanel"
        Me.Size = New System.Drawing.Size(68, 22)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CopyBtn As Infragistics.Win.Misc.UltraButton
End Class
