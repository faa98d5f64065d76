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
