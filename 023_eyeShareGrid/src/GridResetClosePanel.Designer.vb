<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridResetClosePanel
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
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridResetClosePanel))
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ResetBtn = New Infragistics.Win.Misc.UltraButton
        Me.CloseBtn = New Infragistics.Win.Misc.UltraButton
        Me.SuspendLayout()
        '
        'ResetBtn
        '
        Appearance27.BackColor = System.Drawing.Color.Transparent
        Appearance27.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance27.ForeColor = System.Drawing.Color.White
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Appearance27.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Appearance27.TextHAlignAsString = "Left"
        Me.ResetBtn.Appearance = Appearance27
        Me.ResetBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance29.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.Color.DarkOrange
        Appearance29.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance29.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.ResetBtn.HotTrackAppearance = Appearance29
        Me.ResetBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.ResetBtn.Location = New System.Drawing.Point(0, 0)
        Me.ResetBtn.Name = "ResetBtn"
        Appearance31.BorderColor = System.Drawing.Color.Transparent
        Appearance31.BorderColor2 = System.Drawing.Color.Transparent
        Me.ResetBtn.PressedAppearance = Appearance31
        Me.ResetBtn.ShowFocusRect = False
        Me.ResetBtn.ShowOutline = False
        Me.ResetBtn.Size = New System.Drawing.Size(66, 27)
        Me.ResetBtn.TabIndex = 107
        Me.ResetBtn.Tag = "Reset"
        Me.ResetBtn.Text = "Reset"
        Me.ResetBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.ResetBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'CloseBtn
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        Appearance2.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Appearance2.TextHAlignAsString = "Left"
        Me.CloseBtn.Appearance = Appearance2
        Me.CloseBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.CloseBtn.Enabled = False
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.Color.DarkOrange
        Appearance4.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance4.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.CloseBtn.HotTrackAppearance = Appearance4
        Me.CloseBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.CloseBtn.Location = New System.Drawing.Point(68, 0)
        Me.CloseBtn.Name = "CloseBtn"
        Appearance3.BorderColor = System.Drawing.Color.Transparent
        Appearance3.BorderColor2 = System.Drawing.Color.Transparent
        Me.CloseBtn.PressedAppearance = Appearance3
        Me.CloseBtn.ShowFocusRect = False
        Me.CloseBtn.ShowOutline = False
        Me.CloseBtn.Size = New System.Drawing.Size(66, 27)
        Me.CloseBtn.TabIndex = 106
        Me.CloseBtn.Tag = "Close"
        Me.CloseBtn.Text = "Close"
        Me.CloseBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.CloseBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'GridResetClosePanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ResetBtn)
        Me.Controls.Add(Me.CloseBtn)
        Me.Name = "GridResetClosePanel"
        Me.Size = New System.Drawing.Size(134, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ResetBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CloseBtn As Infragistics.Win.Misc.UltraButton

End Class
