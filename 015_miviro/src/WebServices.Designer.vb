<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WebServices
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
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.UserControlWebServiceDiscovery1 = New ActivityLibraryUserControls.UserControlWebServiceDiscovery
        Me.BtnCancel = New Infragistics.Win.Misc.UltraButton
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton
        Me.BackPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'UserControlWebServiceDiscovery1
        '
        Me.UserControlWebServiceDiscovery1.BackColor = System.Drawing.Color.Transparent
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003
        Me.BackPanel.Controls.Add(Me.UserControlWebServiceDiscovery1)
        Me.BackPanel.Controls.Add(Me.BtnCancel)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(677, 528)
        Me.BackPanel.TabIndex = 52
        '
        'UserControlWebServiceDiscovery1
        '
        Me.UserControlWebServiceDiscovery1.Location = New System.Drawing.Point(0, 0)
        Me.UserControlWebServiceDiscovery1.Name = "UserControlWebServiceDiscovery1"
        Me.UserControlWebServiceDiscovery1.ServiceName = ""
        Me.UserControlWebServiceDiscovery1.ServiceUrl = ""
        Me.UserControlWebServiceDiscovery1.Size = New System.Drawing.Size(671, 477)
        Me.UserControlWebServiceDiscovery1.TabIndex = 58
        Me.UserControlWebServiceDiscovery1.WebMethodName = ""
        Me.UserControlWebServiceDiscovery1.WebServiceDescription = ""
        Me.UserControlWebServiceDiscovery1.WebServiceName = ""
        '
        'BtnCancel
        '
        Me.BtnCancel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(506, 483)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 56
        Me.BtnCancel.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.OKBtn.Location = New System.Drawing.Point(587, 483)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 57
        Me.OKBtn.Text = "&OK"
        '
        'WebServices
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(677, 528)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WebServices"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Web Service"
        Me.BackPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents BtnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UserControlWebServiceDiscovery1 As ActivityLibraryUserControls.UserControlWebServiceDiscovery
End Class
