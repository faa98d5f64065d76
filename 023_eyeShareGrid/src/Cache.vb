Partial Public Class Cache

    ''' <summary>
    ''' Pairs one fetched page table with the inclusive range of row indices it covers. The range
    ''' comes from the owner's page-boundary math, so it is always a full page width, even when the
    ''' table holds fewer rows.
    ''' </summary>
    Structure DataPage
        Public table As System.Data.DataTable
        Private lowestIndexValue As Integer
        Private highestIndexValue As Integer
        Private owner As Cache

        Public Sub New(ByVal table As System.Data.DataTable, ByVal rowIndex As Integer, ByVal owner As Cache)
            owner = owner
            Me.table = table
            ' For example, with 50 rows per page and rowIndex 120, the lowest index is 100 and the
            ' highest is 149.
            lowestIndexValue = owner.MapToLowerBoundary(rowIndex)
            highestIndexValue = owner.MapToUpperBoundary(rowIndex)
        End Sub

        Public ReadOnly Property LowestIndex() As Integer
            Get
                Return lowestIndexValue
            End Get
        End Property

        Public ReadOnly Property HighestIndex() As Integer
            Get
                Return highestIndexValue
            End Get
        End Property
    End Structure


    ''' <summary>
    ''' Page size used as the divisor in the boundary math and in the Mod that finds a row inside a
    ''' page. It must be positive, because a zero value makes the integer division throw
    ''' DivideByZeroException.
    ''' </summary>
    Private _RowsPerPage As Integer
    ''' <summary>
    ''' Holds exactly two page slots, filled in the constructor. They are compared against each
    ''' other when one has to be chosen for reuse.
    ''' </summary>
    Private cachePages As DataPage()
    Private dataSupply As IDataPageRetriever

    Public Sub New(ByVal dataSupplier As IDataPageRetriever, ByVal rowsPerPage As Integer)
        dataSupply = dataSupplier
        _RowsPerPage = rowsPerPage
        ' Both slots are filled here, before any lookup, so IsRowCachedInPage can index
        ' cachePages(0) and cachePages(1) without null checks.
        LoadFirstTwoPages()
    End Sub

    ''' <summary>
    ''' Integer division drops the remainder, which gives the first index of the page. For example,
    ''' 120 \ 50 = 2, and 2 * 50 = 100.
    ''' </summary>
    Public Function MapToLowerBoundary(ByVal rowIndex As Integer) As Integer
        Return (rowIndex \ _RowsPerPage) * _RowsPerPage
    End Function

    Private Function MapToUpperBoundary(ByVal rowIndex As Integer) As Integer
        Return MapToLowerBoundary(rowIndex) + _RowsPerPage - 1
    End Function

    ''' <summary>
    ''' Checks slot 0 first, then slot 1. The row's position inside the page is rowIndex Mod
    ''' _RowsPerPage; for example, row 120 with 50 per page reads row 20 of the page that starts at
    ''' 100. An empty page table yields False, so the caller falls through to the fetch path.
    ''' </summary>
    Private Function IfPageCached_ThenSetElement(ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByRef element As Object) As Boolean

        If IsRowCachedInPage(0, rowIndex) Then
            If cachePages(0).table.Rows.Count > 0 AndAlso columnIndex > -1 AndAlso rowIndex > -1 Then
                element = cachePages(0).table.Rows(rowIndex Mod _RowsPerPage)(columnIndex)
                Return True
            Else
                Return False
            End If

        ElseIf IsRowCachedInPage(1, rowIndex) Then
            If cachePages(1).table.Rows.Count > 0 AndAlso columnIndex > -1 AndAlso rowIndex > -1 Then
                element = cachePages(1).table.Rows(rowIndex Mod _RowsPerPage)(columnIndex)
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Negative row or column indices return Nothing without touching the cache. Otherwise a cached
    ''' page answers directly, or the data is fetched and cached.
    ''' </summary>
    Public Function RetrieveElement(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Object
        Dim element As Object = Nothing
        If rowIndex < 0 OrElse columnIndex < 0 Then
            Return element
        End If
        If IfPageCached_ThenSetElement(rowIndex, columnIndex, element) Then
            Return element
        Else
            Return RetrieveData_CacheIt_ThenReturnElement(rowIndex, columnIndex)
        End If
    End Function

    ''' <summary>
    ''' Scans the supplier's column list in order and returns the position of the first ColumnName
    ''' equal to ColName, or -1 if none matches.
    ''' </summary>
    Public Function GetColumIndexByName(ByVal ColName As String) As Integer

        For i As Integer = 0 To dataSupply.GetColumInfoList.Count - 1
            Dim ci As ColumnInfo = dataSupply.GetColumInfoList.Item(i)
            If ci.ColumnItem.ColumnName = ColName Then
                Return i
            End If
        Next i
        Return -1
    End Function
    Private Sub LoadFirstTwoPages()
        ' Loads the pages that start at 0 and at _RowsPerPage, so rows 0 to 2*_RowsPerPage-1 are
        ' cached from the start.
        cachePages = New DataPage() {New DataPage(dataSupply.SupplyPageOfData(MapToLowerBoundary(0), _RowsPerPage), 0, Me), _
         New DataPage(dataSupply.SupplyPageOfData(MapToLowerBoundary(_RowsPerPage), _RowsPerPage), _RowsPerPage, Me)}
    End Sub

    ''' <summary>
    ''' Returns the slot whose page lies farther from rowIndex, judged by the highest index when the
    ''' row is past both pages and by the lowest index otherwise. For example, with pages 0-49 and
    ''' 50-99 and row 200, the distances are 151 and 101, so slot 0 is returned.
    ''' </summary>
    Private Function GetIndexToUnusedPage(ByVal rowIndex As Integer) As Integer
        If rowIndex > cachePages(0).HighestIndex AndAlso rowIndex > cachePages(1).HighestIndex Then

            Dim third As Integer = rowIndex - cachePages(0).HighestIndex
            Dim fourth As Integer = rowIndex - cachePages(1).HighestIndex

            If third < fourth Then
                Return 1
            Else
                Return 0
            End If
        Else
            Dim third As Integer = cachePages(0).LowestIndex - rowIndex
            Dim fourth As Integer = cachePages(1).LowestIndex - rowIndex

            If third < fourth Then
                Return 1
            Else
                Return 0
            End If
        End If
    End Function

    Private Function IsRowCachedInPage(ByVal pageNumber As Integer, ByVal rowIndex As Integer) As Boolean
        ' The range check is inclusive at both ends.
        Return If(rowIndex > cachePages(pageNumber).HighestIndex OrElse rowIndex < cachePages(pageNumber).LowestIndex, False, True)
    End Function

End Class
