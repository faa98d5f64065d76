''' <summary>
''' Selection-change event data and the interface that raises it. Listeners receive the currently
''' selected rows as MyDataRow wrappers together with a total row count, from any object
''' implementing IGridEventsNotifier.
''' </summary>
Public Class SelectionChangedEventArgs
    Inherits EventArgs

    Public Property SelectedRows As List(Of MyDataRow)
    Public Property TotalRowsCount As Integer

    Public Sub New(ByVal TheSelectedRows As List(Of MyDataRow), ByVal theTotalRowsCount As Integer)
        SelectedRows = TheSelectedRows
        TotalRowsCount = theTotalRowsCount
    End Sub

End Class


Public Interface IGridEventsNotifier
    Event SelectionChanged(ByVal sender As Object, ByVal e As eyeShareGrid.SelectionChangedEventArgs)
End Interface
