<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Messages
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Messages))
        Me.CustomPanel1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ButtonAdv2 = New Syncfusion.Windows.Forms.ButtonAdv
        Me.ButtonAdv1 = New Syncfusion.Windows.Forms.ButtonAdv
        Me.CustomPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CustomPanel1
        '
        Me.CustomPanel1.Appearance.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.CustomPanel1.Controls.Add(Me.TextBox1)
        Me.CustomPanel1.Controls.Add(Me.ButtonAdv2)
        Me.CustomPanel1.Controls.Add(Me.ButtonAdv1)
        Me.CustomPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomPanel1.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Me.CustomPanel1.Location = New System.Drawing.Point(0, 0)
        Me.CustomPanel1.Name = "CustomPanel1"
        Me.CustomPanel1.Size = New System.Drawing.Size(365, 133)
        Me.CustomPanel1.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(340, 75)
        Me.TextBox1.TabIndex = 4
        '
        'ButtonAdv2
        '
        Me.ButtonAdv2.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.ThemedOffice2007
        Me.ButtonAdv2.Location = New System.Drawing.Point(185, 93)
        Me.ButtonAdv2.Name = "ButtonAdv2"
        Me.ButtonAdv2.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAdv2.TabIndex = 3
        Me.ButtonAdv2.Text = "&Cancel"
        Me.ButtonAdv2.UseVisualStyle = True
        '
        'ButtonAdv1
        '
        Me.ButtonAdv1.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.ThemedOffice2007
        Me.ButtonAdv1.Location = New System.Drawing.Point(277, 93)
        Me.ButtonAdv1.Name = "ButtonAdv1"
        Me.ButtonAdv1.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAdv1.TabIndex = 2
        Me.ButtonAdv1.Text = "&Send"
        Me.ButtonAdv1.UseVisualStyle = True
        '
        'Messages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(365, 133)
        Me.Controls.Add(Me.CustomPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Messages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eyeShare IM - Message"
        Me.CustomPanel1.ResumeLayout(False)
        Me.CustomPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CustomPanel1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ButtonAdv1 As Syncfusion.Windows.Forms.ButtonAdv
    Friend WithEvents ButtonAdv2 As Syncfusion.Windows.Forms.ButtonAdv
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
