<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dashboard_settings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dashboard_settings))
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.ChkViewallIncidents = New System.Windows.Forms.CheckBox
        Me.ChkBottomPanelView = New System.Windows.Forms.CheckBox
        Me.Removebtn = New Infragistics.Win.Misc.UltraButton
        Me.Addbtn = New Infragistics.Win.Misc.UltraButton
        Me.UltraButton3 = New Infragistics.Win.Misc.UltraButton
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton
        Me.BtnDown = New System.Windows.Forms.Button
        Me.BtnUP = New System.Windows.Forms.Button
        Me.GridControl1 = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.Label6 = New System.Windows.Forms.Label
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003
        Me.BackPanel.Controls.Add(Me.UltraButton1)
        Me.BackPanel.Controls.Add(Me.ChkViewallIncidents)
        Me.BackPanel.Controls.Add(Me.ChkBottomPanelView)
        Me.BackPanel.Controls.Add(Me.Removebtn)
        Me.BackPanel.Controls.Add(Me.Addbtn)
        Me.BackPanel.Controls.Add(Me.UltraButton3)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.BtnDown)
        Me.BackPanel.Controls.Add(Me.BtnUP)
        Me.BackPanel.Controls.Add(Me.GridControl1)
        Me.BackPanel.Controls.Add(Me.Label6)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(758, 333)
        Me.BackPanel.TabIndex = 5
        '
        'ChkViewallIncidents
        '
        Me.ChkViewallIncidents.AutoSize = True
        Me.ChkViewallIncidents.BackColor = System.Drawing.Color.Transparent
        Me.ChkViewallIncidents.Location = New System.Drawing.Point(21, 44)
        Me.ChkViewallIncidents.Name = "ChkViewallIncidents"
        Me.ChkViewallIncidents.Size = New System.Drawing.Size(107, 17)
        Me.ChkViewallIncidents.TabIndex = 1
        Me.ChkViewallIncidents.Text = "View all incidents"
        Me.ChkViewallIncidents.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ChkViewallIncidents.UseVisualStyleBackColor = False
        '
        'ChkBottomPanelView
        '
        Me.ChkBottomPanelView.AutoSize = True
        Me.ChkBottomPanelView.BackColor = System.Drawing.Color.Transparent
        Me.ChkBottomPanelView.Location = New System.Drawing.Point(21, 21)
        Me.ChkBottomPanelView.Name = "ChkBottomPanelView"
        Me.ChkBottomPanelView.Size = New System.Drawing.Size(113, 17)
        Me.ChkBottomPanelView.TabIndex = 0
        Me.ChkBottomPanelView.Text = "Bottom panel view"
        Me.ChkBottomPanelView.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ChkBottomPanelView.UseVisualStyleBackColor = False
        '
        'Removebtn
        '
        Me.Removebtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Removebtn.Location = New System.Drawing.Point(659, 108)
        Me.Removebtn.Name = "Removebtn"
        Me.Removebtn.Size = New System.Drawing.Size(75, 23)
        Me.Removebtn.TabIndex = 3
        Me.Removebtn.Text = "&Remove"
        '
        'Addbtn
        '
        Me.Addbtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Addbtn.Location = New System.Drawing.Point(659, 79)
        Me.Addbtn.Name = "Addbtn"
        Me.Addbtn.Size = New System.Drawing.Size(75, 23)
        Me.Addbtn.TabIndex = 2
        Me.Addbtn.Text = "&Add"
        '
        'UltraButton3
        '
        Me.UltraButton3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton3.Location = New System.Drawing.Point(21, 295)
        Me.UltraButton3.Name = "UltraButton3"
        Me.UltraButton3.Size = New System.Drawing.Size(139, 23)
        Me.UltraButton3.TabIndex = 6
        Me.UltraButton3.Text = "&Restore default settings"
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(571, 295)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 7
        Me.CancelBtn.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.OKBtn.Location = New System.Drawing.Point(659, 295)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 8
        Me.OKBtn.Text = "&OK"
        '
        'BtnDown
        '
        Me.BtnDown.BackColor = System.Drawing.Color.Gainsboro
        Me.BtnDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnDown.Image = CType(resources.GetObject("BtnDown.Image"), System.Drawing.Image)
        Me.BtnDown.Location = New System.Drawing.Point(682, 181)
        Me.BtnDown.Name = "BtnDown"
        Me.BtnDown.Size = New System.Drawing.Size(28, 28)
        Me.BtnDown.TabIndex = 5
        Me.BtnDown.UseVisualStyleBackColor = False
        '
        'BtnUP
        '
        Me.BtnUP.BackColor = System.Drawing.Color.Gainsboro
        Me.BtnUP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnUP.Image = CType(resources.GetObject("BtnUP.Image"), System.Drawing.Image)
        Me.BtnUP.Location = New System.Drawing.Point(682, 145)
        Me.BtnUP.Name = "BtnUP"
        Me.BtnUP.Size = New System.Drawing.Size(28, 28)
        Me.BtnUP.TabIndex = 4
        Me.BtnUP.UseVisualStyleBackColor = False
        '
        'GridControl1
        '
        Me.GridControl1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridControl1.ColCount = 0
        Me.GridControl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GridControl1.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2003
        Me.GridControl1.Location = New System.Drawing.Point(21, 75)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.NumberedRowHeaders = False
        Me.GridControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GridControl1.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 21)})
        Me.GridControl1.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeDisplayText
        Me.GridControl1.Size = New System.Drawing.Size(625, 205)
        Me.GridControl1.SmartSizeBox = False
        Me.GridControl1.TabIndex = 7
        Me.GridControl1.TabStop = False
        Me.GridControl1.UseRightToLeftCompatibleTextBox = True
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
        'UltraButton1
        '
        Me.UltraButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton1.Location = New System.Drawing.Point(182, 295)
        Me.UltraButton1.Name = "UltraButton1"
        Me.UltraButton1.Size = New System.Drawing.Size(139, 23)
        Me.UltraButton1.TabIndex = 39
        Me.UltraButton1.Text = "Restore &default sorting"
        '
        'Dashboard_settings
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(758, 333)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dashboard_settings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DashBoard settings"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GridControl1 As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents BtnDown As System.Windows.Forms.Button
    Friend WithEvents BtnUP As System.Windows.Forms.Button
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Removebtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Addbtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ChkBottomPanelView As System.Windows.Forms.CheckBox
    Friend WithEvents ChkViewallIncidents As System.Windows.Forms.CheckBox
    Friend WithEvents UltraButton1 As Infragistics.Win.Misc.UltraButton
End Class
