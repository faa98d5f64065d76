<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivationPage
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
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.LblWait = New Infragistics.Win.Misc.UltraLabel
        Me.TxtProducyKey = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.BTNBrowse = New Infragistics.Win.Misc.UltraButton
        Me.LicensePathTxt = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.BtnOK = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.TxtLicenseKey = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.ExitBtn = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.Label6 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.TxtProducyKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LicensePathTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLicenseKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Appearance22.BackColor = System.Drawing.Color.Silver
        Appearance22.BackColor2 = System.Drawing.Color.DimGray
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.BackPanel.Appearance = Appearance22
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003Ribbon
        Me.BackPanel.Controls.Add(Me.LblWait)
        Me.BackPanel.Controls.Add(Me.TxtProducyKey)
        Me.BackPanel.Controls.Add(Me.UltraLabel4)
        Me.BackPanel.Controls.Add(Me.RadioButton3)
        Me.BackPanel.Controls.Add(Me.BTNBrowse)
        Me.BackPanel.Controls.Add(Me.LicensePathTxt)
        Me.BackPanel.Controls.Add(Me.RadioButton2)
        Me.BackPanel.Controls.Add(Me.RadioButton1)
        Me.BackPanel.Controls.Add(Me.BtnOK)
        Me.BackPanel.Controls.Add(Me.UltraLabel5)
        Me.BackPanel.Controls.Add(Me.UltraLabel3)
        Me.BackPanel.Controls.Add(Me.UltraLabel2)
        Me.BackPanel.Controls.Add(Me.TxtLicenseKey)
        Me.BackPanel.Controls.Add(Me.ExitBtn)
        Me.BackPanel.Controls.Add(Me.UltraLabel1)
        Me.BackPanel.Controls.Add(Me.Label6)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(579, 371)
        Me.BackPanel.TabIndex = 5
        '
        'LblWait
        '
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Appearance25.ForeColor = System.Drawing.Color.White
        Me.LblWait.Appearance = Appearance25
        Me.LblWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblWait.Location = New System.Drawing.Point(17, 349)
        Me.LblWait.Name = "LblWait"
        Me.LblWait.Size = New System.Drawing.Size(110, 22)
        Me.LblWait.TabIndex = 81
        Me.LblWait.Text = "Please wait ..."
        Me.LblWait.Visible = False
        '
        'TxtProducyKey
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance1.BorderColor = System.Drawing.Color.Transparent
        Appearance1.BorderColor2 = System.Drawing.Color.Transparent
        Appearance1.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance1.FontData.SizeInPoints = 10.0!
        Appearance1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtProducyKey.Appearance = Appearance1
        Me.TxtProducyKey.BackColor = System.Drawing.Color.Transparent
        Me.TxtProducyKey.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.TxtProducyKey.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2003
        Me.TxtProducyKey.Location = New System.Drawing.Point(97, 127)
        Me.TxtProducyKey.MaxLength = 50
        Me.TxtProducyKey.Name = "TxtProducyKey"
        Me.TxtProducyKey.Size = New System.Drawing.Size(477, 20)
        Me.TxtProducyKey.TabIndex = 80
        Me.TxtProducyKey.TabStop = False
        Me.TxtProducyKey.Text = "12345"
        '
        'UltraLabel4
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel4.Appearance = Appearance3
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(17, 128)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(83, 18)
        Me.UltraLabel4.TabIndex = 77
        Me.UltraLabel4.Text = "Product Key"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(27, 304)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(205, 21)
        Me.RadioButton3.TabIndex = 76
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Request a FREE license key"
        Me.RadioButton3.UseVisualStyleBackColor = False
        '
        'BTNBrowse
        '
        Me.BTNBrowse.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.BTNBrowse.Location = New System.Drawing.Point(400, 266)
        Me.BTNBrowse.Name = "BTNBrowse"
        Me.BTNBrowse.Size = New System.Drawing.Size(79, 23)
        Me.BTNBrowse.TabIndex = 74
        Me.BTNBrowse.Text = "&Browse"
        Me.BTNBrowse.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'LicensePathTxt
        '
        Me.LicensePathTxt.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2003
        Me.LicensePathTxt.Location = New System.Drawing.Point(49, 265)
        Me.LicensePathTxt.MaxLength = 200
        Me.LicensePathTxt.Name = "LicensePathTxt"
        Me.LicensePathTxt.Size = New System.Drawing.Size(334, 24)
        Me.LicensePathTxt.TabIndex = 73
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(27, 242)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(146, 21)
        Me.RadioButton2.TabIndex = 72
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "I have a license file"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(27, 181)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(150, 21)
        Me.RadioButton1.TabIndex = 71
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "I have a license key"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'BtnOK
        '
        Me.BtnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.BtnOK.Location = New System.Drawing.Point(400, 344)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(79, 23)
        Me.BtnOK.TabIndex = 1
        Me.BtnOK.Text = "&OK"
        Me.BtnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel5
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel5.Appearance = Appearance4
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(14, 78)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(606, 20)
        Me.UltraLabel5.TabIndex = 66
        Me.UltraLabel5.Text = "This software requires online activation. "
        '
        'UltraLabel3
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.ForeColor = System.Drawing.Color.White
        Me.UltraLabel3.Appearance = Appearance6
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(49, 21)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(525, 28)
        Me.UltraLabel3.TabIndex = 64
        Me.UltraLabel3.Text = "Welcome and Thank You For Evaluating eyeShare™ "
        '
        'UltraLabel2
        '
        Appearance21.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel2.Appearance = Appearance21
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(17, 96)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(582, 21)
        Me.UltraLabel2.TabIndex = 63
        Me.UltraLabel2.Text = "If you do not have an internet connection, please contact support@vendor.example for a" & _
            "ssistance. "
        '
        'TxtLicenseKey
        '
        Me.TxtLicenseKey.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2003
        Me.TxtLicenseKey.Location = New System.Drawing.Point(49, 204)
        Me.TxtLicenseKey.MaxLength = 100
        Me.TxtLicenseKey.Name = "TxtLicenseKey"
        Me.TxtLicenseKey.Size = New System.Drawing.Size(334, 24)
        Me.TxtLicenseKey.TabIndex = 0
        '
        'ExitBtn
        '
        Me.ExitBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.ExitBtn.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.ExitBtn.Location = New System.Drawing.Point(496, 344)
        Me.ExitBtn.Name = "ExitBtn"
        Me.ExitBtn.Size = New System.Drawing.Size(79, 23)
        Me.ExitBtn.TabIndex = 4
        Me.ExitBtn.Text = "&Exit"
        Me.ExitBtn.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel1
        '
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = Appearance26
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(17, 157)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(507, 18)
        Me.UltraLabel1.TabIndex = 39
        Me.UltraLabel1.Text = "In order to activate your license, please fill in your license key."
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
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'ActivationPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(579, 371)
        Me.ControlBox = False
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ActivationPage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.TxtProducyKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LicensePathTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLicenseKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ExitBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TxtLicenseKey As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BtnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents BTNBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LicensePathTxt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TxtProducyKey As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LblWait As Infragistics.Win.Misc.UltraLabel
End Class
