' Enables the copy button only when the grid notifier reports exactly one selected row, and
' reports a click as ButtonClicked carrying the button's Tag text. Each selection event is
' marshalled with Invoke onto the thread that owns the panel's handle before the button state
' changes.
Partial Public Class GridCopyPanel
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
        ' Invoke blocks until DoSelectionChange has run on the control's thread, and it needs the
        ' panel's handle to exist.
        Invoke(mySelectionChangeHandler, New Object() {e})
    End Sub

    Private Sub DoSelectionChange(ByVal e As SelectionChangedEventArgs)
        ' Resetting first means zero or several selected rows leave the button disabled; for
        ' example, three selected rows keep it off.
        Me.CopyBtn.Enabled = False

        If e.SelectedRows.Count = 1 Then
            Me.CopyBtn.Enabled = True
        End If

    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyBtn.Click
        OnButtonClicked(CType(sender, Infragistics.Win.Misc.UltraButton))
    End Sub
End Class
