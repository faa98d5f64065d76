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
