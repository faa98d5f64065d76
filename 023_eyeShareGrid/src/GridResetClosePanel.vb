' Provides a panel whose Reset and Close buttons raise ButtonClicked with the clicked button's
' Tag. Grid selection changes from the notifier are run on the UI thread through Invoke, and they
' switch each button on or off.
Option Explicit On
Public Class GridResetClosePanel

    Implements IPanelClickedButton

    Private WithEvents MyGridEventsNotifier As IGridEventsNotifier

    Public Sub New(ByVal gridEventNotifer As IGridEventsNotifier)
        Me.InitializeComponent()
        Me.MyGridEventsNotifier = gridEventNotifer
    End Sub

    Public Event ButtonClicked(ByVal sender As Object, ByVal e As ButtonClickedEventArgs) Implements IPanelClickedButton.ButtonClicked
    Private Sub OnButtonClicked(ByVal clickedButton As Infragistics.Win.Misc.UltraButton)
        RaiseEvent ButtonClicked(Me, New ButtonClickedEventArgs(CType(clickedButton.Tag, String)))
    End Sub

    Private mySelectionChangeHandler As SelectionChangeHandler = AddressOf DoSelectionChange
    Private Delegate Sub SelectionChangeHandler(ByVal e As SelectionChangedEventArgs)
    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles MyGridEventsNotifier.SelectionChanged
        Me.Invoke(mySelectionChangeHandler, e)
    End Sub
    Private Sub DoSelectionChange(ByVal e As SelectionChangedEventArgs)
        ' Both buttons start disabled on every change, so only the rules below turn them on. One
        ' selected row with State1 equal to 1 or 2 enables Reset, and also enables Close if its
        ' IsProblem is 0. Any other selection count enables Reset only while the grid has rows.
        CloseBtn.Enabled = False
        ResetBtn.Enabled = False

        If e.SelectedRows.Count = 1 Then
            If e.SelectedRows(0).GetCellData("State1") = 1 _
            Or e.SelectedRows(0).GetCellData("State1") = 2 Then
                If e.SelectedRows(0).GetCellData("IsProblem") = 0 Then
                    CloseBtn.Enabled = True
                End If
                ResetBtn.Enabled = True
            End If
        ElseIf e.TotalRowsCount > 0 Then
            ResetBtn.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' One handler serves both buttons, and the Tag set on each button tells listeners which one
    ''' was pressed.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetBtn.Click, CloseBtn.Click

        Me.OnButtonClicked(CType(sender, Infragistics.Win.Misc.UltraButton))

    End Sub

End Class
