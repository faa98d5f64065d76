<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseKeyRequest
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.TxtOrganization = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.BtnOK = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.TxtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.ExitBtn = New Infragistics.Win.Misc.UltraButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.TxtEmailAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LblWait = New Infragistics.Win.Misc.UltraLabel
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.TxtOrganization, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEmailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Appearance6.BackColor = System.Drawing.Color.Silver
        Appearance6.BackColor2 = System.Drawing.Color.DimGray
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.GlassBottom
        Me.BackPanel.Appearance = Appearance6
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSolid
        Me.BackPanel.Controls.Add(Me.LblWait)
        Me.BackPanel.Controls.Add(Me.TxtEmailAddress)
        Me.BackPanel.Controls.Add(Me.UltraLabel3)
        Me.BackPanel.Controls.Add(Me.UltraLabel2)
        Me.BackPanel.Controls.Add(Me.UltraLabel1)
        Me.BackPanel.Controls.Add(Me.TxtOrganization)
        Me.BackPanel.Controls.Add(Me.BtnOK)
        Me.BackPanel.Controls.Add(Me.UltraLabel5)
        Me.BackPanel.Controls.Add(Me.TxtName)
        Me.BackPanel.Controls.Add(Me.ExitBtn)
        Me.BackPanel.Controls.Add(Me.Label6)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(362, 219)
        Me.BackPanel.TabIndex = 5
        '
        'TxtOrganization
        '
        Me.TxtOrganization.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.TxtOrganization.Location = New System.Drawing.Point(116, 98)
        Me.TxtOrganization.MaxLength = 50
        Me.TxtOrganization.Name = "TxtOrganization"
        Me.TxtOrganization.Size = New System.Drawing.Size(207, 21)
        Me.TxtOrganization.TabIndex = 1
        '
        'BtnOK
        '
        Me.BtnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.BtnOK.Location = New System.Drawing.Point(116, 171)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(79, 23)
        Me.BtnOK.TabIndex = 3
        Me.BtnOK.Text = "&Submit"
        Me.BtnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel5
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel5.Appearance = Appearance10
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(25, 15)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(338, 38)
        Me.UltraLabel5.TabIndex = 66
        Me.UltraLabel5.Text = "Please submit the information below and a license key will be e-mailed to you."
        '
        'TxtName
        '
        Me.TxtName.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.TxtName.Location = New System.Drawing.Point(116, 59)
        Me.TxtName.MaxLength = 50
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(207, 21)
        Me.TxtName.TabIndex = 0
        '
        'ExitBtn
        '
        Me.ExitBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.ExitBtn.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.ExitBtn.Location = New System.Drawing.Point(244, 171)
        Me.ExitBtn.Name = "ExitBtn"
        Me.ExitBtn.Size = New System.Drawing.Size(79, 23)
        Me.ExitBtn.TabIndex = 4
        Me.ExitBtn.Text = "&Exit"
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
        'UltraLabel1
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = Appearance11
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(25, 59)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(60, 20)
        Me.UltraLabel1.TabIndex = 74
        Me.UltraLabel1.Text = "Name:"
        '
        'UltraLabel2
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(25, 100)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(87, 20)
        Me.UltraLabel2.TabIndex = 75
        Me.UltraLabel2.Text = "Organization:"
        '
        'UltraLabel3
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel3.Appearance = Appearance7
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(25, 137)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(87, 20)
        Me.UltraLabel3.TabIndex = 76
        Me.UltraLabel3.Text = "Email:"
        '
        'TxtEmailAddress
        '
        Me.TxtEmailAddress.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.TxtEmailAddress.Location = New System.Drawing.Point(116, 135)
        Me.TxtEmailAddress.MaxLength = 50
        Me.TxtEmailAddress.Name = "TxtEmailAddress"
        Me.TxtEmailAddress.Size = New System.Drawing.Size(207, 21)
        Me.TxtEmailAddress.TabIndex = 2
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'LblWait
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.ForeColor = System.Drawing.Color.White
        Me.LblWait.Appearance = Appearance4
        Me.LblWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblWait.Location = New System.Drawing.Point(12, 193)
        Me.LblWait.Name = "LblWait"
        Me.LblWait.Size = New System.Drawing.Size(110, 22)
        Me.LblWait.TabIndex = 77
        Me.LblWait.Text = "Please wait ..."
        Me.LblWait.Visible = False
        '
        'LicenseKeyRequest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(362, 219)
        Me.ControlBox = False
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseKeyRequest"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.TxtOrganization, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEmailAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ExitBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TxtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BtnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TxtOrganization As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TxtEmailAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LblWait As Infragistics.Win.Misc.UltraLabel
End Class
