<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridViewPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridViewPanel))
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ManageBtn = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'ManageBtn
        '
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance27.ForeColor = System.Drawing.Color.White
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Appearance27.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Appearance27.TextHAlignAsString = "Left"
        Me.ManageBtn.Appearance = Appearance27
        Me.ManageBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.ManageBtn.Enabled = False
        Appearance28.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance28.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.BorderColor = System.Drawing.Color.DarkOrange
        Appearance28.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance28.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.ManageBtn.HotTrackAppearance = Appearance28
        Me.ManageBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.ManageBtn.Location = New System.Drawing.Point(0, 0)
        Me.ManageBtn.Name = "ManageBtn"
        appearance29.BorderColor = System.Drawing.Color.Transparent
        appearance29.BorderColor2 = System.Drawing.Color.Transparent
        Me.ManageBtn.PressedAppearance = appearance29
        Me.ManageBtn.ShowFocusRect = False
        Me.ManageBtn.ShowOutline = False
        Me.ManageBtn.Size = New System.Drawing.Size(77, 27)
        Me.ManageBtn.TabIndex = 107
        Me.ManageBtn.Tag = "Manage"
        Me.ManageBtn.Text = "Manage"
        Me.ManageBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.ManageBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'GridViewPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ManageBtn)
        Me.Name = "GridViewPanel"
        Me.Size = New System.Drawing.Size(68, 24)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ManageBtn As Infragistics.Win.Misc.UltraButton

End Class
