' Base grid control that shows rows of one database table or view through an Infragistics
' UltraGrid bound to an UltraDataSource in on-demand mode. It adds search, server-side sorting,
' filter dropdowns, context menus, reordering, copying and saved layouts. Derived classes supply
' the table, columns, connection string, primary key and CheckColumn, and override the empty
' Handle* methods to act on rows. DataLoad sets only the row count and a fresh Cache;
' CellDataRequested then pulls each cell from that Cache, and _memoryCacheLock guards every read
' and swap of it. Search text, header clicks, panel buttons and move or copy actions all end in
' DataLoad or ReloadData, and ReloadData also raises SelectionChanged for listeners.
Imports System.IO
Imports System.Threading
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports eyeShareDAL
Imports System.Reflection

Public MustInherit Class Grid
    Implements IGridEventsNotifier

    Public Event SelectionChanged As IGridEventsNotifier.SelectionChangedEventHandler Implements IGridEventsNotifier.SelectionChanged
    ''' <summary>
    ''' Guards memoryCache: DataLoad replaces it while CellDataRequested, GetCellValue and
    ''' SetCellValue read or write under the same lock.
    ''' </summary>
    Dim _memoryCacheLock As New Object
    ''' <summary>
    ''' Built anew by each DataLoad from a DataRetriever; it is the only source of the cell values
    ''' the grid shows.
    ''' </summary>
    Dim memoryCache As Cache
    ''' <summary>
    ''' Column that absorbs leftover width in DoColStrech. InitControl picks the last column whose
    ''' MaxWidth is Integer.MaxValue, or the last column when none has that width.
    ''' </summary>
    Dim _colToStrech As UltraGridColumn = Nothing
    ''' <summary>
    ''' Extra condition ANDed to every search in DataLoad. For LogsView grids it is set to a month's
    ''' date range, by InitControl and by month buttons in PanelButtonClicked.
    ''' </summary>
    Protected CompleteSearchPhrase As String

    ''' <summary>
    ''' One entry per grid column, in column order. InitControl adds band columns in this order, so
    ''' a column's Index is also its position here, and later code relies on that to fetch its
    ''' ColumnInfo.
    ''' </summary>
    Public MustOverride ReadOnly Property ColumnsInfoList As List(Of ColumnInfo)

    ''' <summary>
    ''' InitControl and TopPanels call overridable and MustOverride members before the derived
    ''' class's field initializers and constructor body have run. Overrides such as ColumnsInfoList,
    ''' GridName and MyConnectionString must therefore return their values without depending on
    ''' derived instance state set up there.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        For Each item As IPanelClickedButton In TopPanels
            AddHandler item.ButtonClicked, AddressOf PanelButtonClicked
            Me.TopPanelsContainer.Controls.Add(item)
        Next
        ' tmrMain is a System.Timers.Timer; InitControl sets its SynchronizingObject to this
        ' control, so Elapsed and HandelRefresh run on the UI thread.
        AddHandler tmrMain.Elapsed, AddressOf tmrMain_Elapsed
        ' Runs after InitializeComponent because it configures the designer-created grid, data
        ' source and search box.
        InitControl()
    End Sub

    Public MustOverride ReadOnly Property DashboardDataType As Type

    ''' <summary>
    ''' Panels placed above the grid; derived grids may return more or other panels, and the
    ''' constructor wires each one.
    ''' </summary>
    Protected Overridable ReadOnly Property TopPanels() As List(Of IPanelClickedButton)
        Get
            Dim lst As New List(Of IPanelClickedButton)
            lst.Add(New DefaultGridTopPanel(Me))
            Return lst
        End Get
    End Property

    ''' <summary>
    ''' Reloads with the given search text, then raises SelectionChanged with the current selection
    ''' and the new row count so listeners can update.
    ''' </summary>
    Public Sub ReloadData(Optional ByVal SearchPhrase As String = "")
        DataLoad(SearchPhrase)
        RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(GetSelectedRowsData(), UltraGrid1.Rows.Count))
    End Sub

    Protected Function TotalRowsCount() As Integer
        Return UltraGrid1.Rows.Count
    End Function

    Property DoAutomaticRefresh() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' Setting True starts tmrMain, which refreshes the displayed cells every
            ' RefreshInterval milliseconds; setting False stops it.
            tmrMain.Enabled = value
        End Set
    End Property
    Public ReadOnly Property SearchText() As String
        Get
            Return SearchTxt.Text
        End Get
    End Property
    ''' <summary>
    ''' Time zone used by PanelButtonClicked to turn the month boundaries picked on a LogsView panel
    ''' into UTC.
    ''' </summary>
    Protected Overridable ReadOnly Property LoggedUserTimeZone As TimeZoneInfo
        Get
            Return TimeZoneInfo.Local
        End Get
    End Property
    ''' <summary>
    ''' Default row height in pixels, applied in InitControl.
    ''' </summary>
    Protected Overridable ReadOnly Property SetRowSize() As Integer
        Get
            Return 26
        End Get
    End Property
    Protected Overridable ReadOnly Property SetFontSize() As Double
        Get
            Return 9.5
        End Get
    End Property
    ''' <summary>
    ''' Interval of tmrMain in milliseconds, 1000 by default.
    ''' </summary>
    Protected Overridable ReadOnly Property RefreshInterval() As Integer
        Get
            Return 1000
        End Get
    End Property
    Public MustOverride ReadOnly Property TableName() As String
    ''' <summary>
    ''' Passed to DataRetriever together with InitialSearchQuery and CustomColumnsList; an empty
    ''' string or Nothing means the base class adds nothing.
    ''' </summary>
    Protected Overridable ReadOnly Property DefaultStatement() As String
        Get
            Return ""
        End Get
    End Property
    Public MustOverride ReadOnly Property GridName() As String
    Protected Overridable ReadOnly Property CustomColumnsList() As String
        Get
            Return Nothing
        End Get
    End Property
    Protected Overridable ReadOnly Property InitialSearchQuery() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Passed to the Cache constructor in DataLoad.
    ''' </summary>
    Protected Overridable ReadOnly Property CacheRowsCount() As Integer
        Get
            Return 30
        End Get
    End Property
    Protected Overridable ReadOnly Property ShowTitle() As Boolean
        Get
            Return True
        End Get
    End Property
    Protected Overridable ReadOnly Property QueryOrderDirection2() As String
        Get
            Return ""
        End Get
    End Property
    Public MustOverride ReadOnly Property PrimaryColumnName() As String
    Public MustOverride ReadOnly Property MyConnectionString() As String
    Protected Overridable ReadOnly Property GetDragData() As IDragData
        Get
            Return Nothing
        End Get
    End Property
    Public Overridable ReadOnly Property SingleRowMenuItems() As List(Of ToolStripItem)
        Get
            Return GetSingleRowSelected()
        End Get
    End Property
    Public Overridable ReadOnly Property MultiRowMenuItems() As List(Of ToolStripItem)
        Get
            Return GetMultiRowSelected()
        End Get
    End Property
    Public Overridable ReadOnly Property EmptyRowMenuItems() As List(Of ToolStripItem)
        Get
            Return GetEmptyRowSelected()
        End Get
    End Property

    ''' <summary>
    ''' Name of the entity property whose values SwitchRows swaps to move a record up or down.
    ''' </summary>
    Protected Overridable ReadOnly Property ColumnToOrderBy() As String
        Get
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Passed to CopyAndInsertObject in HandleCopy together with the " Copy " text.
    ''' </summary>
    Protected Overridable ReadOnly Property Name_ColumnName() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Current ORDER BY text, built by UltraGrid1_BeforeSortChange and passed to DataRetriever. It
    ''' stays empty until a header is clicked or ColumnToSortBy supplies a value.
    ''' </summary>
    Private _columnToSortBy As String = ""
    Public Overridable ReadOnly Property ColumnToSortBy() As String
        Get
            Return _columnToSortBy
        End Get
    End Property
    ''' <summary>
    ''' Called for every cell request with the column index, the raw cached value and the row index.
    ''' Its return value is what the grid shows, so a derived grid can turn codes into text or
    ''' bitmaps.
    ''' </summary>
    Public MustOverride Function CheckColumn(ByVal ColumnNumber As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
    ''' <summary>
    ''' A System.Timers.Timer, not a Forms timer; the SynchronizingObject set in InitControl
    ''' marshals Elapsed to the UI thread.
    ''' </summary>
    Public tmrMain As System.Timers.Timer = New System.Timers.Timer

    ''' <summary>
    ''' Sets up the grid once from the derived class's properties: data source columns, appearance,
    ''' per-column rules, the stretch column and, for LogsView, an initial date filter.
    ''' </summary>
    Private Sub InitControl()
        ' DashboardDataProvider holds one shared connection string, so each new grid sets it to
        ' its own.
        DashboardDataProvider.ConnectionString = MyConnectionString
        If Not ShowTitle Then
            GridTitle.Visible = False
        End If

        tmrMain.Interval = RefreshInterval
        tmrMain.SynchronizingObject = Me
        UltraLabel1.Text = " " & GridName
        ' The right-hand editor button clears the search; it stays disabled and transparent until
        ' text is typed.
        SearchTxt.ButtonsRight(0).Enabled = False
        SearchTxt.ButtonsRight(0).Appearance.BackColor = Color.Transparent
        SearchTxt.ButtonsRight(0).Appearance.BorderColor = Color.Transparent
        UltraGrid1.DrawFilter = New NoFocusRectDrawFilter
        ' Clicking any cell selects the whole row.
        UltraGrid1.DisplayLayout.Override.CellClickAction = CellClickAction.RowSelect
        UltraGrid1.Dock = DockStyle.Fill
        UltraDataSource1.Band.Columns.Clear()
        UltraGrid1.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True
        UltraGrid1.DisplayLayout.Override.AllowColMoving = AllowColMoving.NotAllowed
        UltraGrid1.DisplayLayout.Override.AllowColSwapping = AllowColSwapping.NotAllowed
        ' Header clicks do not sort locally. They only fire BeforeSortChange, which rebuilds the
        ' ORDER BY and reloads from the database.
        UltraGrid1.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti
        UltraGrid1.DisplayLayout.ScrollStyle = ScrollStyle.Default

        UltraGrid1.DisplayLayout.GroupByBox.Hidden = True
        UltraGrid1.DisplayLayout.Override.RowAppearance.BackColor = Color.Transparent
        UltraGrid1.DisplayLayout.Appearance.FontData.SizeInPoints = SetFontSize


        UltraGrid1.DisplayLayout.Override.SelectedAppearancesEnabled = DefaultableBoolean.False
        UltraGrid1.DisplayLayout.Override.ActiveAppearancesEnabled = DefaultableBoolean.False

        UltraGrid1.DisplayLayout.Appearance.BackColor = Color.White
        UltraGrid1.DisplayLayout.AutoFitStyle = AutoFitStyle.None

        ' Data source columns are added in ColumnsInfoList order, which is what makes col.Index
        ' below match the list.
        For Each item As ColumnInfo In ColumnsInfoList
            UltraDataSource1.Band.Columns.Add(item.ColumnItem.ColumnName, item.ColumnItem.DataType)
        Next
        UltraGrid1.DisplayLayout.LoadStyle = LoadStyle.PreloadRows
        UltraGrid1.DataSource = UltraDataSource1

        UltraGrid1.DisplayLayout.Override.RowSizing = RowSizing.Free
        UltraGrid1.DisplayLayout.Override.DefaultRowHeight = SetRowSize
        UltraGrid1.DisplayLayout.Override.RowAppearance.TextVAlign = VAlign.Middle
        UltraGrid1.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        UltraGrid1.DisplayLayout.ScrollBounds = ScrollBounds.ScrollToFill
        Dim colIndex As Integer
        Dim col As UltraGridColumn
        Dim c As ColumnInfo
        ' Columns are matched to their ColumnInfo by index. The Tag set here is read back by the
        ' sort, filter and dropdown handlers, and GetSettings sets it again after loading a saved
        ' layout.
        For Each col In UltraGrid1.DisplayLayout.Bands(0).Columns
            colIndex = col.Index

            c = Me.ColumnsInfoList(colIndex)

            col.Tag = c

            ' Bitmap columns sort and filter by picture, using ImageComparer and only the Equals
            ' or NotEquals operators.
            If c.ColumnItem.DataType.Equals(GetType(Bitmap)) Then
                col.SortComparer = New ImageComparer
                col.FilterOperatorDropDownItems = FilterOperatorDropDownItems.Equals Or FilterOperatorDropDownItems.NotEquals
                col.CellAppearance.ImageHAlign = HAlign.Center
            End If
            If c.ColumnItem.ColumnName = "Assignment" Then
                col.Style = ColumnStyle.LongText
            End If
            col.Header.Caption = c.ColumnItem.Caption
            col.Header.Appearance.ThemedElementAlpha = Alpha.Transparent    '+++Temp migrate 2009v1
            col.Header.Appearance.BackColor = Color.Silver
            col.Header.Appearance.BackColor2 = Color.DimGray
            col.Header.Appearance.BackGradientStyle = GradientStyle.Horizontal

            ' A MaxWidth of 0 means the column exists in the data but is hidden.
            If c.MaxWidth = 0 Then
                col.Hidden = True
                col.MinWidth = 0
                col.Width = 0
            Else
                col.MaxWidth = c.MaxWidth
                col.MinWidth = c.MinWidth
            End If

            ' Sorting itself is blocked in BeforeSortChange; here only group-by is turned off.
            If Not c.Sortable Then
                col.AllowGroupBy = DefaultableBoolean.False
            End If
            If Not c.Filter Then
                col.AllowRowFiltering = DefaultableBoolean.False
            End If
            ' Integer.MaxValue marks the column that fills spare width; if several columns have
            ' it, the last one wins.
            If c.MaxWidth = Integer.MaxValue Then
                _colToStrech = col
            End If

            col.Header.Appearance.TextHAlign = HAlign.Center
            col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
            col.Header.Appearance.FontData.SizeInPoints = 9.25
        Next

        If _colToStrech Is Nothing Then
            _colToStrech = UltraGrid1.DisplayLayout.Bands(0).Columns.All.Last
        End If
        UltraGrid1.DisplayLayout.Override.AllowColSizing = AllowColSizing.Free

        ' LogsView grids open filtered to the current UTC month. date2 is the first day at
        ' 00:00:00 and date1 the last day at 23:59:59, so in a 30-day month the filter spans day 1
        ' to day 30. Unlike the month buttons, no time zone conversion is applied here.
        If DashboardDataType Is GetType(LogsView) Then
            Dim date2 As DateTime = New DateTime(DateTime.UtcNow.Year, DateTime.UtcNow.Month, 1, 0, 0, 0)
            Dim date1 As DateTime = New DateTime(DateTime.UtcNow.Year, DateTime.UtcNow.Month, DateTime.DaysInMonth(DateTime.UtcNow.Year, DateTime.UtcNow.Month), 23, 59, 59)
            Dim Datefrom As String = date2.Year.ToString + "/" + date2.Month.ToString + "/" + date2.Day.ToString + " " + "00:00:00"
            Dim DateTo As String = date1.Year.ToString + "/" + date1.Month.ToString + "/" + date1.Day.ToString + " " + "23:59:59"
            CompleteSearchPhrase = "  Date >= '" + Datefrom + "' and Date <= '" + DateTo + "'"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the query and the cache. It builds a LIKE clause over every Searchable column and
    ''' combines it with CompleteSearchPhrase. A DataRetriever then gives the row count and a new
    ''' Cache, and the grid requests cells lazily afterwards.
    ''' </summary>
    Private Sub DataLoad(Optional ByVal SearchPhrase As String = "")
        Dim searchStr As String = ""
        Dim cinfo As ColumnInfo
        If (SearchPhrase <> "") Then
            ' Single quotes are doubled so the phrase stays inside the quoted LIKE literal.
            SearchPhrase = SearchPhrase.Replace("'", "''")
            searchStr = ""
            For Each cinfo In ColumnsInfoList
                If cinfo.Searchable Then
                    searchStr &= " " & cinfo.ColumnItem.ColumnName & " Like '%" & SearchPhrase & "%' or "
                End If
            Next

            ' Drops the leading space and the trailing " or ". With one Searchable column Name and
            ' the phrase ab, " Name Like '%ab%' or " becomes "Name Like '%ab%'".
            searchStr = searchStr.Substring(1, Len(searchStr) - 5)
        End If

        ' With both a search and CompleteSearchPhrase, the result is "( search ) AND (phrase)".
        ' With only CompleteSearchPhrase, that phrase is used alone; with neither, searchStr stays
        ' empty.
        If CompleteSearchPhrase <> "" AndAlso Not String.IsNullOrEmpty(searchStr) Then
            searchStr = " ( " & searchStr & " ) " & String.Format("AND ({0})", CompleteSearchPhrase)
        ElseIf CompleteSearchPhrase <> "" Then
            searchStr = CompleteSearchPhrase
        End If

        Try
            UltraGrid1.BeginUpdate()
            ' Lets a derived ColumnToSortBy supply the first sort; once a header sort has set the
            ' field, that value is kept.
            If String.IsNullOrEmpty(_columnToSortBy) Then
                _columnToSortBy = ColumnToSortBy
            End If

            Dim rd As New DataRetriever(TableName, InitialSearchQuery, _columnToSortBy, searchStr, ColumnsInfoList, MyConnectionString, DefaultStatement, CustomColumnsList, PrimaryColumnName)
            ' Row count and cache change together under the lock, so a cell request never sees the
            ' new count with the old cache.
            SyncLock _memoryCacheLock
                UltraDataSource1.Rows.SetCount(rd.RowCount)
                memoryCache = New Cache(rd, CacheRowsCount)
            End SyncLock
        Catch
            ' Any failure while building the retriever leaves an empty grid instead of raising an
            ' exception.
            UltraDataSource1.Rows.SetCount(0)
        Finally
            ' Matches BeginUpdate on every path so painting resumes.
            UltraGrid1.EndUpdate(True)
        End Try
    End Sub

    'Handles clear SearchTxt text button. 
    Public Sub ClearBtn(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchTxt.EditorButtonClick
        SearchTxt.Text = ""
        DataLoad("")
        UltraGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Fills the filter dropdown with distinct values taken from the grid rows: the Tag text of
    ''' bitmaps for image columns, and ToString text for string columns. Columns with FilterValues
    ''' False get the event marked handled with nothing added. Any error is swallowed, leaving the
    ''' dropdown as it stands.
    ''' </summary>
    Private Sub UltraGrid1_BeforeRowFilterDropDownPopulate(ByVal sender As Object, ByVal e As BeforeRowFilterDropDownPopulateEventArgs) Handles UltraGrid1.BeforeRowFilterDropDownPopulate
        Try
            Dim colInfo As ColumnInfo = e.Column.Tag

            If colInfo.FilterValues = False Then
                e.Handled = True
                Exit Sub
            End If


            If colInfo.ColumnItem.DataType.Equals(GetType(Bitmap)) Then
                ' Bitmap values are deduplicated twice, once as objects and again by Tag text,
                ' since different bitmaps may carry the same Tag.
                Dim imageList As ValueListItem() = _
                UltraGrid1.Rows.Select(Function(row) row.Cells(e.Column.Index).Value).Distinct.Cast(Of Bitmap).Select(Function(pic) pic.Tag.ToString).Distinct.Select(Function(myString) New ValueListItem(myString, myString)).ToArray

                e.ValueList.ValueListItems.AddRange(imageList)
                e.Handled = True
            ElseIf colInfo.ColumnItem.DataType.Equals(GetType(String)) Then
                Dim imageList As ValueListItem() = _
                UltraGrid1.Rows.Select(Function(row) row.Cells(e.Column.Index).Value).Distinct.Select(Function(tempstring) tempstring.ToString).Distinct.Select(Function(myString) New ValueListItem(myString, myString)).ToArray

                e.ValueList.ValueListItems.AddRange(imageList)
                e.Handled = True
            End If

        Catch

        End Try
    End Sub

    Private Sub UltraGrid1_AfterRowFilterDropDownPopulate(ByVal sender As Object, ByVal e As AfterRowFilterChangedEventArgs) Handles UltraGrid1.AfterRowFilterChanged
        'fix the filter operation when change from number to text 
        If e.Column.DataType.Equals(GetType(Bitmap)) Then
            ' Conditions are copied to a list first because the collection is cleared before the
            ' new conditions are added.
            Dim filterList As New List(Of FilterCondition)
            For Each item As FilterCondition In e.NewColumnFilter.FilterConditions
                Dim fc As New BitmapFilterCondition
                fc.CompareValue = item.CompareValue
                fc.ComparisionOperator = item.ComparisionOperator
                filterList.Add(fc)
            Next
            e.NewColumnFilter.FilterConditions.Clear()
            For Each item As FilterCondition In filterList
                e.NewColumnFilter.FilterConditions.Add(item)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Turns the sort the grid requests into an ORDER BY string and reloads; a non-sortable column
    ''' anywhere in the sort cancels the whole change.
    ''' </summary>
    Private Sub UltraGrid1_BeforeSortChange(ByVal sender As Object, _
      ByVal e As BeforeSortChangeEventArgs) Handles UltraGrid1.BeforeSortChange

        Dim sortList As String = ""

        For Each col As UltraGridColumn In e.SortedColumns
            Dim colInfo As ColumnInfo = col.Tag
            If Not colInfo.Sortable Then
                e.Cancel = True
                Exit Sub
            End If
            Dim order As String = IIf(col.SortIndicator = SortIndicator.Descending, "DESC", "")
            ' Each column appends " key order,". Name descending then Id ascending gives " Name
            ' DESC, Id ,", which becomes " Name DESC, Id " once the trailing comma is trimmed.
            sortList = String.Format("{0} {1} {2},", sortList, col.Key, order)
        Next

        sortList = sortList.TrimEnd(",".ToCharArray)
        ' Reloads only when the text differs from ColumnToSortBy, which by default returns the
        ' current field.
        If sortList <> ColumnToSortBy Then
            _columnToSortBy = sortList
            ReloadData()
        End If
    End Sub

    Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
        MyBase.OnScroll(se)
    End Sub
    ''' <summary>
    ''' Supplies one cell on demand from memoryCache. CacheData False makes the data source ask
    ''' again each time, so refreshes and new caches show current values.
    ''' </summary>
    Private Sub UltraDataSource1_CellDataRequested(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinDataSource.CellDataRequestedEventArgs) Handles UltraDataSource1.CellDataRequested
        Try
            Dim columnName As Object
            e.CacheData = False

            Try
                SyncLock _memoryCacheLock

                    ' An index below zero means there is no real row, so nothing is returned.
                    If e.Row.Index < 0 Then
                        Exit Sub ' Empty grid 
                    End If

                    columnName = memoryCache.RetrieveElement(e.Row.Index, e.Column.Index)
                End SyncLock
            Catch
                ' If the cache read throws, columnName stays Nothing and CheckColumn is still
                ' called with it.
                Console.WriteLine("Error")
            End Try


            ' The primary key value is also stored in the data source row, so it can be read back
            ' by column name without the cache.
            If e.Column.Key.Equals(PrimaryColumnName) Then
                e.Row.SetCellValue(e.Column, columnName)
            End If

            ' The derived grid decides the displayed value.
            e.Data = CheckColumn(e.Column.Index, columnName, e.Row.Index)

        Catch
            Console.WriteLine("SDf")
        End Try
    End Sub

    Private Function GetDataSourceRowIndexByPrimaryKey(ByVal pkValue As Object) As UltraWinDataSource.UltraDataRow
        SyncLock _memoryCacheLock
            For Each row As UltraWinDataSource.UltraDataRow In UltraDataSource1.Rows
                If row.GetCellValue(PrimaryColumnName) = pkValue Then
                    Return row
                End If
            Next
        End SyncLock
    End Function

    Protected Sub SelectRowByPrimaryRecordData(ByVal pk As Integer)
    End Sub

    Private Sub UltraGrid1_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        e.Layout.ScrollStyle = ScrollStyle.Immediate
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
    End Sub

    'Invokes SearchTxt which allows the user to insert different letters in the search tools textbox.
    Private Sub UltraTextEditor1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchTxt.TextChanged
        ' Debounces typing: each change that leaves text restarts Timer1, so the search runs only
        ' after typing pauses. Empty text reloads at once and disables the clear button.
        If SearchTxt.Text.Trim <> "" Then
            SearchTxt.ButtonsRight(0).Enabled = True
            ' Disabling and then enabling restarts Timer1's interval from zero.
            Timer1.Enabled = False
            Timer1.Enabled = True
        Else
            Timer1.Enabled = False
            DataLoad("")
            SearchTxt.ButtonsRight(0).Enabled = False
        End If

    End Sub

    'Timer for SearchTxt ticks
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stops Timer1 so that one pause gives exactly one search.
        Timer1.Enabled = False
        DataLoad(SearchTxt.Text)

    End Sub
    ''' <summary>
    ''' Builds a ColumnInfo for a derived ColumnsInfoList. A MaxWidth of 0 hides the column, and
    ''' Integer.MaxValue makes it the stretch column (see InitControl).
    ''' </summary>
    Protected Function SetColumn(ByVal Name As String, ByVal Caption As String, ByVal DataTtype As Object, ByVal MinWidth As Integer, ByVal MaxWidth As Integer, ByVal Searchable As Boolean, ByVal AllowFilter As Boolean, ByVal AllowFilterValues As Boolean, ByVal AllowSort As Boolean) As ColumnInfo
        Dim tmplColumnInfo As New ColumnInfo
        tmplColumnInfo.ColumnItem.ColumnName = Name
        tmplColumnInfo.ColumnItem.Caption = Caption
        tmplColumnInfo.ColumnItem.DataType = DataTtype
        tmplColumnInfo.MaxWidth = MaxWidth
        tmplColumnInfo.MinWidth = MinWidth
        tmplColumnInfo.Searchable = Searchable
        tmplColumnInfo.Filter = AllowFilter
        tmplColumnInfo.FilterValues = AllowFilterValues
        tmplColumnInfo.Sortable = AllowSort
        Return tmplColumnInfo
    End Function
    Private Sub UltraGrid1_RightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UltraGrid1.MouseClick

        ' A right-click shows a context menu chosen by what lies under the mouse: a row, or the
        ' empty area of the grid.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim element As UIElement = UltraGrid1.DisplayLayout.UIElement.ElementFromPoint(e.Location)
            If element.SelectableItem IsNot Nothing AndAlso element.SelectableItem.GetType.Equals(GetType(UltraGridRow)) Then
                Dim row As UltraGridRow = element.SelectableItem
                If Not row Is Nothing Then
                    ' Right-clicking a row outside the selection makes it the only selected row;
                    ' right-clicking inside a multi-row selection keeps that selection.
                    If Not row.Selected Then
                        UltraGrid1.Selected.Rows.Clear()
                        row.Selected = True
                        row.Activated = True
                    End If
                    If UltraGrid1.Selected.Rows.Count = 1 Then
                        ' Items are cleared and rebuilt for every menu, since the *MenuItems
                        ' properties create new ToolStripMenuItems on each call.
                        ContextMenuStrip1.Items.Clear()
                        ContextMenuStrip1.Items.AddRange(SingleRowMenuItems.ToArray)

                        ContextMenuStrip1.Show(UltraGrid1, e.Location)
                        ' The clicked row is selected and activated again after the menu opens.
                        row.Selected = True
                        row.Activated = True
                    ElseIf UltraGrid1.Selected.Rows.Count > 1 Then
                        ContextMenuStrip1.Items.Clear()
                        ContextMenuStrip1.Items.AddRange(MultiRowMenuItems.ToArray)

                        ContextMenuStrip1.Show(UltraGrid1, e.Location)
                        row.Selected = True
                        row.Activated = True
                    End If
                End If
            ElseIf element.GetType.Equals(GetType(RowColRegionIntersectionUIElement)) Then
                ' Clicking the empty area between rows shows the menu for no selection.
                ContextMenuStrip1.Items.Clear()
                ContextMenuStrip1.Items.AddRange(EmptyRowMenuItems.ToArray)
                ContextMenuStrip1.ShowImageMargin = True
                ContextMenuStrip1.Show(UltraGrid1, e.Location)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads from the cache rather than the grid, so it returns the raw value before CheckColumn;
    ''' the column index is looked up by name through the cache.
    ''' </summary>
    Protected Function GetCellValue(ByVal RowIndex As Integer, ByVal ColName As String) As Object

        SyncLock _memoryCacheLock
            Dim colIndex As Integer = memoryCache.GetColumIndexByName(ColName)
            Return memoryCache.RetrieveElement(RowIndex, colIndex)
        End SyncLock
    End Function

    ''' <summary>
    ''' Writes to the data source row by index, not to the cache.
    ''' </summary>
    Protected Sub SetCellValue(ByVal RowIndex As Integer, ByVal ColIndex As Integer, ByVal Data As Object)
        SyncLock _memoryCacheLock
            UltraDataSource1.Rows(RowIndex).SetCellValue(ColIndex, Data)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Wraps each selected grid row that has a data source row in a MyDataRow, together with the
    ''' current cache and the data source index. Other rows are skipped, and an empty list means
    ''' nothing is selected.
    ''' </summary>
    Protected Function GetSelectedRowsData() As List(Of MyDataRow)
        Dim lst As New List(Of MyDataRow)
        Dim drSource As UltraWinDataSource.UltraDataRow
        Dim selectRow As UltraGridRow
        For Each selectRow In UltraGrid1.Selected.Rows
            drSource = selectRow.ListObject

            If Not drSource Is Nothing Then
                lst.Add(New MyDataRow(memoryCache, drSource.Index, selectRow))
            End If
        Next
        Return lst
    End Function
    ''' <summary>
    ''' Single-row menu with New, Edit and Delete, routed through the OnHandle* wrappers to the
    ''' overridable handlers.
    ''' </summary>
    Private Function GetSingleRowSelected() As List(Of ToolStripItem)

        Dim lst As New List(Of ToolStripItem)

        Dim mi As ToolStripMenuItem

        mi = New ToolStripMenuItem("New", Nothing, AddressOf OnHandleAdd)
        mi.Size = New Size(100, 22)
        mi.Image = My.Resources.add_24
        lst.Add(mi)


        mi = New ToolStripMenuItem("Edit", Nothing, AddressOf OnHandleUpdate)
        mi.Size = New Size(100, 22)
        mi.Image = My.Resources.write_24
        lst.Add(mi)

        mi = New ToolStripMenuItem("Delete", Nothing, AddressOf OnHandleDelete)
        mi.Size = New Size(100, 22)
        mi.Image = My.Resources.Delete24
        lst.Add(mi)
        Return lst
    End Function
    ''' <summary>
    ''' The multi-row menu holds only Delete.
    ''' </summary>
    Private Function GetMultiRowSelected() As List(Of ToolStripItem)

        Dim lst As New List(Of ToolStripItem)

        Dim mi As ToolStripMenuItem

        mi = New ToolStripMenuItem("Delete", Nothing, AddressOf HandleDelete)
        mi.Size = New Size(100, 22)
        mi.Image = My.Resources.Delete24
        lst.Add(mi)
        Return lst
    End Function
    ''' <summary>
    ''' The empty-area menu holds only New.
    ''' </summary>
    Private Function GetEmptyRowSelected() As List(Of ToolStripItem)

        Dim lst As New List(Of ToolStripItem)

        Dim mi As ToolStripMenuItem

        mi = New ToolStripMenuItem("New", Nothing, AddressOf HandleAdd)
        mi.Size = New Size(100, 22)
        mi.Image = My.Resources.add_24
        lst.Add(mi)

        Return lst
    End Function

    Protected Sub OnHandleAdd(sender As Object, e As EventArgs)
        HandleAdd(sender, e)
    End Sub

    Protected Sub OnHandleDelete(sender As Object, e As EventArgs)
        HandleDelete(sender, e)
    End Sub
    Protected Sub OnHandleUpdate(sender As Object, e As EventArgs)
        HandleUpdate(sender, e)
    End Sub

    ''' <summary>
    ''' Empty hooks that derived grids override as needed. Panel buttons, menus, double-click, Enter
    ''' and the Delete key all end in these.
    ''' </summary>
    Protected Overridable Sub HandleAdd(sender As Object, e As EventArgs)

    End Sub
    Protected Overridable Sub HandleDelete(sender As Object, e As EventArgs)

    End Sub
    Protected Overridable Sub HandleUpdate(sender As Object, e As EventArgs)

    End Sub
    Protected Overridable Sub HandleExport(sender As Object, e As EventArgs)

    End Sub

    Protected Overridable Sub HandleCellClicked(sender As Object, e As CellClickedEventArgs)

    End Sub

    Protected Overridable Sub HandleImport(sender As Object, e As EventArgs)

    End Sub

    Protected Overridable Sub HandleManage(sender As Object, e As EventArgs)

    End Sub

    Protected Overridable Sub HandleResetIncident(sender As Object, e As EventArgs)
    End Sub

    Protected Overridable Sub HandleCloseIncident(sender As Object, e As EventArgs)
    End Sub

    Protected Overridable Sub HandleRunScheduler(sender As Object, e As EventArgs)
    End Sub

    Protected Overridable Sub HandleStopScheduler(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Moves the single selected record one place up by swapping order values with the previous
    ''' row, reloading and selecting through drSource2. With no previous row, or any other error, it
    ''' only reloads; with zero or several rows selected it does nothing.
    ''' </summary>
    Protected Sub HandleMoveUp(sender As Object, e As EventArgs)
        Try
            Dim drsList As List(Of MyDataRow)

            drsList = GetSelectedRowsData()
            If drsList.Count = 1 Then
                Dim drSource1 As MyDataRow = drsList(0)
                Dim drSource2 As MyDataRow

                drSource2 = drSource1.GetPreviousRow

                SwitchRows(drSource1.GetCellData(PrimaryColumnName), drSource2.GetCellData(PrimaryColumnName))
                ReloadData()
                UltraGrid1.Selected.Rows.Clear()
                drSource2.SelectRow()
            End If
        Catch
            ReloadData()
        End Try
    End Sub
    ''' <summary>
    ''' Same as HandleMoveUp, using the next row.
    ''' </summary>
    Protected Sub HandleMoveDown(sender As Object, e As EventArgs)
        Try
            Dim drsList As List(Of MyDataRow)

            drsList = GetSelectedRowsData()
            If drsList.Count = 1 Then
                Dim drSource1 As MyDataRow = drsList(0)
                Dim drSource2 As MyDataRow

                drSource2 = drSource1.GetNextRow

                SwitchRows(drSource1.GetCellData(PrimaryColumnName), drSource2.GetCellData(PrimaryColumnName))
                ReloadData()

                UltraGrid1.Selected.Rows.Clear()
                drSource2.SelectRow()
            End If
        Catch
            ReloadData()
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the ColumnToOrderBy property of two records given by primary key. Both are loaded in
    ''' one data context, so a single SubmitChanges saves both; order values 3 and 4 become 4 and 3.
    ''' </summary>
    Private Sub SwitchRows(ByVal FirstRowNumber As Integer, ByVal SecondRowNumber As Integer)
        Dim db As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
        Dim obj1 = GetObjectByPrimaryKey(db, FirstRowNumber)
        Dim obj2 = GetObjectByPrimaryKey(db, SecondRowNumber)

        Dim prop1 As PropertyInfo = obj1.GetType().GetProperty(Me.ColumnToOrderBy)
        Dim prop2 As PropertyInfo = obj2.GetType().GetProperty(Me.ColumnToOrderBy)

        Dim num1 = prop1.GetValue(obj1, Nothing)
        Dim num2 = prop2.GetValue(obj2, Nothing)

        prop1.SetValue(obj1, num2, Nothing)
        prop2.SetValue(obj2, num1, Nothing)

        db.SubmitChanges()
    End Sub

    ''' <summary>
    ''' Calls DashboardDataProvider.GetByPk(Of T) through reflection because T, DashboardDataType,
    ''' is known only at run time; params holds the context and the key, in that order.
    ''' </summary>
    Private Function GetObjectByPrimaryKey(ByVal db As System.Data.Linq.DataContext, ByVal pk As Object) As Object
        Dim methods(0) As Type
        methods(0) = Me.DashboardDataType

        Dim getByPkMethod As MethodInfo = GetType(DashboardDataProvider).GetMethod("GetByPk", BindingFlags.Static Or BindingFlags.Public)
        Dim genericGetByPkMethod As MethodInfo = getByPkMethod.MakeGenericMethod(methods)
        Dim params(1) As Object
        params(0) = db
        params(1) = pk
        Dim firstobj As Object = genericGetByPkMethod.Invoke(Nothing, params)
        Return firstobj
    End Function

    Private Sub UltraGrid1_AfterSelectChange(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs) Handles UltraGrid1.AfterSelectChange
        ' Raises SelectionChanged only for row selection changes, not for cells or columns.
        If e.Type.Equals(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)) Then
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(GetSelectedRowsData, UltraGrid1.Rows.Count))
        End If
    End Sub

    Protected Overridable Sub HandleCustomButtonClicked(sender As Object, e As ButtonClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Maps panel button names to handlers; ViewLog goes to the same handler as Edit. On a LogsView
    ''' grid, any other name is a month/year button; other grids pass unknown names to
    ''' HandleCustomButtonClicked.
    ''' </summary>
    Private Sub PanelButtonClicked(sender As Object, e As ButtonClickedEventArgs)
        Select Case e.ButtonName
            Case "New"
                HandleAdd(Me, EventArgs.Empty)
            Case "Delete"
                HandleDelete(Me, EventArgs.Empty)
            Case "Edit"
                HandleUpdate(Me, EventArgs.Empty)

            Case "MoveUp"
                HandleMoveUp(Me, EventArgs.Empty)
            Case "MoveDown"
                HandleMoveDown(Me, EventArgs.Empty)
            Case "Copy"
                HandleCopy(Me, EventArgs.Empty)

            Case "Export"
                HandleExport(Me, EventArgs.Empty)
            Case "Import"
                HandleImport(Me, EventArgs.Empty)
            Case "Manage"
                HandleManage(Me, EventArgs.Empty)

            Case "ViewLog"
                HandleUpdate(Me, EventArgs.Empty)

            Case "Reset"
                HandleResetIncident(Me, EventArgs.Empty)
            Case "Close"
                HandleCloseIncident(Me, EventArgs.Empty)

            Case "Run"
                HandleRunScheduler(Me, EventArgs.Empty)
            Case "Stop"
                HandleStopScheduler(Me, EventArgs.Empty)

            Case Else
                If DashboardDataType Is GetType(LogsView) Then
                    Dim arr As Array
                    ' The name is split on "/" into a month and a year read with Val. GetTime
                    ' converts the first and last moments of that month in LoggedUserTimeZone to
                    ' UTC. These become the new CompleteSearchPhrase, and the grid reloads with
                    ' the current search text.
                    arr = Split(e.ButtonName, "/")
                    Dim M1 As Integer
                    Dim Y1 As Integer
                    M1 = Val(arr(0))
                    Y1 = Val(arr(1))
                    Dim date1 As DateTime = New DateTime(Y1, M1, 1, 0, 0, 0)
                    Dim date2 As DateTime = New DateTime(Y1, M1, DateTime.DaysInMonth(Y1, M1), 23, 59, 59)
                    date1 = GetTime(date1, LoggedUserTimeZone)
                    date2 = GetTime(date2, LoggedUserTimeZone)
                    ' Only the date parts of the converted values are used; the time parts are
                    ' written as the fixed 00:00:00 and 23:59:59.
                    Dim Datefrom As String = date1.Year.ToString + "/" + date1.Month.ToString + "/" + date1.Day.ToString + " " + "00:00:00"
                    Dim DateTo As String = date2.Year.ToString + "/" + date2.Month.ToString + "/" + date2.Day.ToString + " " + "23:59:59"
                    CompleteSearchPhrase = "  Date >= '" + Datefrom + "' and Date <= '" + DateTo + "'"
                    ReloadData(SearchText)

                Else
                    HandleCustomButtonClicked(sender, e)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Formats the value with the current culture and parses it back with CDate. It then treats the
    ''' result as a time in TimeZone and converts it to UTC.
    ''' </summary>
    Private Function GetTime(ByVal Current As DateTime, ByVal TimeZone As TimeZoneInfo) As DateTime
        Try
            Dim tmp As String = Current.ToString("G", Thread.CurrentThread.CurrentCulture)
            Dim utc As DateTime = TimeZoneInfo.ConvertTimeToUtc(CDate(tmp), TimeZone)
            Return utc
        Catch

        End Try
    End Function

    Private Sub ultraGrid1_SelectionDrag(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles UltraGrid1.SelectionDrag
        ' A drag of the selected rows starts only when a derived grid supplies an IDragData; the
        ' rows are put into it and dragged with Move. Otherwise the drag is cancelled.
        Dim dragInfo = GetDragData
        If Not dragInfo Is Nothing Then
            dragInfo.DragData = GetSelectedRowsData()
            UltraGrid1.DoDragDrop(dragInfo, DragDropEffects.Move)
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the first selected record by calling DashboardDataProvider.CopyAndInsertObject(Of T)
    ''' through reflection, passing the context, key, Name_ColumnName and " Copy ". It then reloads
    ''' and returns the new record's primary key. On any error, including no selection, it reloads
    ''' and the function returns 0.
    ''' </summary>
    Protected Overridable Function HandleCopy(sender As Object, e As EventArgs) As Integer
        Try
            Dim conn As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
            Dim add As MethodInfo = GetType(DashboardDataProvider).GetMethod("CopyAndInsertObject", BindingFlags.Static Or BindingFlags.Public)

            Dim methods(0) As Type
            methods(0) = Me.DashboardDataType

            Dim addObject As MethodInfo = add.MakeGenericMethod(methods)
            Dim params(3) As Object

            Dim rowData As List(Of MyDataRow) = GetSelectedRowsData()
            Dim pk = rowData(0).GetCellData(PrimaryColumnName)

            params(0) = conn
            params(1) = pk
            params(2) = Name_ColumnName
            params(3) = " Copy "
            Dim newObj As Object = addObject.Invoke(Nothing, params)

            Dim prop As PropertyInfo = newObj.GetType().GetProperty(PrimaryColumnName)
            Dim value As Integer = prop.GetValue(newObj, Nothing)
            ReloadData()
            Return value

        Catch
            ReloadData()
        End Try
    End Function

    Private Sub UltraGrid1_DoubleClickRow(ByVal sender As Object, ByVal e As DoubleClickRowEventArgs) Handles UltraGrid1.DoubleClickRow
        HandleUpdate(Me, EventArgs.Empty)
    End Sub

    Private Sub UltraGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UltraGrid1.KeyPress
        ' Enter opens the edit handler when exactly one row is selected.
        If e.KeyChar = Chr(13) Then
            If GetSelectedRowsData().Count = 1 Then
                HandleUpdate(Me, EventArgs.Empty)
            End If
        End If
    End Sub
    Public Sub RowSize(ByVal RowIndex As Integer, ByVal LineNumer As Integer)
        ' Row height is the line count times 25 pixels, so 3 lines give 75; the row is then
        ' repainted.
        UltraGrid1.Rows(RowIndex).Height = LineNumer * 25
        UltraGrid1.Rows(RowIndex).Refresh(Infragistics.Win.UltraWinGrid.RefreshRow.RefreshDisplay)
    End Sub
    Public Sub CellColor(ByVal RowIndex As Integer, ByVal ColIndex As Integer, ByVal NewColor As Color)
        UltraGrid1.Rows(RowIndex).Cells(ColIndex).Appearance.ForeColor = NewColor
    End Sub
    Public Sub CellBackColor(ByVal RowIndex As Integer, ByVal ColIndex As Integer, ByVal NewColor As Color)
        UltraGrid1.Rows(RowIndex).Cells(ColIndex).Appearance.BackColor = NewColor
    End Sub
    Public Sub RowColor(ByVal RowIndex As Integer, ByVal NewColor As Color)
        UltraGrid1.Rows(RowIndex).Appearance.ForeColor = NewColor
    End Sub
    Public Sub RowBackColor(ByVal RowIndex As Integer, ByVal NewColor1 As Color, ByVal NewColor2 As Color)
        UltraGrid1.Rows(RowIndex).Appearance.BackColor = NewColor1
        UltraGrid1.Rows(RowIndex).Appearance.BackColor2 = NewColor2
        UltraGrid1.Rows(RowIndex).Appearance.BackGradientStyle = GradientStyle.Horizontal
    End Sub
    Public Sub RowColumnColor(ByVal RowIndex As Integer, ByVal ColIndex As Integer, ByVal NewColor As Color)
        UltraGrid1.Rows(RowIndex).Cells(ColIndex).Appearance.ForeColor = NewColor

    End Sub

    Public Function GetColumnNameByIndex(ByVal ColumnIndex As Integer) As String
        ' Returns the key of the band column at that index, or Nothing when the index is past the
        ' last column.
        If UltraGrid1.DisplayLayout.Bands(0).Columns.Count > ColumnIndex Then
            Return UltraGrid1.DisplayLayout.Bands(0).Columns(ColumnIndex).Key
        End If
        Return Nothing
    End Function

    Protected Overridable Sub ContextMenuStrip1_ItemAdded(sender As Object, e As ToolStripItemEventArgs) Handles ContextMenuStrip1.ItemAdded

    End Sub

    Private Sub tmrMain_Elapsed(sender As Object, e As EventArgs)
        ' Runs on the UI thread through tmrMain's SynchronizingObject.
        HandelRefresh(sender, e)
    End Sub
    Protected Overridable Sub HandelRefresh(sender As Object, e As EventArgs)
        Try
            ' Re-requests every cell through CellDataRequested. It does not call DataLoad, so the
            ' row count and the cache stay as they are; errors are ignored so the timer keeps
            ' running.
            UltraGrid1.Rows.Refresh(RefreshRow.ReloadData)
            UltraGrid1.Invalidate()
        Catch
        End Try
    End Sub

    Private Sub UltraGrid1_DoubleClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles UltraGrid1.DoubleClickCell
        HandleCellClicked(sender, New CellClickedEventArgs(e.Cell.Column.Index))
    End Sub

    Protected Function SetSettings() As String
        Dim ms As MemoryStream = New MemoryStream
        ' Serializes the layout to Base64, leaving out groups, multi-cell operations and override
        ' settings. With flag values, All Xor X clears X because All includes it; GetSettings
        ' reads a layout back from bytes.
        UltraGrid1.DisplayLayout.Save(ms, PropertyCategories.All Xor PropertyCategories.Groups Xor PropertyCategories.MultiCellOperations Xor PropertyCategories.Override)
        ms.Position = 0
        Dim str As String = Convert.ToBase64String(ms.ToArray)
        Return str
    End Function
    Private Sub Grid_MouseEnter(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles UltraGrid1.MouseEnterElement
        ' Shows a bitmap cell's Tag text as its tooltip.
        Dim mycell As UltraGridCell = e.Element.GetContext(GetType(UltraGridCell))
        If (mycell IsNot Nothing) AndAlso TypeOf (mycell.Value) Is Bitmap Then
            mycell.ToolTipText = DirectCast(mycell.Value, Bitmap).Tag
        End If
    End Sub

    Protected Sub GetSettings(ByVal Settings As Byte())

        ' Loads a saved layout, then redoes the per-column setup from ColumnsInfoList: the
        ' ColumnInfo Tag read by the sort and filter handlers, bitmap comparers and operators, and
        ' header looks.
        Dim ms As MemoryStream = New MemoryStream(Settings)
        UltraGrid1.DisplayLayout.Load(ms)
        Dim colIndex As Integer
        Dim col As UltraGridColumn
        For Each col In UltraGrid1.DisplayLayout.Bands(0).Columns
            colIndex = col.Index

            Dim c As ColumnInfo = Me.ColumnsInfoList(colIndex)

            col.Tag = c

            If c.ColumnItem.DataType.Equals(GetType(Bitmap)) Then
                col.SortComparer = New ImageComparer
                col.FilterOperatorDropDownItems = FilterOperatorDropDownItems.Equals Or FilterOperatorDropDownItems.NotEquals
                col.CellAppearance.ImageHAlign = HAlign.Center
            End If
            col.Header.Appearance.TextHAlign = HAlign.Center
            col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
            col.Header.Appearance.FontData.SizeInPoints = 9.25
            col.Header.Appearance.BackColor = Color.Silver
            col.Header.Appearance.BackColor2 = Color.DimGray
            col.Header.Appearance.BackGradientStyle = GradientStyle.Horizontal


        Next
        UltraGrid1.DisplayLayout.Appearance.FontData.SizeInPoints = SetFontSize

    End Sub

    Private Sub UltraGrid1_BeforeSelectChange(ByVal sender As Object, e As BeforeSelectChangeEventArgs) Handles UltraGrid1.BeforeSelectChange
        Dim sel As UltraGridRow
        ' Selection is drawn by hand, since the built-in selected appearance is off in
        ' InitControl. Rows currently selected get their saved appearance back from Tag. Each
        ' newly selected row then stores a clone of its appearance in Tag and gets a light yellow
        ' to orange gradient.
        For Each sel In UltraGrid1.Selected.Rows
            Dim app As Infragistics.Win.Appearance = TryCast(sel.Tag, Infragistics.Win.Appearance)
            If app IsNot Nothing Then
                sel.Appearance = app
            End If

            sel.Tag = Nothing
        Next

        For Each newsel As UltraGridRow In e.NewSelections.Rows
            newsel.Tag = newsel.Appearance.Clone

            newsel.Appearance.BackGradientStyle = GradientStyle.Horizontal
            newsel.Appearance.BackColor = Color.FromArgb(255, 255, 222)
            newsel.Appearance.BackColor2 = Color.FromArgb(255, 203, 136)
        Next
    End Sub

    Protected Function ScrollBarVisibility() As System.Windows.Forms.ScrollBars

        ' Builds a ScrollBars value from the grid's first scroll regions. A column scrollbar
        ' element adds 1 (Horizontal) and a row scrollbar adds 2 (Vertical), so both give 3
        ' (Both); with no bars or no regions the result is 0.
        Dim target As System.Windows.Forms.ScrollBars = 0
        If UltraGrid1.DisplayLayout.ColScrollRegions.Count > 0 AndAlso _
               UltraGrid1.DisplayLayout.RowScrollRegions.Count > 0 Then
            Dim intersect As RowColRegionIntersectionUIElement = _
                UltraGrid1.DisplayLayout.ColScrollRegions(0).GetUIElement(UltraGrid1.DisplayLayout.RowScrollRegions(0))

            Dim parentElement As UIElement = intersect.Parent
            Dim obj As Object
            obj = parentElement.GetDescendant(GetType(ColScrollbarUIElement))

            Dim scroll As ColScrollbarUIElement = TryCast(obj, ColScrollbarUIElement)

            If scroll IsNot Nothing Then
                target += 1
            End If
            obj = parentElement.GetDescendant(GetType(RowScrollbarUIElement))
            Dim rsc As RowScrollbarUIElement = TryCast(obj, RowScrollbarUIElement)

            If rsc IsNot Nothing Then
                target += 2
            End If

        End If
        Return target
    End Function

    Private Sub UltraGrid1_AfterColRegionSize(ByVal sender As Object, ByVal e As ColScrollRegionEventArgs) Handles UltraGrid1.AfterColRegionSize
        DoColStrech()
    End Sub
    ''' <summary>
    ''' Widens the given column to fill spare width when there is no horizontal scrollbar. Example:
    ''' a region 800 wide with a 17-pixel vertical bar leaves 782, so visible columns totalling 700
    ''' make the column 82 wider.
    ''' </summary>
    Private Sub DoColStrech(ByVal colToStrech As UltraGridColumn)
        Dim Scrolls As System.Windows.Forms.ScrollBars = ScrollBarVisibility()
        Dim gridWidth As Integer = UltraGrid1.DisplayLayout.ColScrollRegions(0).Width

        If (Scrolls = System.Windows.Forms.ScrollBars.Both Or Scrolls = System.Windows.Forms.ScrollBars.Vertical) Then
            gridWidth = gridWidth - (SystemInformation.VerticalScrollBarWidth + 1)
        End If

        ' With a horizontal scrollbar the columns already overflow, so nothing is stretched.
        If ((Scrolls And System.Windows.Forms.ScrollBars.Horizontal) <> System.Windows.Forms.ScrollBars.Horizontal) Then
            Dim allWidths As Integer = 0
            Dim col As UltraGridColumn
            For Each col In UltraGrid1.DisplayLayout.Bands(0).Columns
                If Not col.Hidden Then
                    allWidths = allWidths + col.Width
                End If
            Next

            If Not colToStrech Is Nothing AndAlso allWidths < gridWidth Then
                UltraGrid1.SuspendLayout()
                colToStrech.Width = (gridWidth - allWidths) + colToStrech.Width

                UltraGrid1.ResumeLayout()
            End If
        End If
    End Sub


    Private Sub DoColStrech()
        DoColStrech(_colToStrech)
    End Sub

    ''' <summary>
    ''' Returns the last visible column other than the stretch column, searching from the end, or
    ''' Nothing if there is none.
    ''' </summary>
    Private Function GetLastVisibleColumn() As UltraGridColumn
        Dim cols() = UltraGrid1.DisplayLayout.Bands(0).Columns.All

        For i As Integer = cols.Length - 1 To 0 Step -1
            Dim u As UltraGridColumn = cols(i)
            If Not u.Hidden AndAlso Not u.Equals(_colToStrech) Then
                Return cols(i)
            End If
        Next
        Return Nothing
    End Function

    Private Sub UltraGrid1_AfterColPosChanged(ByVal sender As Object, ByVal e As AfterColPosChangedEventArgs) Handles UltraGrid1.AfterColPosChanged
        ' After the user resizes a visible column, spare width is refilled. If the stretch column
        ' itself was resized, the last other visible column takes the gap so the user's width
        ' stays; otherwise the stretch column takes it.
        If e.PosChanged = PosChanged.Sized AndAlso Not e.ColumnHeaders(0).Column.Hidden Then
            If e.ColumnHeaders(0).Column.Equals(_colToStrech) Then
                Dim u As UltraGridColumn = GetLastVisibleColumn()
                If u Is Nothing Then
                    Exit Sub
                End If

                If Not u.Equals(_colToStrech) Then
                    DoColStrech(u)
                End If
            Else
                DoColStrech()
            End If
        End If
    End Sub

    Protected Sub ClearMultiSelection()
        UltraGrid1.Selected.Rows.Clear()
    End Sub

    Protected Sub ClearSorting()
            ' Drops all header sorts and the stored ORDER BY, then reloads without search text.
            UltraGrid1.DisplayLayout.Bands(0).SortedColumns.Clear()
            _columnToSortBy = ""
            ReloadData("")

    End Sub



    Private Sub UltraGrid1_BeforeRowsDeleted(sender As Object, e As BeforeRowsDeletedEventArgs) Handles UltraGrid1.BeforeRowsDeleted
        ' The grid's own delete, as from the Delete key, is cancelled without a prompt and sent to
        ' HandleDelete, so the derived grid deletes the records itself.
        e.DisplayPromptMsg = False
        e.Cancel = True
        HandleDelete(Nothing, EventArgs.Empty)
    End Sub
End Class
