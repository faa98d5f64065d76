<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridColumnOrderPanel
    Inherits System.Windows.Forms.UserControl

    'Control overrides dispose method to clean up component list.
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.DownBtn = New Infragistics.Win.Misc.UltraButton()
        Me.UPBtn = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'DownBtn
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance5.ForeColor = System.Drawing.Color.White
        Appearance5.Image = My.Resources.Resources.MoveDown
        Appearance5.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
        Appearance5.TextHAlignAsString = "Left"
        Me.DownBtn.Appearance = Appearance5
        Me.DownBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.DownBtn.Enabled = False
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.Color.DarkOrange
        Appearance4.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance4.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.DownBtn.HotTrackAppearance = Appearance4
        Me.DownBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.DownBtn.Location = New System.Drawing.Point(0, 0)
        Me.DownBtn.Name = "DownBtn"
        Appearance2.BorderColor = System.Drawing.Color.Transparent
        Appearance2.BorderColor2 = System.Drawing.Color.Transparent
        Me.DownBtn.PressedAppearance = Appearance2
        Me.DownBtn.ShowFocusRect = False
        Me.DownBtn.ShowOutline = False
        Me.DownBtn.Size = New System.Drawing.Size(90, 27)
        Me.DownBtn.TabIndex = 107
        Me.DownBtn.Tag = "MoveDown"
        Me.DownBtn.Text = "Move Down"
        Me.DownBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.DownBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UPBtn
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Appearance15.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance15.ForeColor = System.Drawing.Color.White
        Appearance15.Image = My.Resources.Resources.MoveUp
        Appearance15.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
        Appearance15.TextHAlignAsString = "Left"
        Me.UPBtn.Appearance = Appearance15
        Me.UPBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.UPBtn.Enabled = False
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.Color.DarkOrange
        Appearance14.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance14.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.UPBtn.HotTrackAppearance = Appearance14
        Me.UPBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.UPBtn.Location = New System.Drawing.Point(92, 0)
        Me.UPBtn.Name = "UPBtn"
        Appearance16.BorderColor = System.Drawing.Color.Transparent
        Appearance16.BorderColor2 = System.Drawing.Color.Transparent
        Me.UPBtn.PressedAppearance = Appearance16
        Me.UPBtn.ShowFocusRect = False
        Me.UPBtn.ShowOutline = False
        Me.UPBtn.Size = New System.Drawing.Size(90, 27)
        Me.UPBtn.TabIndex = 106
        Me.UPBtn.Tag = "MoveUp"
        Me.UPBtn.Text = "Move UP"
        Me.UPBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.UPBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'GridColumnOrderPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.DownBtn)
        Me.Controls.Add(Me.UPBtn)
        Me.Name = "GridColumnOrderPanel"
        Me.Size = New System.Drawing.Size(182, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DownBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UPBtn As Infragistics.Win.Misc.UltraButton

End Class
