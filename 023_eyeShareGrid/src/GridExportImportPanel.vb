' Enables the export button only when the notifier reports exactly one selected row, and
' re-enables the import button on every selection change. Both buttons share one click handler, so
' the clicked button's Tag text is what tells ButtonClicked subscribers which action was asked
' for. Selection events are marshalled with Invoke onto the panel's thread before any button is
' touched.
Partial Public Class GridExportImportPanel
    Implements IPanelClickedButton

    Private WithEvents MyGridEventsNotifier As IGridEventsNotifier
    Private Delegate Sub SelectionChangeHandler(ByVal e As SelectionChangedEventArgs)
    Private mySelectionChangeHandler As New SelectionChangeHandler(AddressOf DoSelectionChange)

    Public Sub New(ByVal gridEventNotifer As IGridEventsNotifier)
        InitializeComponent()
        Me.MyGridEventsNotifier = gridEventNotifer
    End Sub


    Public Event ButtonClicked As IPanelClickedButton.ButtonClickedEventHandler Implements IPanelClickedButton.ButtonClicked
    Private Sub OnButtonClicked(ByVal clickedButton As Infragistics.Win.Misc.UltraButton)
        RaiseEvent ButtonClicked(Me, New ButtonClickedEventArgs(CStr(clickedButton.Tag)))
    End Sub

    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles MyGridEventsNotifier.SelectionChanged
        Invoke(mySelectionChangeHandler, New Object() {e})
    End Sub

    Private Sub DoSelectionChange(ByVal e As SelectionChangedEventArgs)
        Me.ExportBtn.Enabled = False
        ' Import does not depend on the selection count, so even zero selected rows leave it
        ' enabled.
        Me.ImportBtn.Enabled = True

        ' With two selected rows the check fails and export stays disabled.
        If e.SelectedRows.Count = 1 Then
            Me.ExportBtn.Enabled = True
        End If

    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportBtn.Click, ImportBtn.Click
        OnButtonClicked(CType(sender, Infragistics.Win.Misc.UltraButton))
    End Sub
End Class
