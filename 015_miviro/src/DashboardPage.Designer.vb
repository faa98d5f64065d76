<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DashboardPage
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

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim RadialGauge1 As Infragistics.UltraGauge.Resources.RadialGauge = New Infragistics.UltraGauge.Resources.RadialGauge
        Dim RadialGaugeScale1 As Infragistics.UltraGauge.Resources.RadialGaugeScale = New Infragistics.UltraGauge.Resources.RadialGaugeScale
        Dim RadialGaugeNeedle1 As Infragistics.UltraGauge.Resources.RadialGaugeNeedle = New Infragistics.UltraGauge.Resources.RadialGaugeNeedle
        Dim RadialGaugeNeedle2 As Infragistics.UltraGauge.Resources.RadialGaugeNeedle = New Infragistics.UltraGauge.Resources.RadialGaugeNeedle
        Dim RadialGauge2 As Infragistics.UltraGauge.Resources.RadialGauge = New Infragistics.UltraGauge.Resources.RadialGauge
        Dim RadialGaugeScale2 As Infragistics.UltraGauge.Resources.RadialGaugeScale = New Infragistics.UltraGauge.Resources.RadialGaugeScale
        Dim RadialGaugeNeedle3 As Infragistics.UltraGauge.Resources.RadialGaugeNeedle = New Infragistics.UltraGauge.Resources.RadialGaugeNeedle
        Me.PNLTop = New Telerik.WinControls.UI.RadPanel
        Me.PNLBottom = New Telerik.WinControls.UI.RadPanel
        Me.RadPanel1 = New Telerik.WinControls.UI.RadPanel
        Me.RoundRectShape1 = New Telerik.WinControls.RoundRectShape
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.BtnNewIncident = New Telerik.WinControls.UI.RadButton
        Me.BtnMessage = New Telerik.WinControls.UI.RadButton
        Me.BtnSettings = New Telerik.WinControls.UI.RadButton
        Me.BtnAbout = New Telerik.WinControls.UI.RadButton
        Me.BtnExit = New Telerik.WinControls.UI.RadButton
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.TabPanel = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ActiveLogsTab = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Guage_TotalOpen = New Infragistics.Win.UltraWinGauge.UltraGauge
        Me.Guage_TotalMTTR = New Infragistics.Win.UltraWinGauge.UltraGauge
        Me.UltraChart1 = New Infragistics.Win.UltraWinChart.UltraChart
        Me.UltraChart2 = New Infragistics.Win.UltraWinChart.UltraChart
        Me.UltraChart3 = New Infragistics.Win.UltraWinChart.UltraChart
        Me.UltraChart4 = New Infragistics.Win.UltraWinChart.UltraChart
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(60, 50)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(260, 50)
        Me.Label3.Text = "eyeShare Dashboard"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 50)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Buttons
        '
        Me.BtnNewIncident.Text = "New Incident"
        Me.BtnMessage.Text = "Message"
        Me.BtnSettings.Text = "Management"
        Me.BtnAbout.Text = "About"
        Me.BtnExit.Text = "Exit"
        Me.BtnExit.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnExit.Size = New System.Drawing.Size(90, 50)
        Me.BtnAbout.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnAbout.Size = New System.Drawing.Size(90, 50)
        Me.BtnSettings.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSettings.Size = New System.Drawing.Size(90, 50)
        Me.BtnMessage.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnMessage.Size = New System.Drawing.Size(90, 50)
        Me.BtnNewIncident.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnNewIncident.Size = New System.Drawing.Size(90, 50)
        '
        'RadPanel1
        '
        Me.RadPanel1.Controls.Add(Me.BtnExit)
        Me.RadPanel1.Controls.Add(Me.BtnAbout)
        Me.RadPanel1.Controls.Add(Me.BtnSettings)
        Me.RadPanel1.Controls.Add(Me.BtnMessage)
        Me.RadPanel1.Controls.Add(Me.BtnNewIncident)
        Me.RadPanel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RadPanel1.Name = "RadPanel1"
        Me.RadPanel1.Size = New System.Drawing.Size(450, 50)
        '
        'PictureBox3
        '
        Me.PictureBox3.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(60, 50)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'PNLTop
        '
        Me.PNLTop.Controls.Add(Me.Label5)
        Me.PNLTop.Controls.Add(Me.Label3)
        Me.PNLTop.Controls.Add(Me.PictureBox2)
        Me.PNLTop.Controls.Add(Me.RadPanel1)
        Me.PNLTop.Controls.Add(Me.PictureBox3)
        Me.PNLTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNLTop.Name = "PNLTop"
        Me.PNLTop.Size = New System.Drawing.Size(1024, 50)
        '
        'Gauges: open incidents (open and handled needles) and the mean time to resolve
        '
        RadialGaugeNeedle1.Color = System.Drawing.Color.Firebrick
        RadialGaugeNeedle2.Color = System.Drawing.Color.SteelBlue
        RadialGaugeScale1.Markers.Add(RadialGaugeNeedle1)
        RadialGaugeScale1.Markers.Add(RadialGaugeNeedle2)
        RadialGauge1.Scales.Add(RadialGaugeScale1)
        Me.Guage_TotalOpen.Gauges.Add(RadialGauge1)
        Me.Guage_TotalOpen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Guage_TotalOpen.Name = "Guage_TotalOpen"
        RadialGaugeScale2.Markers.Add(RadialGaugeNeedle3)
        RadialGauge2.Scales.Add(RadialGaugeScale2)
        Me.Guage_TotalMTTR.Gauges.Add(RadialGauge2)
        Me.Guage_TotalMTTR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Guage_TotalMTTR.Name = "Guage_TotalMTTR"
        '
        'SplitContainer1: the two gauges
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.Guage_TotalOpen)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Guage_TotalMTTR)
        '
        'UltraChart4: incidents by classification
        '
        Me.UltraChart4.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.Composite
        Me.UltraChart4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraChart4.Name = "UltraChart4"
        '
        'SplitContainer3: gauges and the classification chart
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer3.Panel2.Controls.Add(Me.UltraChart4)
        Me.UltraTabPageControl1.Controls.Add(Me.SplitContainer3)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'UltraChart1: workforce
        '
        Me.UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.Composite
        Me.UltraChart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraChart1.Name = "UltraChart1"
        Me.UltraTabPageControl2.Controls.Add(Me.UltraChart1)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'SplitContainer4: severity response columns and pie
        '
        Me.UltraChart2.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.Composite
        Me.UltraChart2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraChart2.Name = "UltraChart2"
        Me.UltraChart3.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.PieChart3D
        Me.UltraChart3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraChart3.Name = "UltraChart3"
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Panel1.Controls.Add(Me.UltraChart2)
        Me.SplitContainer4.Panel2.Controls.Add(Me.UltraChart3)
        Me.UltraTabPageControl3.Controls.Add(Me.SplitContainer4)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.ActiveLogsTab.Name = "ActiveLogsTab"
        '
        'TabPanel
        '
        Me.TabPanel.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TabPanel.Controls.Add(Me.UltraTabPageControl1)
        Me.TabPanel.Controls.Add(Me.UltraTabPageControl2)
        Me.TabPanel.Controls.Add(Me.UltraTabPageControl3)
        Me.TabPanel.Controls.Add(Me.ActiveLogsTab)
        Me.TabPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPanel.Name = "TabPanel"
        Me.TabPanel.SharedControlsPage = Me.UltraTabSharedControlsPage1
        UltraTab1.Key = "Counters"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Counters"
        UltraTab2.Key = "Workforce"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Workforce"
        UltraTab3.Key = "Severities"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Severities"
        UltraTab4.Key = "Active Logs"
        UltraTab4.TabPage = Me.ActiveLogsTab
        UltraTab4.Text = "Active Logs"
        Me.TabPanel.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        '
        'SplitContainer2: the incident grid above the tabs
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer2.Panel2.Controls.Add(Me.TabPanel)
        Me.SplitContainer2.Size = New System.Drawing.Size(1024, 650)
        Me.SplitContainer2.SplitterDistance = 400
        '
        'PNLBottom
        '
        Me.PNLBottom.Controls.Add(Me.SplitContainer2)
        Me.PNLBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNLBottom.Name = "PNLBottom"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'DashboardPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.PNLBottom)
        Me.Controls.Add(Me.PNLTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "DashboardPage"
        Me.Text = "Dashboard"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PNLBottom As Telerik.WinControls.UI.RadPanel
    Friend WithEvents PNLTop As Telerik.WinControls.UI.RadPanel
    Friend WithEvents TabPanel As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Private WithEvents UltraChart1 As Infragistics.Win.UltraWinChart.UltraChart
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Private WithEvents UltraChart4 As Infragistics.Win.UltraWinChart.UltraChart
    Private WithEvents Guage_TotalOpen As Infragistics.Win.UltraWinGauge.UltraGauge
    Private WithEvents Guage_TotalMTTR As Infragistics.Win.UltraWinGauge.UltraGauge
    Private WithEvents UltraChart2 As Infragistics.Win.UltraWinChart.UltraChart
    Private WithEvents UltraChart3 As Infragistics.Win.UltraWinChart.UltraChart
    Friend WithEvents ActiveLogsTab As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents RoundRectShape1 As Telerik.WinControls.RoundRectShape
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents RadPanel1 As Telerik.WinControls.UI.RadPanel
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents BtnAbout As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnExit As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnSettings As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnMessage As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnNewIncident As Telerik.WinControls.UI.RadButton
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

End Class
