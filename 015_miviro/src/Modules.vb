' Designer part of the Modules form: it frees the designer's component container when the form is
' disposed, and declares the SMS command group box, label and combo editor plus form-level state
' fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Modules
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit dispose (disposing True) with a created
        ' container; a finalizer call skips them.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base form disposal runs in every case, after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SMSCommand As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents CbSMSCommand As Infragistics.Win.UltraWinEditors.UltraComboEditor

    Dim UpdateData As Boolean
    Dim ModuleNumber As Int32
    ''' <summary>
    ''' All five names in this single Dim share the Integer type.
    ''' </summary>
    Dim mtype, menabled, x, z, q As Integer
    Dim vlist As String
    Dim mmonitored As Integer
    Dim voicetypes As String
    Dim poppassword As String
    Dim alerttype As Integer
    Dim saveit As Boolean
    Dim active As Integer
End Class
