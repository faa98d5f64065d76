<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridExportImportPanel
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
        Dim ImportButtonAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ImportButtonHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ImportButtonPressedAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ExportButtonAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ExportButtonHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ExportButtonPressedAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ImportBtn = New Infragistics.Win.Misc.UltraButton()
        Me.ExportBtn = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'ImportBtn
        '
        ImportButtonAppearance.BackColor = System.Drawing.Color.Transparent
        ImportButtonAppearance.BorderColor3DBase = System.Drawing.Color.Transparent
        ImportButtonAppearance.ForeColor = System.Drawing.Color.White
        ImportButtonAppearance.Image = My.Resources.Resources.flux_diagram_back_24
        ImportButtonAppearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        ImportButtonAppearance.TextHAlignAsString = "Left"
        Me.ImportBtn.Appearance = ImportButtonAppearance
        Me.ImportBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        ImportButtonHotTrackAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        ImportButtonHotTrackAppearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        ImportButtonHotTrackAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        ImportButtonHotTrackAppearance.BorderColor = System.Drawing.Color.DarkOrange
        ImportButtonHotTrackAppearance.BorderColor2 = System.Drawing.Color.DarkOrange
        ImportButtonHotTrackAppearance.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.ImportBtn.HotTrackAppearance = ImportButtonHotTrackAppearance
        Me.ImportBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImportBtn.Location = New System.Drawing.Point(0, 0)
        Me.ImportBtn.Name = "ImportBtn"
        ImportButtonPressedAppearance.BorderColor = System.Drawing.Color.Transparent
        ImportButtonPressedAppearance.BorderColor2 = System.Drawing.Color.Transparent
        Me.ImportBtn.PressedAppearance = ImportButtonPressedAppearance
        Me.ImportBtn.ShowFocusRect = False
        Me.ImportBtn.ShowOutline = False
        Me.ImportBtn.Size = New System.Drawing.Size(66, 27)
        Me.ImportBtn.TabIndex = 107
        Me.ImportBtn.Tag = "Import"
        Me.ImportBtn.Text = "Import"
        Me.ImportBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.ImportBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ExportBtn
        '
        ExportButtonAppearance.BackColor = System.Drawing.Color.Transparent
        ExportButtonAppearance.BorderColor3DBase = System.Drawing.Color.Transparent
        ExportButtonAppearance.ForeColor = System.Drawing.Color.White
        ExportButtonAppearance.Image = My.Resources.Resources.flux_diagram_next_24
        ExportButtonAppearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        ExportButtonAppearance.TextHAlignAsString = "Left"
        Me.ExportBtn.Appearance = ExportButtonAppearance
        Me.ExportBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.ExportBtn.Enabled = False
        ExportButtonHotTrackAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        ExportButtonHotTrackAppearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        ExportButtonHotTrackAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        ExportButtonHotTrackAppearance.BorderColor = System.Drawing.Color.DarkOrange
        ExportButtonHotTrackAppearance.BorderColor2 = System.Drawing.Color.DarkOrange
        ExportButtonHotTrackAppearance.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.ExportBtn.HotTrackAppearance = ExportButtonHotTrackAppearance
        Me.ExportBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.ExportBtn.Location = New System.Drawing.Point(68, 0)
        Me.ExportBtn.Name = "ExportBtn"
        ExportButtonPressedAppearance.BorderColor = System.Drawing.Color.Transparent
        ExportButtonPressedAppearance.BorderColor2 = System.Drawing.Color.Transparent
        Me.ExportBtn.PressedAppearance = ExportButtonPressedAppearance
        Me.ExportBtn.ShowFocusRect = False
        Me.ExportBtn.ShowOutline = False
        Me.ExportBtn.Size = New System.Drawing.Size(66, 27)
        Me.ExportBtn.TabIndex = 106
        Me.ExportBtn.Tag = "Export"
        Me.ExportBtn.Text = "Export"
        Me.ExportBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.ExportBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'GridExportImportPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ImportBtn)
        Me.Controls.Add(Me.ExportBtn)
        Me.Name = "GridExportImportPanel"
        Me.Size = New System.Drawing.Size(134, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImportBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ExportBtn As Infragistics.Win.Misc.UltraButton

End Class
