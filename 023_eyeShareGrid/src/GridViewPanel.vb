' Enables the manage button only while the grid notifier reports exactly one selected row, with no
' check on that row's cells. Selection events reach DoSelectionChange through Invoke, so the
' button is only changed on the panel's own thread. Clicking raises ButtonClicked, carrying the
' button's Tag as its name.
Imports eyeShare.DAL

Public Class GridViewPanel
    Implements IPanelClickedButton

    Public Sub New(ByVal gridEventNotifer As IGridEventsNotifier)
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        MyGridEventsNotifier = gridEventNotifer
    End Sub

#Region "manage Events"

    Private WithEvents MyGridEventsNotifier As IGridEventsNotifier
    Private Delegate Sub SelectionChangeHandler(ByVal e As SelectionChangedEventArgs)
    Private mySelectionChangeHandler As New SelectionChangeHandler(AddressOf DoSelectionChange)

    Public Event ButtonClicked As IPanelClickedButton.ButtonClickedEventHandler Implements IPanelClickedButton.ButtonClicked

    Private Sub OnButtonClicked(ByVal clickedButton As Infragistics.Win.Misc.UltraButton)
        RaiseEvent ButtonClicked(Me, New ButtonClickedEventArgs(clickedButton.Tag))
    End Sub

    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles MyGridEventsNotifier.SelectionChanged
        Me.Invoke(mySelectionChangeHandler, e)
    End Sub

    Private Sub DoSelectionChange(ByVal e As SelectionChangedEventArgs)
        ' Reset on every change, so selecting zero rows or several rows turns the button off.
        ManageBtn.Enabled = False

        If e.SelectedRows.Count = 1 Then
            ManageBtn.Enabled = True
        End If
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManageBtn.Click
        OnButtonClicked(sender)
    End Sub

#End Region

End Class
