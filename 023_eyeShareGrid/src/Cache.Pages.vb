Partial Public Class Cache

    ''' <summary>
    ''' Fetches the page that holds the row, puts it in place of the cached page furthest from it, and
    ''' returns the element (Nothing past the last row).
    ''' </summary>
    Private Function RetrieveData_CacheIt_ThenReturnElement(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Object
        Dim table As DataTable = dataSupply.SupplyPageOfData(MapToLowerBoundary(rowIndex), _RowsPerPage)
        cachePages(GetIndexToUnusedPage(rowIndex)) = New DataPage(table, rowIndex, Me)
        If table.Rows.Count > rowIndex Mod _RowsPerPage Then
            Return table.Rows(rowIndex Mod _RowsPerPage)(columnIndex)
        End If
        Return Nothing
    End Function

End Class
