<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Loader
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RadTitleBar1 = New Telerik.WinControls.UI.RadTitleBar
        Me.OfficeShape1 = New Telerik.WinControls.UI.OfficeShape
        Me.RadTitleBar2 = New Telerik.WinControls.UI.RadTitleBar
        Me.RadApplicationMenu1 = New Telerik.WinControls.UI.RadApplicationMenu
        Me.DashboardMenu = New Telerik.WinControls.UI.RadMenuItem
        Me.OnLineHelpMenu = New Telerik.WinControls.UI.RadMenuItem
        Me.OnLineTutorials = New Telerik.WinControls.UI.RadMenuItem
        Me.AboutMenu = New Telerik.WinControls.UI.RadMenuItem
        Me.LicenseInfoMenu = New Telerik.WinControls.UI.RadMenuItem
        Me.ExitMenu = New Telerik.WinControls.UI.RadMenuItem
        Me.NameLabel = New Infragistics.Win.Misc.UltraLabel
        Me.BtnDashboard = New Telerik.WinControls.UI.RadButton
        Me.RadTitleBar2.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadTitleBar1
        '
        Me.RadTitleBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadTitleBar1.Name = "RadTitleBar1"
        Me.RadTitleBar1.Size = New System.Drawing.Size(801, 23)
        Me.RadTitleBar1.TabIndex = 0
        '
        'RadApplicationMenu1
        '
        Me.RadApplicationMenu1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.DashboardMenu, Me.OnLineHelpMenu, Me.OnLineTutorials, Me.AboutMenu, Me.LicenseInfoMenu, Me.ExitMenu})
        Me.RadApplicationMenu1.Dock = System.Windows.Forms.DockStyle.Left
        Me.RadApplicationMenu1.Name = "RadApplicationMenu1"
        Me.RadApplicationMenu1.Size = New System.Drawing.Size(40, 40)
        Me.DashboardMenu.Text = "Dashboard"
        Me.OnLineHelpMenu.Text = "Online help"
        Me.OnLineTutorials.Text = "Tutorials"
        Me.AboutMenu.Text = "About"
        Me.LicenseInfoMenu.Text = "License info"
        Me.ExitMenu.Text = "Exit"
        '
        'NameLabel
        '
        Me.NameLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(250, 40)
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnDashboard
        '
        Me.BtnDashboard.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnDashboard.Name = "BtnDashboard"
        Me.BtnDashboard.Size = New System.Drawing.Size(100, 40)
        Me.BtnDashboard.Text = "Dashboard"
        '
        'RadTitleBar2
        '
        Me.RadTitleBar2.Controls.Add(Me.NameLabel)
        Me.RadTitleBar2.Controls.Add(Me.BtnDashboard)
        Me.RadTitleBar2.Controls.Add(Me.RadApplicationMenu1)
        Me.RadTitleBar2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadTitleBar2.Name = "RadTitleBar2"
        Me.RadTitleBar2.Size = New System.Drawing.Size(801, 40)
        Me.RadTitleBar2.TabIndex = 1
        '
        'Loader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 523)
        Me.Controls.Add(Me.RadTitleBar2)
        Me.Controls.Add(Me.RadTitleBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "Loader"
        Me.Text = "eyeShare Studio"
        Me.RadTitleBar2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RadTitleBar1 As Telerik.WinControls.UI.RadTitleBar
    Friend WithEvents OfficeShape1 As Telerik.WinControls.UI.OfficeShape
    Friend WithEvents RadTitleBar2 As Telerik.WinControls.UI.RadTitleBar
    Friend WithEvents RadApplicationMenu1 As Telerik.WinControls.UI.RadApplicationMenu
    Friend WithEvents NameLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents DashboardMenu As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents OnLineHelpMenu As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents AboutMenu As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents LicenseInfoMenu As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents ExitMenu As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents BtnDashboard As Telerik.WinControls.UI.RadButton
    Friend WithEvents OnLineTutorials As Telerik.WinControls.UI.RadMenuItem
End Class
