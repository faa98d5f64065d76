' Designer half of a partial user control that declares the settings screen's child controls and
' frees them on disposal. Fields suffixed 2 and those suffixed 1 (or unsuffixed) form two matching
' sets of up-message text, down-message text and up-time combo box, and only the 2 set adds a
' reports checkbox and a max-alert combo. A license area pairs a path editor with a product-number
' editor and buttons. Two public flags carry state for any code holding the control.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SettingsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class still releases the control's handle even if
        ' disposing the component container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components may also be Nothing if no designer components were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these fields, and assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents GroupPanel1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UpmsgTxt2 As System.Windows.Forms.TextBox
    Friend WithEvents DownMsgTxt2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UpTimeCmb2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ReportsChb2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents MaxAlertCmb2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupPanel2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UpmsgTxt1 As System.Windows.Forms.TextBox
    Friend WithEvents DownMsgTxt1 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents UpTimeCmb As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ProductNumberTxt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BrowseBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents InstallBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LicensePathTxt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ChkAutomaticUpdates As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These are plain public fields, not properties, so any holder can read or change them without
    ''' notification; both start False.
    ''' </summary>
    Public AddClick As Boolean
    Public RemoveClick As Boolean

End Class
