' Enables the run button only while the grid notifier reports exactly one selected row whose
' XomlStatus and WorkflowType cells are both 0. Selection events are passed to the UI thread
' through Invoke before the button is touched. A click is reported to listeners as ButtonClicked,
' with the button's Tag as the name.
Imports eyeShare.DAL

Public Class GridRunPanel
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
        ' The button's Tag is passed as the name, so listeners tell buttons apart by Tag rather
        ' than by control name.
        RaiseEvent ButtonClicked(Me, New ButtonClickedEventArgs(clickedButton.Tag))
    End Sub

    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles MyGridEventsNotifier.SelectionChanged
        ' Invoke runs DoSelectionChange on the thread that owns the panel, so the button can be
        ' changed whatever thread raised the event.
        Me.Invoke(mySelectionChangeHandler, e)
    End Sub

    Private Sub DoSelectionChange(ByVal e As SelectionChangedEventArgs)
        ' Disabled first, so any selection that fails the test below, including an empty one,
        ' leaves it off.
        RunBtn.Enabled = False

        If e.SelectedRows.Count = 1 _
        AndAlso e.SelectedRows(0).GetCellData("XomlStatus") = 0 _
        AndAlso e.SelectedRows(0).GetCellData("WorkflowType") = 0 Then

            RunBtn.Enabled = True
        End If
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RunBtn.Click
        OnButtonClicked(sender)
    End Sub

#End Region

End Class
