' Wraps one grid row and its index in the underlying data source. Cell values are read from a
' Cache by that data-source index, not from the grid row. Navigation builds new wrappers from
' neighbouring rows in the same parent collection, taking each neighbour's UltraDataRow index.
' Redraw and selection act directly on the wrapped grid row.
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinGrid

Public Class MyDataRow

    Private _ultraGridRow As UltraGridRow
    Private _ultraRowIndexInDataSource As Integer
    Private _cache As Cache
    Private _rowsIndexes As HashSet(Of Integer) = New HashSet(Of Integer)

    Public Sub New(ByVal cache As Cache, ByVal ultraRowIndexInDataSource As Integer, ByVal ultraGridRow As Infragistics.Win.UltraWinGrid.UltraGridRow)
        _cache = cache
        _ultraRowIndexInDataSource = ultraRowIndexInDataSource
        _ultraGridRow = ultraGridRow
    End Sub


    Public Function GetCellData(ByVal colName As String) As Object
        ' The column name is first turned into an index through the cache, then the index overload
        ' does the lookup.
        Return GetCellData(_cache.GetColumIndexByName(colName))
    End Function

    Public Function GetCellData(ByVal colIndex As Integer) As Object
        Return _cache.RetrieveElement(_ultraRowIndexInDataSource, colIndex)
    End Function

    Public Sub InvalidateRow()
        _ultraGridRow.Refresh()
    End Sub

    Public Function GetRowIndexInDataSource() As Integer
        Return _ultraRowIndexInDataSource
    End Function

    Public Function GetPreviousRow() As MyDataRow
        ' Returns Nothing on the first row of the collection.
        If _ultraGridRow.Index = 0 Then Return Nothing

        Dim previousUltraGridRow As UltraGridRow = _ultraGridRow.ParentCollection(_ultraGridRow.Index - 1)
        ' ListObject is cast to UltraDataRow, so this only works when the grid is bound to an
        ' UltraDataSource.
        Dim previousUltraDataRow As UltraDataRow = previousUltraGridRow.ListObject

        Return New MyDataRow(_cache, previousUltraDataRow.Index, previousUltraGridRow)
    End Function

    Public Sub SelectRow()
        _ultraGridRow.Selected = True
        _ultraGridRow.Activated = True
    End Sub

    Public Function GetNextRow() As MyDataRow
        ' Returns Nothing on the last row, e.g. at Index 9 when Count is 10.
        If _ultraGridRow.Index = _ultraGridRow.ParentCollection.Count - 1 Then Return Nothing

        Dim previousUltraGridRow As UltraGridRow = _ultraGridRow.ParentCollection(_ultraGridRow.Index + 1)
        Dim previousUltraDataRow As UltraDataRow = previousUltraGridRow.ListObject

        Return New MyDataRow(_cache, previousUltraDataRow.Index, previousUltraGridRow)
    End Function

    Public Function GetRowIndex() As Integer
        ' Position within the grid's parent collection, kept separate from the data-source index
        ' used for cell lookups.
        Return _ultraGridRow.Index
    End Function


   
End Class
