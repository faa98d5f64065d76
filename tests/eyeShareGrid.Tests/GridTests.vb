Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Windows.Forms
Imports eyeShareDAL
Imports eyeShareGrid
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' A Grid over the Parameters table of the SQL Server stand-in that test.sh starts (stubs/SqlServer),
' set up like the console's Tags screen: ordered by CreateIncident, with the order and copy panels.
Public Class ParametersGrid
    Inherits Grid

    ' The stand-in's port is 1433 unless SQLSTUB_PORT (read by its start.sh too) says otherwise.
    Public Shared ReadOnly Connection As String = "Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("SQLSTUB_PORT"), "1433") & ";Initial Catalog=eyeShare;User ID=sa;Password=sa"
    Public Shared Prefix As String

    Public Overrides ReadOnly Property ColumnsInfoList As List(Of ColumnInfo)
        Get
            Return New List(Of ColumnInfo) From {
                SetColumn("pnumber", "Number", GetType(Integer), 0, 0, False, False, False, True),
                SetColumn("CreateIncident", "Order", GetType(Integer), 50, 50, False, False, False, True),
                SetColumn("Name", "Name", GetType(String), 100, Integer.MaxValue, True, False, False, True),
                SetColumn("Description", "Description", GetType(String), 100, 300, True, False, False, True)}
        End Get
    End Property
    Public Overrides ReadOnly Property DashboardDataType As Type
        Get
            Return GetType(Parameter)
        End Get
    End Property
    Public Overrides ReadOnly Property TableName As String
        Get
            Return "Parameters"
        End Get
    End Property
    Public Overrides ReadOnly Property GridName As String
        Get
            Return "Tags"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryColumnName As String
        Get
            Return "pnumber"
        End Get
    End Property
    Public Overrides ReadOnly Property MyConnectionString As String
        Get
            Return Connection
        End Get
    End Property
    Protected Overrides ReadOnly Property InitialSearchQuery As String
        Get
            Return "Name Like '" & Prefix & "%'"
        End Get
    End Property
    Protected Overrides ReadOnly Property CacheRowsCount As Integer
        Get
            Return 3
        End Get
    End Property
    Public Overrides ReadOnly Property ColumnToSortBy As String
        Get
            Dim sortBy = MyBase.ColumnToSortBy
            Return If(sortBy = "", "CreateIncident", sortBy)
        End Get
    End Property
    Protected Overrides ReadOnly Property ColumnToOrderBy As String
        Get
            Return "CreateIncident"
        End Get
    End Property
    Protected Overrides ReadOnly Property Name_ColumnName As String
        Get
            Return "Name"
        End Get
    End Property
    Protected Overrides ReadOnly Property TopPanels As List(Of IPanelClickedButton)
        Get
            Dim panels = MyBase.TopPanels
            panels.Add(New GridColumnOrderPanel(Me))
            panels.Add(New GridCopyPanel(Me))
            Return panels
        End Get
    End Property
    Public Overrides Function CheckColumn(ByVal ColumnNumber As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Return ColumnData
    End Function

    Public Function Value(ByVal row As Integer, ByVal column As String) As Object
        Return GetCellValue(row, column)
    End Function
    Public ReadOnly Property Names As String()
        Get
            Return Enumerable.Range(0, TotalRowsCount()).Select(Function(i) CStr(GetCellValue(i, "Name")).Substring(Prefix.Length)).ToArray()
        End Get
    End Property
    Public ReadOnly Property UltraGrid As UltraGrid
        Get
            Return CType(Controls.Find("UltraGrid1", True)(0), UltraGrid)
        End Get
    End Property
    Public Sub Click(ByVal button As String)
        CType(Controls.Find(button, True)(0), Button).PerformClick()
    End Sub
    Public Sub RestoreDefaultSorting()
        ClearSorting()
    End Sub
    Public Function Layout() As String
        Return SetSettings()
    End Function
    Public Sub LoadLayout(ByVal saved As String)
        GetSettings(Convert.FromBase64String(saved))
    End Sub
End Class

Public Class GridTests
    Implements IDisposable

    ReadOnly form As Form
    ReadOnly grid As ParametersGrid

    ' Seven rows: CreateIncident 1..7 named g..a, so the order and the name order are opposite; the names' prefix
    ' is of digits, so that a search for a description ("d5") can't match it.
    Public Sub New()
        ParametersGrid.Prefix = "gt" & New Random().Next(100000000).ToString("D8") & "_"
        Using con As New SqlConnection(ParametersGrid.Connection)
            con.Open()
            For i As Integer = 1 To 7
                Using cmd As New SqlCommand("INSERT INTO Parameters (Name, Description, CreateIncident) VALUES (@n, @d, @o)", con)
                    cmd.Parameters.AddWithValue("@n", ParametersGrid.Prefix & ChrW(AscW("h"c) - i))
                    cmd.Parameters.AddWithValue("@d", "d" & i)
                    cmd.Parameters.AddWithValue("@o", i)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        form = New Form
        grid = New ParametersGrid With {.Dock = DockStyle.Fill}
        form.Controls.Add(grid)
        form.Show()
        grid.ReloadData()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Using con As New SqlConnection(ParametersGrid.Connection)
            con.Open()
            Using cmd As New SqlCommand("DELETE FROM Parameters WHERE Name LIKE @p", con)
                cmd.Parameters.AddWithValue("@p", ParametersGrid.Prefix & "%")
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ShowsTheFirstPageAndTheNextInOrder()
        Assert.Equal(7, grid.UltraGrid.Rows.Count)
        ' Pages hold three rows: rows 3-5 come from the second page, row 6 from a third that replaces the first.
        Assert.Equal({1, 2, 3, 4, 5, 6, 7}, Enumerable.Range(0, 7).Select(Function(i) CInt(grid.Value(i, "CreateIncident"))).ToArray())
        Assert.Equal({"g", "f", "e", "d", "c", "b", "a"}, grid.Names)
        ' The grid's own cells come through CellDataRequested from the same cache.
        Assert.Equal(grid.Value(4, "Name"), grid.UltraGrid.Rows(4).Cells("Name").Value)
        Assert.Equal(grid.Value(0, "Name"), grid.UltraGrid.Rows(0).Cells("Name").Value)
    End Sub

    <Fact>
    Public Sub SearchesTheSearchableColumns()
        grid.ReloadData("d5")
        Assert.Equal({"c"}, grid.Names)
        grid.ReloadData("nothing like this")
        Assert.Equal(0, grid.UltraGrid.Rows.Count)
        Assert.Empty(grid.Names)
        grid.ReloadData("")
        Assert.Equal(7, grid.UltraGrid.Rows.Count)
    End Sub

    <Fact>
    Public Sub SortsByAColumnInTheDatabase()
        Dim band = grid.UltraGrid.DisplayLayout.Bands(0)
        band.SortedColumns.Add("Name", False)
        Assert.Equal({"a", "b", "c", "d", "e", "f", "g"}, grid.Names)
        Assert.Equal(SortIndicator.Ascending, band.Columns("Name").SortIndicator)
        band.SortedColumns.Add("Name", True)
        Assert.Equal({"g", "f", "e", "d", "c", "b", "a"}, grid.Names)
        Assert.Equal(7, CInt(grid.Value(6, "CreateIncident")))
        band.SortedColumns.Add("Name", False)
        grid.RestoreDefaultSorting()
        Assert.Equal({"g", "f", "e", "d", "c", "b", "a"}, grid.Names)
    End Sub

    <Fact>
    Public Sub CopiesTheSelectedRow()
        grid.UltraGrid.Rows(1).Selected = True
        grid.Click("CopyBtn")
        Assert.Equal(8, grid.UltraGrid.Rows.Count)
        Dim copy = grid.Names.Single(Function(n) n.StartsWith("f") AndAlso n <> "f")
        Assert.Contains("Copy", copy)
        Dim row = Array.IndexOf(grid.Names, copy)
        Assert.Equal(2, CInt(grid.Value(row, "CreateIncident")))
        Assert.Equal("d2", grid.Value(row, "Description"))
    End Sub

    <Fact>
    Public Sub MovesTheSelectedRowUp()
        grid.UltraGrid.Rows(2).Selected = True
        grid.Click("UPBtn")
        Assert.Equal({"g", "e", "f", "d", "c", "b", "a"}, grid.Names)
        ' The selection follows the row to its new place.
        Assert.True(grid.UltraGrid.Rows(1).Selected)
        Assert.False(grid.UltraGrid.Rows(2).Selected)
    End Sub

    <Fact>
    Public Sub OrderButtonsFollowTheSelection()
        Dim up = CType(grid.Controls.Find("UPBtn", True)(0), Button)
        Dim down = CType(grid.Controls.Find("DownBtn", True)(0), Button)
        grid.UltraGrid.Rows(0).Selected = True
        Assert.False(up.Enabled)
        Assert.True(down.Enabled)
        grid.UltraGrid.Selected.Rows.Clear()
        grid.UltraGrid.Rows(6).Selected = True
        Assert.True(up.Enabled)
        Assert.False(down.Enabled)
        grid.UltraGrid.Rows(5).Selected = True
        Assert.False(up.Enabled)
        Assert.False(down.Enabled)
    End Sub

    <Fact>
    Public Sub TheLogMonthsStartAtTheEarliestLog()
        Using con As New SqlConnection(ParametersGrid.Connection)
            con.Open()
            Using cmd As New SqlCommand("INSERT INTO TBL_EventLog (EventNumber, [Date]) VALUES (@p1, GETDATE()); INSERT INTO TBL_EventLog (EventNumber, [Date]) VALUES (@p2, '2001-03-04')", con)
                cmd.Parameters.AddWithValue("@p1", ParametersGrid.Prefix & "1")
                cmd.Parameters.AddWithValue("@p2", ParametersGrid.Prefix & "2")
                cmd.ExecuteNonQuery()
                Try
                    Dim months = CType(New GridLogViewPanel(grid).Controls.Find("DateSelectCb", True)(0), Infragistics.Win.UltraWinEditors.UltraComboEditor).Items
                    Assert.Equal("3/2001", months(0).DataValue)
                Finally
                    cmd.CommandText = "DELETE FROM TBL_EventLog WHERE EventNumber IN (@p1, @p2)"
                    cmd.ExecuteNonQuery()
                End Try
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SavesAndLoadsTheLayout()
        Dim column = grid.UltraGrid.DisplayLayout.Bands(0).Columns("Description")
        column.Width = 123
        Dim saved = grid.Layout()
        column.Width = 200
        column.Hidden = True
        grid.LoadLayout(saved)
        Assert.Equal(123, column.Width)
        Assert.False(column.Hidden)
        Assert.True(grid.UltraGrid.DisplayLayout.Bands(0).Columns("pnumber").Hidden)
    End Sub
End Class
