''' <summary>
''' Toolbar panel that turns its Edit and Delete buttons on or off according to how many grid rows
''' are selected. It also forwards New, Edit and Delete clicks as one ButtonClicked event that
''' carries the clicked button's Tag. Selection notices come from the notifier passed to the
''' constructor and are marshalled onto the panel's UI thread before any button changes.
''' </summary>
Public Class DefaultGridTopPanel
    Implements IPanelClickedButton

    Private WithEvents MyGridEventsNotifier As IGridEventsNotifier
    Private Delegate Sub SelectionChangeHandler(ByVal e As SelectionChangedEventArgs)
    ''' <summary>
    ''' Delegate passed to Invoke so that DoSelectionChange runs on the thread that owns the panel's
    ''' handle.
    ''' </summary>
    Private mySelectionChangeHandler As New SelectionChangeHandler(AddressOf DoSelectionChange)

    Public Sub New(ByVal gridEventNotifer As IGridEventsNotifier)
        InitializeComponent()
        MyGridEventsNotifier = gridEventNotifer
    End Sub

    Public Event ButtonClicked(ByVal sender As Object, ByVal args As ButtonClickedEventArgs) Implements IPanelClickedButton.ButtonClicked
    Private Sub OnButtonClicked(ByVal clickedButton As Infragistics.Win.Misc.UltraButton)
        ' Listeners tell the buttons apart by the Tag placed in the args.
        RaiseEvent ButtonClicked(Me, New ButtonClickedEventArgs(clickedButton.Tag))
    End Sub

    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles MyGridEventsNotifier.SelectionChanged
        ' Invoke waits until the UI thread has run the handler.
        Invoke(mySelectionChangeHandler, e)
    End Sub

    Private Sub DoSelectionChange(ByVal e As SelectionChangedEventArgs)
        ' One selected row turns on both Edit and Delete, several rows turn on only Delete, and
        ' none turns off both; for example, 3 selected rows leave Edit off and Delete on.
        If e.SelectedRows.Count = 1 Then
            EditBtn.Enabled = True
            DeleteBtn.Enabled = True
        ElseIf e.SelectedRows.Count > 1 Then
            EditBtn.Enabled = False
            DeleteBtn.Enabled = True
        Else
            EditBtn.Enabled = False
            DeleteBtn.Enabled = False
        End If
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteBtn.Click, EditBtn.Click, Newbtn.Click
        OnButtonClicked(sender)
    End Sub
End Class
