<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TutorialPage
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
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraLabel1Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TutorialPage))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.support = New System.Windows.Forms.LinkLabel
        Me.tutorialLink = New System.Windows.Forms.LinkLabel
        Me.showNextStartup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.ExitBtn = New Infragistics.Win.Misc.UltraButton
        Me.Label6 = New System.Windows.Forms.Label
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.showNextStartup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Appearance7.BackColor = System.Drawing.Color.Silver
        Appearance7.BackColor2 = System.Drawing.Color.DimGray
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.BackPanel.Appearance = Appearance7
        Me.BackPanel.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.BackPanel.Controls.Add(Me.UltraLabel1)
        Me.BackPanel.Controls.Add(Me.support)
        Me.BackPanel.Controls.Add(Me.tutorialLink)
        Me.BackPanel.Controls.Add(Me.showNextStartup)
        Me.BackPanel.Controls.Add(Me.UltraLabel4)
        Me.BackPanel.Controls.Add(Me.UltraLabel5)
        Me.BackPanel.Controls.Add(Me.UltraLabel3)
        Me.BackPanel.Controls.Add(Me.ExitBtn)
        Me.BackPanel.Controls.Add(Me.Label6)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(582, 284)
        Me.BackPanel.TabIndex = 5
        '
        'UltraLabel1
        '
        UltraLabel1Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = UltraLabel1Appearance
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(36, 115)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(519, 74)
        Me.UltraLabel1.TabIndex = 73
        Me.UltraLabel1.Text = resources.GetString("UltraLabel1.Text")
        '
        'support
        '
        Me.support.ActiveLinkColor = System.Drawing.Color.Blue
        Me.support.AutoSize = True
        Me.support.BackColor = System.Drawing.Color.Transparent
        Me.support.Location = New System.Drawing.Point(11, 230)
        Me.support.Name = "support"
        Me.support.Size = New System.Drawing.Size(179, 13)
        Me.support.TabIndex = 72
        Me.support.TabStop = True
        Me.support.Text = "http://www.renvelin.com/support.html"
        Me.support.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'tutorialLink
        '
        Me.tutorialLink.AutoSize = True
        Me.tutorialLink.BackColor = System.Drawing.Color.Transparent
        Me.tutorialLink.Location = New System.Drawing.Point(12, 192)
        Me.tutorialLink.Name = "tutorialLink"
        Me.tutorialLink.Size = New System.Drawing.Size(253, 13)
        Me.tutorialLink.TabIndex = 71
        Me.tutorialLink.TabStop = True
        Me.tutorialLink.Text = "http://www.renvelin.com/Support/VideoTutorials.html"
        '
        'showNextStartup
        '
        Appearance1.BackColorAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Me.showNextStartup.Appearance = Appearance1
        Me.showNextStartup.BackColor = System.Drawing.Color.Transparent
        Me.showNextStartup.BackColorInternal = System.Drawing.Color.Transparent
        Me.showNextStartup.Checked = True
        Me.showNextStartup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.showNextStartup.Location = New System.Drawing.Point(14, 252)
        Me.showNextStartup.Name = "showNextStartup"
        Me.showNextStartup.Size = New System.Drawing.Size(179, 20)
        Me.showNextStartup.TabIndex = 69
        Me.showNextStartup.Text = "Show in the next system login."
        '
        'UltraLabel4
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel4.Appearance = Appearance5
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(12, 212)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(606, 18)
        Me.UltraLabel4.TabIndex = 68
        Me.UltraLabel4.Text = "For additional information and technical support please visit Renvelin Support Cente" & _
            "r: "
        '
        'UltraLabel5
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel5.Appearance = Appearance2
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(14, 74)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(564, 41)
        Me.UltraLabel5.TabIndex = 66
        Me.UltraLabel5.Text = "It is highly recommended that you view the following video tutorials before using" & _
            " eyeShare                " & _
            "                            for the first time:"
        '
        'UltraLabel3
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.ForeColor = System.Drawing.Color.White
        Me.UltraLabel3.Appearance = Appearance4
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(49, 21)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(525, 28)
        Me.UltraLabel3.TabIndex = 64
        Me.UltraLabel3.Text = "Welcome and Thank You For Using eyeShare™ "
        '
        'ExitBtn
        '
        Me.ExitBtn.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.ExitBtn.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.ExitBtn.Location = New System.Drawing.Point(475, 250)
        Me.ExitBtn.Name = "ExitBtn"
        Me.ExitBtn.Size = New System.Drawing.Size(91, 23)
        Me.ExitBtn.TabIndex = 4
        Me.ExitBtn.Text = "&Close"
        Me.ExitBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(38, 564)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 38
        '
        'TutorialPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 284)
        Me.ControlBox = False
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TutorialPage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.showNextStartup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ExitBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents showNextStartup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tutorialLink As System.Windows.Forms.LinkLabel
    Friend WithEvents support As System.Windows.Forms.LinkLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
