<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DefaultGridTopPanel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DefaultGridTopPanel))
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.DeleteBtn = New Infragistics.Win.Misc.UltraButton()
        Me.EditBtn = New Infragistics.Win.Misc.UltraButton()
        Me.Newbtn = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'DeleteBtn
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance5.ForeColor = System.Drawing.Color.White
        Appearance5.Image = My.Resources.Resources.Delete24
        Appearance5.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
        Appearance5.TextHAlignAsString = "Left"
        Me.DeleteBtn.Appearance = Appearance5
        Me.DeleteBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.DeleteBtn.Enabled = False
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.Color.DarkOrange
        Appearance4.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance4.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.DeleteBtn.HotTrackAppearance = Appearance4
        Me.DeleteBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.DeleteBtn.Location = New System.Drawing.Point(136, 0)
        Me.DeleteBtn.Name = "DeleteBtn"
        Appearance2.BorderColor = System.Drawing.Color.Transparent
        Appearance2.BorderColor2 = System.Drawing.Color.Transparent
        Me.DeleteBtn.PressedAppearance = Appearance2
        Me.DeleteBtn.ShowFocusRect = False
        Me.DeleteBtn.ShowOutline = False
        Me.DeleteBtn.Size = New System.Drawing.Size(66, 27)
        Me.DeleteBtn.TabIndex = 110
        Me.DeleteBtn.Tag = "Delete"
        Me.DeleteBtn.Text = "Delete"
        Me.DeleteBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.DeleteBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'EditBtn
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Appearance15.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance15.ForeColor = System.Drawing.Color.White
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        Appearance15.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
        Appearance15.TextHAlignAsString = "Left"
        Me.EditBtn.Appearance = Appearance15
        Me.EditBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.EditBtn.Enabled = False
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.Color.DarkOrange
        Appearance14.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance14.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.EditBtn.HotTrackAppearance = Appearance14
        Me.EditBtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.EditBtn.Location = New System.Drawing.Point(68, 0)
        Me.EditBtn.Name = "EditBtn"
        Appearance16.BorderColor = System.Drawing.Color.Transparent
        Appearance16.BorderColor2 = System.Drawing.Color.Transparent
        Me.EditBtn.PressedAppearance = Appearance16
        Me.EditBtn.ShowFocusRect = False
        Me.EditBtn.ShowOutline = False
        Me.EditBtn.Size = New System.Drawing.Size(66, 27)
        Me.EditBtn.TabIndex = 109
        Me.EditBtn.Tag = "Edit"
        Me.EditBtn.Text = "Edit"
        Me.EditBtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.EditBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Newbtn
        '
        Appearance24.BackColor = System.Drawing.Color.Transparent
        Appearance24.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance24.ForeColor = System.Drawing.Color.White
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        Appearance24.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
        Appearance24.TextHAlignAsString = "Left"
        Me.Newbtn.Appearance = Appearance24
        Me.Newbtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        Appearance23.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance23.BorderColor = System.Drawing.Color.DarkOrange
        Appearance23.BorderColor2 = System.Drawing.Color.DarkOrange
        Appearance23.BorderColor3DBase = System.Drawing.Color.DarkOrange
        Me.Newbtn.HotTrackAppearance = Appearance23
        Me.Newbtn.ImageSize = New System.Drawing.Size(24, 24)
        Me.Newbtn.ImageTransparentColor = System.Drawing.Color.Tomato
        Me.Newbtn.Location = New System.Drawing.Point(0, 0)
        Me.Newbtn.Name = "Newbtn"
        Appearance25.BorderColor = System.Drawing.Color.Transparent
        Appearance25.BorderColor2 = System.Drawing.Color.Transparent
        Me.Newbtn.PressedAppearance = Appearance25
        Me.Newbtn.ShowFocusRect = False
        Me.Newbtn.ShowOutline = False
        Me.Newbtn.Size = New System.Drawing.Size(66, 27)
        Me.Newbtn.TabIndex = 108
        Me.Newbtn.Tag = "New"
        Me.Newbtn.Text = "New"
        Me.Newbtn.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.Newbtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'DefaultGridTopPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.DeleteBtn)
        Me.Controls.Add(Me.EditBtn)
        Me.Controls.Add(Me.Newbtn)
        Me.Name = "DefaultGridTopPanel"
        Me.Size = New System.Drawing.Size(204, 27)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DeleteBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents EditBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Newbtn As Infragistics.Win.Misc.UltraButton

End Class
