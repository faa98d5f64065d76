Imports eyeshareDAL
Imports System.Data.SqlClient

''' <summary>
''' Serves pages of rows and a row count by building SQL text through string concatenation of the
''' table name, the filter clauses and the column list. All queries go through one shared SqlCommand
''' whose CommandText is overwritten on each call.
''' </summary>
Public Class DataRetriever
    Implements IDataPageRetriever

    Private TableName As String

    ''' <summary>
    ''' Created once in the constructor and bound to its own connection. RowCount and
    ''' SupplyPageOfData both reuse it.
    ''' </summary>
    Private command As SqlCommand
    Private ColumnsList As List(Of ColumnInfo)
    Private columnToSortBy As String
    Private SearchQuery As String
    Private InitialSearchQuery As String
    Private DefaultStatement As String
    Private CustomColumnsList As String = Nothing
    Private ThePrimaryColumnName As String

    Public ReadOnly Property GetColumInfoList() As List(Of ColumnInfo) Implements IDataPageRetriever.GetColumInfoList
        Get
            Return ColumnsList
        End Get
    End Property

    Public ReadOnly Property PrimaryColumnName() As String Implements IDataPageRetriever.PrimaryColumnName
        Get
            Return ThePrimaryColumnName
        End Get
    End Property

    Public Sub New(ByVal TableName As String, ByVal InitialSearchQuery As String, ByVal columnToSortBy As String, ByVal SearchQuery As String, ByVal ColumnsList As List(Of ColumnInfo), ByVal MyconnectionString As String, ByVal DefaultStatement As String, ByVal CustomColumnsList As String, ByVal ThePrimaryColumnName As String)
        ' The connection is opened only to create a command bound to it, then closed again.
        ' RowCount reopens command.Connection itself, while SqlDataAdapter.Fill opens and closes a
        ' closed connection on its own.
        Dim con As New SqlConnection(MyconnectionString)
        con.Open()
        command = con.CreateCommand()
        con.Close()
        Me.TableName = TableName
        Me.ColumnsList = ColumnsList
        Me.SearchQuery = SearchQuery
        Me.columnToSortBy = columnToSortBy
        Me.InitialSearchQuery = InitialSearchQuery
        Me.DefaultStatement = DefaultStatement
        ' Goes through the property, so a non-empty custom list later replaces the generated
        ' select list.
        Me.ManualColumnsComaSeparatedList = CustomColumnsList
        Me.ThePrimaryColumnName = ThePrimaryColumnName
    End Sub

    ''' <summary>
    ''' A value of -1 means not counted yet. After the first successful count the value is returned
    ''' as is, without querying again.
    ''' </summary>
    Private rowCountValue As Integer = -1
    Public ReadOnly Property RowCount() As Integer
        Get
            Try
                command.CommandText = ""
                If rowCountValue <> -1 Then
                    Return rowCountValue
                End If
                ' Covers the four combinations of the initial and search filters; when both are
                ' present they are parenthesised and ANDed. For example, "A=1" and "B=2" give
                ' "SELECT COUNT(*) FROM T Where (A=1) and (B=2)".
                If Not InitialSearchQuery = "" Then
                    If SearchQuery = "" Then
                        command.CommandText = "SELECT COUNT(*) FROM " & TableName & " Where " & InitialSearchQuery
                    Else
                        command.CommandText = "SELECT COUNT(*) FROM " & TableName & " Where (" & InitialSearchQuery & ") and (" & SearchQuery & ")"
                    End If
                Else
                    If SearchQuery = "" Then
                        command.CommandText = "SELECT COUNT(*) FROM " & TableName
                    Else
                        command.CommandText = "SELECT COUNT(*) FROM " & TableName & " Where (" & SearchQuery & ")"
                    End If
                End If
                command.Connection.Open()
                rowCountValue = CInt(command.ExecuteScalar())
                Return rowCountValue
            Catch
                Return 0
            Finally
                command.Connection.Close()
            End Try
        End Get
    End Property

    Private commaSeparatedListOfColumnNamesValue As String = Nothing
    Private _ManualColumnsComaSeparatedList As String = Nothing
    Public Property ManualColumnsComaSeparatedList() As String
        Get
            Return _ManualColumnsComaSeparatedList
        End Get
        Set(ByVal value As String)
            _ManualColumnsComaSeparatedList = value
        End Set
    End Property

    ''' <summary>
    ''' Picks the manual list when it is non-empty; otherwise it joins the column names with ", ",
    ''' so columns Id and Name give "Id, Name". The chosen text is stored in
    ''' commaSeparatedListOfColumnNamesValue and handed back directly on later reads.
    ''' </summary>
    Private ReadOnly Property CommaSeparatedListOfColumnNames() As String
        Get
            If commaSeparatedListOfColumnNamesValue IsNot Nothing Then
                Return commaSeparatedListOfColumnNamesValue
            End If

            If Not String.IsNullOrEmpty(ManualColumnsComaSeparatedList) Then
                commaSeparatedListOfColumnNamesValue = ManualColumnsComaSeparatedList
            Else
                Dim sb As New System.Text.StringBuilder()
                Dim isFirstElement As Boolean = True
                For Each columnItem As ColumnInfo In ColumnsList
                    If Not isFirstElement Then
                        sb.Append(", ")
                    End If
                    sb.Append(columnItem.ColumnItem.ColumnName)
                    isFirstElement = False
                Next
                commaSeparatedListOfColumnNamesValue = sb.ToString()
                Return commaSeparatedListOfColumnNamesValue
            End If
        End Get
    End Property

    Private columnsValue As DataColumnCollection

    ''' <summary>
    ''' Pages with TOP ... NOT IN. The inner query takes the keys of the first lowerPageBoundary
    ''' rows in sort order, and the outer query takes the next rowsPerPage rows whose key is not
    ''' among them. For example, boundary 100 and 50 rows gives rows 101-150; a boundary of 0 gives
    ''' TOP 0, so nothing is excluded.
    ''' </summary>
    Public Function SupplyPageOfData(ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable Implements IDataPageRetriever.SupplyPageOfData
        Dim adapter As New SqlDataAdapter()
        ' Appends the primary column as a secondary sort key so that the inner and outer ORDER BY
        ' rank ties the same way. It is dropped below when the sort column already contains the
        ' primary column name.
        Dim PrimaryTableName As String = " , " & PrimaryColumnName

        If String.IsNullOrEmpty(columnToSortBy) Then
            ' Writing the field makes the first column the sort column for this call and for all
            ' later ones.
            columnToSortBy = ColumnsList(0).ColumnItem.ColumnName
            If columnToSortBy.Contains(PrimaryColumnName) Then PrimaryTableName = ""
        ElseIf columnToSortBy.Contains(PrimaryColumnName) Then
            PrimaryTableName = ""
        End If

        Dim strSelectList As String = CommaSeparatedListOfColumnNames

        strSelectList = CommaSeparatedListOfColumnNames
        ' A non-empty DefaultStatement replaces the generated query entirely, so lowerPageBoundary
        ' and rowsPerPage have no effect and every call runs the same statement.
        If Not DefaultStatement = "" Then
            command.CommandText = DefaultStatement
        Else
            If Not InitialSearchQuery = "" Then
                If SearchQuery = "" Then
                    ' Only this branch passes the sort column through GetOrderByValue; the other
                    ' three use columnToSortBy as given.
                    command.CommandText = "Select Top " & rowsPerPage & " " & strSelectList & " From " & TableName & " WHERE (" & InitialSearchQuery & ") and " & PrimaryColumnName & " NOT IN (SELECT TOP " & lowerPageBoundary & " " & PrimaryColumnName & " From " & TableName & " WHERE (" & InitialSearchQuery & ") Order By " & GetOrderByValue(TableName, columnToSortBy) & PrimaryTableName & ") Order By " & GetOrderByValue(TableName, columnToSortBy) & PrimaryTableName
                Else
                    command.CommandText = "Select Top " & rowsPerPage & " " & strSelectList & " From " & TableName & " WHERE (" & InitialSearchQuery & ") and (" & SearchQuery & ") and " & PrimaryColumnName & " NOT IN (SELECT TOP " & lowerPageBoundary & " " & PrimaryColumnName & " From " & TableName & " WHERE (" & InitialSearchQuery & ") and (" & SearchQuery & ")  Order By " & columnToSortBy & PrimaryTableName & ") Order By " & columnToSortBy & PrimaryTableName
                End If
            Else
                If SearchQuery = "" Then
                    command.CommandText = "Select Top " & rowsPerPage & " " & strSelectList & " From " & TableName & " WHERE " & PrimaryColumnName & " NOT IN (SELECT TOP " & lowerPageBoundary & " " & PrimaryColumnName & " From " & TableName & " Order By " & columnToSortBy & PrimaryTableName & ") Order By " & columnToSortBy & PrimaryTableName
                Else
                    command.CommandText = "Select Top " & rowsPerPage & " " & strSelectList & " From " & TableName & " WHERE (" & SearchQuery & ") and " & PrimaryColumnName & " NOT IN (SELECT TOP " & lowerPageBoundary & " " & PrimaryColumnName & " From " & TableName & " WHERE (" & SearchQuery & ")  Order By " & columnToSortBy & PrimaryTableName & ") Order By " & columnToSortBy & PrimaryTableName
                End If

            End If
        End If

        adapter.SelectCommand = command
        Dim table As New DataTable()
        ' Makes locale-sensitive DataTable operations, such as sorting and comparing strings,
        ' independent of the machine's culture.
        table.Locale = System.Globalization.CultureInfo.InvariantCulture
        adapter.Fill(table)
        Return table
    End Function

    Public Function SelectCustomData(ByVal values As String) As DataTable Implements IDataPageRetriever.SelectCustomData
        ' Returns Nothing for any input.
        Dim t As DataTable = Nothing
        Return t
    End Function

    ''' <summary>
    ''' For a name containing "DESC", the last four characters are taken as that suffix. For
    ''' example, "Order DESC" becomes "TOrderInstanceID DESC" when TableName contains both "Order"
    ''' and "TOrder". Without DESC, "Order" becomes "TOrderInstanceID" only when TableName contains
    ''' that exact text. In every other case, and on any exception, colName comes back unchanged.
    ''' </summary>
    Private Function GetOrderByValue(ByVal TableName As String, ByVal colName As String) As String
        Try

            Dim strSQLSortByCommand As String = ""

            If colName.Contains("DESC") Then
                If TableName.Contains(colName.Substring(0, colName.Length - 4).Trim) AndAlso TableName.Contains("T" & colName.Substring(0, colName.Length - 4).Trim) Then
                    strSQLSortByCommand = "T" & colName.Substring(0, colName.Length - 4).Trim & "InstanceID DESC"
                Else
                    strSQLSortByCommand = colName
                End If
            Else
                If TableName.Contains("T" & colName.Trim & "InstanceID") Then
                    strSQLSortByCommand = "T" & colName.Trim & "InstanceID"
                Else
                    strSQLSortByCommand = colName
                End If
            End If

            Return strSQLSortByCommand

        Catch ex As Exception
            Return colName
        End Try
    End Function


End Class

''' <summary>
''' Draw filter that asks the grid only for the BeforeDrawFocus phase. Returning True there tells
''' the control the phase was handled, so its default focus rectangle is not drawn.
''' </summary>
Public Class NoFocusRectDrawFilter
    Implements Infragistics.Win.IUIElementDrawFilter

    Public Function DrawElement(ByVal drawPhase As Infragistics.Win.DrawPhase, ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Boolean Implements Infragistics.Win.IUIElementDrawFilter.DrawElement
        If drawPhase = Infragistics.Win.DrawPhase.BeforeDrawFocus Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetPhasesToFilter(ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Infragistics.Win.DrawPhase Implements Infragistics.Win.IUIElementDrawFilter.GetPhasesToFilter
        Return Infragistics.Win.DrawPhase.BeforeDrawFocus
    End Function
End Class
