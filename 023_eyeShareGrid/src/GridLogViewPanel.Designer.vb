<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridLogViewPanel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridLogViewPanel))
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ViewLogBtn = New Infragistics.Win.Misc.UltraButton
        Me.DateSelectCb = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        CType(Me.DateSelectCb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ViewLogBtn
        '
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance27.ForeColor = System.Drawing.Color.White
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Appearance27.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Appearance27.TextHAlignAsString = "Left"
        Me.ViewLogBtn.Appearance = Appearance27
        Me.ViewLogBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.ViewLogBtn.Enabled = False
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance29.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.Color.DarkOrange
        Appearance29.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance29.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.ViewLogBtn.HotTrackAppearance = Appearance29
        Me.ViewLogBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.ViewLogBtn.Location = New System.Drawing.Point(153, -1)
        Me.ViewLogBtn.Name = "ViewLogBtn"
        Appearance30.BorderColor = System.Drawing.Color.Transparent
        Appearance30.BorderColor2 = System.Drawing.Color.Transparent
        Me.ViewLogBtn.PressedAppearance = Appearance30
        Me.ViewLogBtn.ShowFocusRect = False
        Me.ViewLogBtn.ShowOutline = False
        Me.ViewLogBtn.Size = New System.Drawing.Size(83, 27)
        Me.ViewLogBtn.TabIndex = 107
        Me.ViewLogBtn.Tag = "ViewLog"
        Me.ViewLogBtn.Text = "View Log"
        Me.ViewLogBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.ViewLogBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'DateSelectCb
        '
        Me.DateSelectCb.Location = New System.Drawing.Point(0, 0)
        Me.DateSelectCb.Name = "DateSelectCb"
        Me.DateSelectCb.Size = New System.Drawing.Size(144, 21)
        Me.DateSelectCb.TabIndex = 108
        '
        'GridLogViewPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.DateSelectCb)
        Me.Controls.Add(Me.ViewLogBtn)
        Me.Name = "GridLogViewPanel"
        Me.Size = New System.Drawing.Size(239, 27)
        CType(Me.DateSelectCb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ViewLogBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DateSelectCb As Infragistics.Win.UltraWinEditors.UltraComboEditor

End Class
