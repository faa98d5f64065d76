''' <summary>
''' Shows the log rows of one event in a grid built on eyeShareGrid.Grid. It reads LogResultsView
''' filtered on EventNumber and reloads it on a refresh timer whose interval is given as 2000 ms,
''' but only while an event is set. The event number comes in through the constructor, or through
''' HandleDashboardGridSelectionChanged once HookToGridEvents has subscribed it to another grid's
''' IGridEventsNotifier, and each selection change is followed by ReloadData. CheckColumn turns raw
''' cell values into display text and colors, reading other cells of the same row such as LName and
''' ResultType. HandleCellClicked opens the full content of the Result, Subject, Message or Remark
''' cell in a separate form.
''' </summary>
Public Class DetailedActiveLogsControl
    Inherits eyeShareGrid.Grid

    ''' <summary>
    ''' Holds the event whose logs are listed; an empty value or "-1" means no event is chosen.
    ''' </summary>
    Private _EventNumber As String
    Public Property EventNumber() As String
        Get
            ' Reading this property also switches automatic refresh, so every getter call,
            ' including the one inside InitialSearchQuery, turns the timer-driven reload off for
            ' "" or "-1" and on for anything else. Nothing compares equal to "" in Visual Basic,
            ' so an unset value also turns refresh off.
            If _EventNumber = "" Or _EventNumber = "-1" Then
                Me.DoAutomaticRefresh = False
            Else
                Me.DoAutomaticRefresh = True
            End If
            Return _EventNumber
        End Get
        Set(ByVal value As String)
            ' Setting the value does not change DoAutomaticRefresh by itself; the switch only
            ' happens at the next read of the property.
            _EventNumber = value
        End Set
    End Property

    Protected Overrides ReadOnly Property SetRowSize() As Integer
        Get
            Return 15
        End Get
    End Property
    Protected Overrides ReadOnly Property SetFontSize() As Double
        Get
            Return 8.25
        End Get
    End Property

    Public Sub New(ByVal TheEventNumber As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        EventNumber = TheEventNumber
    End Sub

    ''' <summary>
    ''' Gets the amount of rows to bring from the dta base at a time
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property CacheRowsCount() As Integer
        Get
            Return 30
        End Get
    End Property
    ''' <summary>
    ''' Gets the referesh interval in milliseconds
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property RefreshInterval() As Integer
        Get
            Return 2000
        End Get
    End Property
    ''' <summary>
    ''' Gets the grid panels, these are the panels that appear above the grid and containes control bottons
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property TopPanels() As System.Collections.Generic.List(Of eyeShareGrid.IPanelClickedButton)
        Get
            ' No buttons are shown above this grid; a new empty list is built on each read.
            Return New List(Of eyeShareGrid.IPanelClickedButton)
        End Get
    End Property

    Protected Overrides ReadOnly Property ShowTitle() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets hte connection string for the database
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return Public_Subs.connectionstring
        End Get
    End Property

    ''' <summary>
    ''' Gets the dashboard data type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(eyeShareDAL.log)
        End Get
    End Property
    ''' <summary>
    ''' Gets the primary column name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Number"
        End Get
    End Property
    ''' <summary>
    ''' Gets the table name as it appears in the database
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "LogResultsView"
        End Get
    End Property
    ''' <summary>
    ''' Gets the name of the grid (this appears above the grid
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Active Logs"
        End Get
    End Property
    ''' <summary>
    ''' Gets to column name that additianl sorting is done, other than the primary key column name (which is mandatory), for no additional sorting leave empty
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            ' Passed as one comma-separated string, so rows come out ordered by Date1, then
            ' RecordOrder, then linenumber within the chosen event.
            Return "Date1 , RecordOrder , linenumber"
        End Get
    End Property

    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            ' Single quotes are doubled before being placed inside the SQL literal, e.g. an event
            ' number of 12 gives EventNumber = '12' and a value a'b gives EventNumber = 'a''b'.
            Return "EventNumber = '" & Replace(EventNumber, "'", "''") & "'"
        End Get
    End Property

    ''' <summary>
    ''' Gets the single row menu items, not required they need to be implemeted from scratch as toolstrip menu items
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property SingleRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Return New List(Of System.Windows.Forms.ToolStripItem)
        End Get
    End Property
    ''' <summary>
    ''' Gets the multiple rows menu items, not required they need to be implemeted from scratch as toolstrip menu items
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property MultiRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Return New List(Of System.Windows.Forms.ToolStripItem)
        End Get
    End Property
    ''' <summary>
    ''' Gets the empty row menu items, not required they need to be implemeted from scratch as toolstrip menu items
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property EmptyRowMenuItems() As System.Collections.Generic.List(Of System.Windows.Forms.ToolStripItem)
        Get
            Return New List(Of System.Windows.Forms.ToolStripItem)
        End Get
    End Property

    Private _ColumnsInfoList As List(Of eyeShareGrid.ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            ' The column list is built once per control on first use and the same list is returned
            ' afterwards.
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property

    ''' <summary>
    ''' gets the grid columns, also used when selecting the grid columns in the coulumn sting control
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)
        Dim Result As New List(Of eyeShareGrid.ColumnInfo)
        ' The position of each entry is the column index that CheckColumn and HandleCellClicked
        ' switch on: 2 Date1, 3 Eventtype, 7 FName, 8 Status, 9 Result, 10 Emailsubject, 11
        ' Emailbody, 13 Remark1. Inserting or moving an entry shifts these indices and breaks both
        ' methods.
        Result.Add(SetColumn("Number", "Number", GetType(Integer), 0, 0, False, False, False, False))
        Result.Add(SetColumn("LineNumber", "LineNumber", GetType(Integer), 0, 0, False, False, False, False))
        Result.Add(SetColumn("Date1", "Date", GetType(String), 160, Integer.MaxValue - 1, False, True, False, False))
        Result.Add(SetColumn("Eventtype", "Event Type", GetType(String), 150, Integer.MaxValue - 1, False, True, True, False))

        'System variable:
        Result.Add(SetColumn("WorkflowName", "Workflow", GetType(String), 120, Integer.MaxValue - 1, True, True, True, False))
        Result.Add(SetColumn("BranchName", "Branch", GetType(String), 120, Integer.MaxValue - 1, True, True, True, False))
        Result.Add(SetColumn("ActivityName", "Activity", GetType(String), 120, Integer.MaxValue - 1, True, True, False, False))
        Result.Add(SetColumn("FName", "Full Name", GetType(String), 120, Integer.MaxValue - 1, True, True, True, False))

        Result.Add(SetColumn("Status", "Status", GetType(String), 130, Integer.MaxValue - 1, True, True, True, False))

        Result.Add(SetColumn("Result", "Result", GetType(String), 280, Integer.MaxValue - 1, True, True, False, False))
        Result.Add(SetColumn("Emailsubject", "Subject", GetType(String), 200, Integer.MaxValue - 1, True, True, False, False))
        ' Emailbody is the only entry here whose fifth argument is Integer.MaxValue rather than
        ' Integer.MaxValue - 1.
        Result.Add(SetColumn("Emailbody", "Message", GetType(String), 300, Integer.MaxValue, True, True, False, False))
        Result.Add(SetColumn("Mname", "Module", GetType(String), 140, Integer.MaxValue - 1, True, True, True, False))   'module
        Result.Add(SetColumn("Remark1", "Remark", GetType(String), 300, Integer.MaxValue - 1, True, True, False, False))
        Result.Add(SetColumn("Rulenumber", "Rule", GetType(String), 60, Integer.MaxValue - 1, True, True, True, False))
        Result.Add(SetColumn("Ugname", "Group", GetType(String), 140, Integer.MaxValue - 1, True, True, True, False))    'user group
        Result.Add(SetColumn("Dname", "Duty", GetType(String), 140, Integer.MaxValue - 1, True, True, True, False))
        ' ResultType and LName are added with zero sizes and every flag False; CheckColumn and
        ' HandleCellClicked still read them by name from the row.
        Result.Add(SetColumn("ResultType", "Table", GetType(String), 0, 0, False, False, False, False))
        Result.Add(SetColumn("TagName", "Tag Name", GetType(String), 140, Integer.MaxValue - 1, True, True, True, False))
        Result.Add(SetColumn("LName", "Last Name", GetType(String), 0, 0, False, False, False, False))
        Return Result
    End Function

    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        ' Each case works from the raw database value of the cell and may look up other cells of
        ' the same row by name through GetCellValue.
        Select Case ColumnIndex
            Case 2
                Return GetInfo.DisplayTime(CType(ColumnData, Date), "")
            Case 3
                Return GetInfo.Get_EventName(ColumnData)
            Case 7
                ' The Full Name cell joins the FName and LName cells of the row with a space, e.g.
                ' A and B give "A B".
                Return GetCellValue(RowIndex, "FName") + " " + GetCellValue(RowIndex, "LName")
            Case 8
                ' Maps the numeric status to text. Codes 0 and 10 show as blank, and codes 1 to 7
                ' get text with no color change.
                Select Case ColumnData
                    Case 0
                        Return ""
                    Case 1
                        Return "Sending To Module"
                    Case 2
                        Return "At Module"
                    Case 3
                        Return "Waiting For Response"
                    Case 4
                        Return "Pending"
                    Case 5
                        Return "Canceled"
                    Case 6
                        Return "User Canceled"
                    Case 7
                        Return "Dropped"
                    Case 10
                        Return ""
                    Case 100
                        ' Codes 100 and up also color the cell: red for no response, green for
                        ' responded, blue for declined, and brown for 103 to 108.
                        CellColor(RowIndex, ColumnIndex, Color.Red)
                        Return "No Response"
                    Case 101
                        CellColor(RowIndex, ColumnIndex, Color.Green)
                        Return "Responded"
                    Case 102
                        CellColor(RowIndex, ColumnIndex, Color.Blue)
                        Return "Declined"
                    Case 103
                        CellColor(RowIndex, ColumnIndex, Color.Brown)
                        Return "Ignore"
                    Case 104
                        CellColor(RowIndex, ColumnIndex, Color.Brown)
                        Return "Not Required"
                    Case 105
                        CellColor(RowIndex, ColumnIndex, Color.Brown)
                        Return "Executed"
                    Case 106
                        CellColor(RowIndex, ColumnIndex, Color.Brown)
                        Return "Responded after time expired"
                    Case 107
                        CellColor(RowIndex, ColumnIndex, Color.Brown)
                        Return "Declined after time expired"
                    Case 108
                        CellColor(RowIndex, ColumnIndex, Color.Brown)
                        Return "Executed after time expired"
                    Case Else
                        ' Any code not listed above, such as 8 or 109, is shown as "Error" in red.
                        CellColor(RowIndex, ColumnIndex, Color.Red)
                        Return "Error"
                End Select
            Case 9
                ' ResultType decides how Result is shown: 0 is text stored as bytes, while 1 and 2
                ' show only a colored label, which HandleCellClicked opens as a table or as audio.
                Select Case CInt(GetCellValue(RowIndex, "ResultType"))
                    Case 0
                        If ColumnData Is Nothing Then
                            Return ""
                        Else
                            ' The bytes are decoded as UTF-16 little-endian, e.g. 0x41 0x00 gives
                            ' "A".
                            Return System.Text.Encoding.Unicode.GetString(ColumnData)
                        End If
                    Case 1
                        CellColor(RowIndex, ColumnIndex, Color.Navy)
                        Return "Result"
                    Case 2
                        CellColor(RowIndex, ColumnIndex, Color.DarkRed)
                        Return "Record"
                End Select
        End Select
        ' Columns without a case, and Result cells whose ResultType is not 0, 1 or 2, are shown
        ' with their raw value.
        Return ColumnData
    End Function

    Protected Overrides Sub HandelRefresh(sender As Object, e As System.EventArgs)
        ' Once the control has no parent form, the timer is switched off instead of reloading, so
        ' a detached grid stops querying the database.
        If Me.ParentForm IsNot Nothing Then
            ReloadData(SearchText)
            MyBase.HandelRefresh(sender, e)
        Else
            tmrMain.Enabled = False
        End If
    End Sub

    Protected Overrides Sub HandleCellClicked(sender As Object, e As eyeShareGrid.CellClickedEventArgs)
        Try
            ' Only the first selected row is used in every case below.
            Dim theMyDataRows As List(Of eyeShareGrid.MyDataRow) = GetSelectedRowsData()
            Dim res As String
            Select Case e.ClickedColumnIndex
                Case 9 'result column
                    ' 0 means the Result bytes are text, 1 means they name a table, and 2 means
                    ' they hold Base64 audio.
                    Dim theResultType As Integer = CInt(theMyDataRows(0).GetCellData("ResultType")) 'tablename // 0 = string ; 1=table, 2=record in media table
                    ' Result is decoded from UTF-16 bytes before the type is checked, so the same
                    ' string serves as the text, the table argument or the Base64 input.
                    res = System.Text.Encoding.Unicode.GetString(theMyDataRows(0).GetCellData("Result"))
                    Select Case theResultType
                        Case 0
                            If Not String.IsNullOrEmpty(res) Then
                                Dim DetailedForm As New DetailedMessage(res)
                                DetailedForm.ShowDialog(Me)
                                DetailedForm.Dispose()
                            End If
                        Case 1
                            ' The table form is shown modeless and is not disposed here; Remark1
                            ' is passed as both of its last two arguments.
                            Dim TableForm As New Table(res, EventNumber, theMyDataRows(0).GetCellData("Remark1"), theMyDataRows(0).GetCellData("Remark1"))
                            TableForm.Show(Me)
                        Case 2
                            ' The audio is written to a uniquely named .wav file under the Waves
                            ' folder of the installation path so the media player can open it by
                            ' path.
                            Dim WaveName As Object = Guid.NewGuid.ToString + ".wav"
                            Dim asBytes() As Byte = System.Convert.FromBase64String(res)
                            System.IO.File.WriteAllBytes(InstallationPath + "Waves\" + WaveName, asBytes)
                            Dim MediaPlayerForm As New MediaPlayer(InstallationPath + "Waves\" + WaveName)
                            MediaPlayerForm.ShowDialog(Me)
                            MediaPlayerForm.Dispose()
                            ' The file is deleted only after the modal player has closed and been
                            ' disposed; if Base64 decoding or writing fails, the Catch below logs
                            ' it and no file is left to delete.
                            System.IO.File.Delete(InstallationPath + "Waves\" + WaveName)
                    End Select
                Case 10 'email subject
                    res = theMyDataRows(0).GetCellData("Emailsubject")
                    If Not String.IsNullOrEmpty(res) Then
                        Dim DetailedForm As New DetailedMessage(res)
                        DetailedForm.ShowDialog(Me)
                        DetailedForm.Dispose()
                    End If

                Case 11 'body
                    res = theMyDataRows(0).GetCellData("Emailbody")
                    If Not String.IsNullOrEmpty(res) Then
                        Dim DetailedForm As New DetailedMessage(res)
                        DetailedForm.ShowDialog(Me)
                        DetailedForm.Dispose()
                    End If
                Case 13 'remark
                    Dim str As String = theMyDataRows(0).GetCellData("Remark1")
                    If Not String.IsNullOrEmpty(str) Then
                        Dim DetailedForm As New DetailedMessage(str)
                        DetailedForm.ShowDialog(Me)
                        DetailedForm.Dispose()
                    End If
            End Select
        Catch ex As Exception
            ' Any failure while opening a cell, including having no selected row, is logged at
            ' level 2 and the click is otherwise ignored.
            writelog(2, "Unable to open clicked cell in active logs " & Err.Description)
        End Try
    End Sub

    Public Sub HookToGridEvents(eventsNotifier As eyeShareGrid.IGridEventsNotifier)
        If eventsNotifier IsNot Nothing Then
            ' Removing before adding keeps a repeated hook from attaching the handler twice;
            ' removing a handler that is not attached does nothing.
            RemoveHandler eventsNotifier.SelectionChanged, AddressOf HandleDashboardGridSelectionChanged
            AddHandler eventsNotifier.SelectionChanged, AddressOf HandleDashboardGridSelectionChanged
        End If
    End Sub
    Public Sub UnHookToGridEvents(eventsNotifier As eyeShareGrid.IGridEventsNotifier)

        If eventsNotifier IsNot Nothing Then
            RemoveHandler eventsNotifier.SelectionChanged, AddressOf HandleDashboardGridSelectionChanged
        End If
    End Sub
    Private Sub HandleDashboardGridSelectionChanged(sender As Object, e As eyeShareGrid.SelectionChangedEventArgs)
        ' With zero or several rows selected in the other grid, the event is cleared to "-1",
        ' which turns automatic refresh off on the next read.
        If e.SelectedRows.Count <> 1 Then
            Me.EventNumber = "-1"
        Else

            ' The Number cell of the single selected row is turned into an event number; if the
            ' lookup returns Nothing, the previous EventNumber is kept.
            Dim EventNumObj As Object = GetInfo.GetIncidentAlertEventNumber(CInt(e.SelectedRows(0).GetCellData("Number")))
            If EventNumObj IsNot Nothing Then
                Me.EventNumber = EventNumObj.ToString()
            End If
        End If
        ' The grid is reloaded after every selection change, with an empty search text, so the
        ' list always follows the current EventNumber.
        ReloadData("")
    End Sub

End Class
