<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseDetails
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.WorkflowsLicenseDetailsGrid = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.ModulesLicenseDetailsGrid = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        Me.GeneralLicenseDetailsGrid = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.Label6 = New System.Windows.Forms.Label
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.WorkflowsLicenseDetailsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ModulesLicenseDetailsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralLicenseDetailsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Me.BackPanel.Controls.Add(Me.UltraLabel3)
        Me.BackPanel.Controls.Add(Me.UltraLabel2)
        Me.BackPanel.Controls.Add(Me.UltraLabel1)
        Me.BackPanel.Controls.Add(Me.WorkflowsLicenseDetailsGrid)
        Me.BackPanel.Controls.Add(Me.ModulesLicenseDetailsGrid)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.GeneralLicenseDetailsGrid)
        Me.BackPanel.Controls.Add(Me.Label6)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(673, 549)
        Me.BackPanel.TabIndex = 5
        '
        'UltraLabel3
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel3.Appearance = Appearance1
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(24, 344)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(121, 15)
        Me.UltraLabel3.TabIndex = 43
        Me.UltraLabel3.Text = "Workflow Packages"
        '
        'UltraLabel2
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel2.Appearance = Appearance4
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(24, 144)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(121, 15)
        Me.UltraLabel2.TabIndex = 42
        Me.UltraLabel2.Text = "Modules and features"
        '
        'UltraLabel1
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = Appearance2
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(24, 12)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 15)
        Me.UltraLabel1.TabIndex = 41
        Me.UltraLabel1.Text = "General"
        '
        'WorkflowsLicenseDetailsGrid
        '
        Me.WorkflowsLicenseDetailsGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WorkflowsLicenseDetailsGrid.ColCount = 0
        Me.WorkflowsLicenseDetailsGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WorkflowsLicenseDetailsGrid.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2007Blue
        Me.WorkflowsLicenseDetailsGrid.Location = New System.Drawing.Point(24, 362)
        Me.WorkflowsLicenseDetailsGrid.Name = "WorkflowsLicenseDetailsGrid"
        Me.WorkflowsLicenseDetailsGrid.NumberedRowHeaders = False
        Me.WorkflowsLicenseDetailsGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WorkflowsLicenseDetailsGrid.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 21)})
        Me.WorkflowsLicenseDetailsGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeAsString
        Me.WorkflowsLicenseDetailsGrid.Size = New System.Drawing.Size(625, 128)
        Me.WorkflowsLicenseDetailsGrid.SmartSizeBox = False
        Me.WorkflowsLicenseDetailsGrid.TabIndex = 40
        Me.WorkflowsLicenseDetailsGrid.UseRightToLeftCompatibleTextBox = True
        '
        'ModulesLicenseDetailsGrid
        '
        Me.ModulesLicenseDetailsGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ModulesLicenseDetailsGrid.ColCount = 0
        Me.ModulesLicenseDetailsGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ModulesLicenseDetailsGrid.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2007Blue
        Me.ModulesLicenseDetailsGrid.Location = New System.Drawing.Point(24, 161)
        Me.ModulesLicenseDetailsGrid.Name = "ModulesLicenseDetailsGrid"
        Me.ModulesLicenseDetailsGrid.NumberedRowHeaders = False
        Me.ModulesLicenseDetailsGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ModulesLicenseDetailsGrid.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 21)})
        Me.ModulesLicenseDetailsGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeAsString
        Me.ModulesLicenseDetailsGrid.Size = New System.Drawing.Size(625, 166)
        Me.ModulesLicenseDetailsGrid.SmartSizeBox = False
        Me.ModulesLicenseDetailsGrid.TabIndex = 39
        Me.ModulesLicenseDetailsGrid.UseRightToLeftCompatibleTextBox = True
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.OfficeXPButton
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(574, 505)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 11
        Me.CancelBtn.Text = "&Close"
        '
        'GeneralLicenseDetailsGrid
        '
        Me.GeneralLicenseDetailsGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GeneralLicenseDetailsGrid.ColCount = 0
        Me.GeneralLicenseDetailsGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GeneralLicenseDetailsGrid.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2007Blue
        Me.GeneralLicenseDetailsGrid.Location = New System.Drawing.Point(24, 28)
        Me.GeneralLicenseDetailsGrid.Name = "GeneralLicenseDetailsGrid"
        Me.GeneralLicenseDetailsGrid.NumberedRowHeaders = False
        Me.GeneralLicenseDetailsGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GeneralLicenseDetailsGrid.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 21)})
        Me.GeneralLicenseDetailsGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeAsString
        Me.GeneralLicenseDetailsGrid.Size = New System.Drawing.Size(625, 104)
        Me.GeneralLicenseDetailsGrid.SmartSizeBox = False
        Me.GeneralLicenseDetailsGrid.TabIndex = 7
        Me.GeneralLicenseDetailsGrid.UseRightToLeftCompatibleTextBox = True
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
        'LicenseDetails
        '
        Me.AcceptButton = Me.CancelBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(673, 549)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseDetails"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Details"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.WorkflowsLicenseDetailsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ModulesLicenseDetailsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralLicenseDetailsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GeneralLicenseDetailsGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents WorkflowsLicenseDetailsGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents ModulesLicenseDetailsGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
