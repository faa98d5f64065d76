''' <summary>
''' Holds the grid rows carried by a drag operation, as MyDataRow wrappers.
''' </summary>
Public Interface IDragData
    Property DragData As List(Of eyeShareGrid.MyDataRow)
End Interface
