''' <summary>
''' Panel with Up and Down buttons for moving a single selected grid row. Each button is enabled
''' only when the row can move in that direction. Clicks are re-raised as ButtonClicked with the
''' button's Tag, and selection notices are marshalled onto the UI thread through Invoke, as in the
''' default top panel.
''' </summary>
Public Class GridColumnOrderPanel
    Implements IPanelClickedButton

    Private WithEvents MyGridEventsNotifier As IGridEventsNotifier
    Private Delegate Sub SelectionChangeHandler(ByVal e As SelectionChangedEventArgs)
    Private mySelectionChangeHandler As New SelectionChangeHandler(AddressOf DoSelectionChange)

    Public Sub New(ByVal gridEventNotifer As IGridEventsNotifier)
        InitializeComponent()
        MyGridEventsNotifier = gridEventNotifer
    End Sub

    Public Event ButtonClicked(ByVal sender As Object, ByVal args As ButtonClickedEventArgs) Implements IPanelClickedButton.ButtonClicked
    Private Sub OnButtonClicked(ByVal clickedButton As Infragistics.Win.Misc.UltraButton)
        RaiseEvent ButtonClicked(Me, New ButtonClickedEventArgs(clickedButton.Tag))
    End Sub

    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles MyGridEventsNotifier.SelectionChanged
        Invoke(mySelectionChangeHandler, e)
    End Sub

    Private Sub DoSelectionChange(ByVal e As SelectionChangedEventArgs)
        ' Both buttons are reset first, so any selection other than exactly one row leaves them
        ' disabled.
        Me.UPBtn.Enabled = False
        Me.DownBtn.Enabled = False
        If e.SelectedRows.Count = 1 Then
            ' With TotalRowsCount 5, row index 0 enables only Down, index 4 enables only Up, and
            ' index 2 enables both.
            If e.SelectedRows(0).GetRowIndex > 0 Then UPBtn.Enabled = True
            If e.SelectedRows(0).GetRowIndex < e.TotalRowsCount - 1 Then DownBtn.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The clicked button is passed on as sender; its Tag tells Up from Down.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DownBtn.Click, UPBtn.Click
        OnButtonClicked(sender)
    End Sub

End Class
