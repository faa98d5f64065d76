<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridRunPanel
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
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.RunBtn = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'RunBtn
        '
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance7.ForeColor = System.Drawing.Color.White
        Appearance7.Image = Global.eyeShareGrid.My.Resources.Resources.play_24
        Appearance7.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Appearance7.TextHAlignAsString = "Left"
        Me.RunBtn.Appearance = Appearance7
        Me.RunBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.RunBtn.Enabled = False
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance20.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance20.BorderColor = System.Drawing.Color.DarkOrange
        Appearance20.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance20.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.RunBtn.HotTrackAppearance = Appearance20
        Me.RunBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.RunBtn.Location = New System.Drawing.Point(0, 0)
        Me.RunBtn.Name = "RunBtn"
        appearance21.BorderColor = System.Drawing.Color.Transparent
        appearance21.BorderColor2 = System.Drawing.Color.Transparent
        Me.RunBtn.PressedAppearance = appearance21
        Me.RunBtn.ShowFocusRect = False
        Me.RunBtn.ShowOutline = False
        Me.RunBtn.Size = New System.Drawing.Size(66, 27)
        Me.RunBtn.TabIndex = 107
        Me.RunBtn.Tag = "Run"
        Me.RunBtn.Text = "Run"
        Me.RunBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.RunBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'GridRunPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RunBtn)
        Me.Name = "GridRunPanel"
        Me.Size = New System.Drawing.Size(68, 27)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RunBtn As Infragistics.Win.Misc.UltraButton
End Class
