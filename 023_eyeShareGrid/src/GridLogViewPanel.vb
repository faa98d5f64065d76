' Provides a panel with a month/year picker and a view-log button, and reports both through the
' ButtonClicked event of IPanelClickedButton. The constructor reads the earliest log date from the
' dashboard data context. It fills the combo with every month from that date through the current
' UTC month and selects the newest one. Picking an entry raises ButtonClicked with the combo text,
' and clicking the button raises it with the button's Tag. Grid selection changes are run on the
' UI thread and enable the button only when one row is selected.
Option Explicit On
Option Strict On

Imports eyeShareDAL
Public Class GridLogViewPanel

    Implements IPanelClickedButton

    Private WithEvents MyGridEventsNotifier As IGridEventsNotifier

    Public Sub New(ByVal gridEventNotifer As IGridEventsNotifier)
        Me.InitializeComponent()
        Me.MyGridEventsNotifier = gridEventNotifer

        Dim firstYear, firstMonth As Integer

        Using db As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData()
            ' Uses the earliest log date. If there are no logs, firstYear and
            ' firstMonth stay 0.
            For Each firstLog As Date In db.LogsViews.Select(Function(e) e.Date).OrderBy(Function(d) d).Take(1)
                firstMonth = firstLog.Month
                firstYear = firstLog.Year
                Exit For
            Next
        End Using
        Dim currntMonth As Integer = date.UTCNow.Month
        Dim currenteYear = Date.utcNow.year

        ' With no logs the loop starts one year past the current year, so it runs zero times and
        ' the fallback below fills the combo. For example, a first log in month 11 of year Y with
        ' the current month 2 of Y+1 gives 11/Y, 12/Y, 1/Y+1 and 2/Y+1.
        For index As Integer = If(firstYear = 0, currenteYear + 1, firstYear) To currenteYear
            If index = currenteYear Then
                For indexMonth As Integer = 1 To currntMonth
                    Me.DateSelectCb.Items.Add(indexMonth.ToString & "/" & index.ToString)
                Next
            Else
                For indexMonth As Integer = firstMonth To 12
                    Me.DateSelectCb.Items.Add(indexMonth.ToString & "/" & index.ToString)
                Next
                ' Only the first year can start mid-year, so each later year starts at January.
                firstMonth = 1
            End If
        Next

        ' the month of vista start date is fixed and cause no records on vista
        If Me.DateSelectCb.Items.Count = 0 Then
            Me.DateSelectCb.Items.Add(date.UtcNow.Month.ToString & "/" & date.UTCNow.Year.ToString)
        End If

        Me.DateSelectCb.SelectedIndex = Me.DateSelectCb.Items.Count - 1

    End Sub

    Public Event ButtonClicked(ByVal sender As Object, ByVal e As ButtonClickedEventArgs) Implements IPanelClickedButton.ButtonClicked
    Private Sub OnButtonClicked(ByVal clickedButton As Infragistics.Win.Misc.UltraButton)
        RaiseEvent ButtonClicked(Me, New ButtonClickedEventArgs(CType(clickedButton.Tag, String)))
    End Sub
    Private Sub OnDateLogComboChange(ByVal ComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor)
        RaiseEvent ButtonClicked(Me, New ButtonClickedEventArgs(ComboEditor.Text))
    End Sub

    Private mySelectionChangeHandler As SelectionChangeHandler = AddressOf DoSelectionChange
    Private Delegate Sub SelectionChangeHandler(ByVal e As SelectionChangedEventArgs)
    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles MyGridEventsNotifier.SelectionChanged
        ' Invoke runs the handler synchronously on the thread that owns this control, so the
        ' button state is changed only on that thread.
        Me.Invoke(mySelectionChangeHandler, e)
    End Sub
    Private Sub DoSelectionChange(ByVal e As SelectionChangedEventArgs)

        If e.SelectedRows.Count = 1 Then
            Me.ViewLogBtn.Enabled = True
        Else
            Me.ViewLogBtn.Enabled = False
        End If

    End Sub

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLogBtn.Click

        Me.OnButtonClicked(CType(sender, Infragistics.Win.Misc.UltraButton))

    End Sub
    Private Sub DateLogCombo_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateSelectCb.SelectionChanged

        Me.OnDateLogComboChange(CType(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor))

    End Sub
    Private Sub DateSelectCb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateSelectCb.KeyPress
        ' Swallowing every key stops the user from typing, so the combo text and the ButtonClicked
        ' payload are always one of the month/year entries built above.
        e.Handled = True
    End Sub

End Class
