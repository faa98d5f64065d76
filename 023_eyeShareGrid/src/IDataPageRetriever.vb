' Contract for a data source that fills the grid a page at a time or by custom selection, and also
' supplies column metadata and the primary column name.
Imports System.Data

Public Interface IDataPageRetriever
    Function SupplyPageOfData(ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable
    Function SelectCustomData(ByVal commaSeparatedValues As String) As DataTable
    ReadOnly Property GetColumInfoList As List(Of ColumnInfo)
    ReadOnly Property PrimaryColumnName As String
End Interface
