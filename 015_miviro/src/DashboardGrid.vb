' Shows incidents in a dashboard grid and drives the incident actions users start from its context
' menus. The constructor builds a derived-table SQL statement from DashboardColumnItemList and
' loads the incident assignment dictionary, which CheckColumn later reads to render the Assignment
' column. CheckColumn turns raw cell values into display values: icons, formatted dates, severity
' names and colored assignment markup. Each menu handler reads the selected rows, opens a dialog
' or calls a Server method, and on failure reloads the grid and logs. RefreshDashboard asks the
' server for changed rows and reloads data, assignments and charts when needed.
Imports System.Data.SqlClient
Imports eyeShareGrid
Public Class DashboardGrid
    Inherits Grid
    ''' <summary>
    ''' Comma-separated select list built by CreateSQLStatement and returned through
    ''' CustomColumnsList. Custom fields appear in it as their TxxJoin.Value aliases.
    ''' </summary>
    Private CustomColumnNames As String
    ''' <summary>
    ''' Derived-table SQL text built by CreateSQLStatement. TableName returns it, so the grid
    ''' queries this expression instead of a plain table name.
    ''' </summary>
    Private CustomTableName As String
    ''' <summary>
    ''' Row index of the last cell CheckColumn handled. It starts at -1 so the first cell it sees
    ''' always triggers row coloring.
    ''' </summary>
    Private LastRowIndexNumber As Integer = -1
    Private IncidentRefreshListLock As New System.Threading.ReaderWriterLockSlim
    ''' <summary>
    ''' Set only as a side effect of GetGridColumns when a Severity column is configured.
    ''' CheckColumn colors rows by severity only after this is True.
    ''' </summary>
    Private SeverityColumnExist As Boolean = False
    ''' <summary>
    ''' Maps an incident Number to its assignment list. The whole dictionary object is replaced,
    ''' never edited in place, each time it is reloaded under IncidentAssignmentLock.
    ''' </summary>
    Public IncidentAssignmentDictionary As New Dictionary(Of Integer, List(Of IncidentAssignment))
    Public IncidentAssignmentLock As New System.Threading.ReaderWriterLockSlim
    ''' <summary>
    ''' Counts polling ticks in RefreshDashboard. A reload is forced once it passes 15 even when the
    ''' server reports no changed rows.
    ''' </summary>
    Private AutomaticRefreshCounter As Integer = 0
    ''' <summary>
    ''' CreateSQLStatement must run before the grid reads TableName or CustomColumnsList, because
    ''' both return the fields it fills.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CreateSQLStatement()
        ' The write lock is held only while the dictionary reference is swapped. ExitWriteLock
        ' sits in Finally so a failing server call still releases the lock.
        Try
            IncidentAssignmentLock.EnterWriteLock()
            IncidentAssignmentDictionary = Server.GetAssigmentList(ParentForm)
        Finally
            IncidentAssignmentLock.ExitWriteLock()
        End Try
    End Sub
    Protected Overrides ReadOnly Property RefreshInterval As Integer
        Get
            Return 2000
        End Get
    End Property

    Protected Overrides ReadOnly Property CacheRowsCount As Integer
        Get
            Return 200
        End Get
    End Property
    Protected Overrides ReadOnly Property TopPanels() As List(Of IPanelClickedButton)
        Get
            Dim listOfbtns As New List(Of IPanelClickedButton)

            Return listOfbtns
        End Get
    End Property

    Protected Overrides ReadOnly Property ShowTitle() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(eyeShareDAL.Incident)
        End Get
    End Property

    ''' <summary>
    ''' CheckColumn and the Assignment lookup use the Number column as the incident key into
    ''' IncidentAssignmentDictionary.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Number"
        End Get
    End Property

    ''' <summary>
    ''' Returns the "(SELECT ...) As TTT ..." expression, not a table name. Any caller that appends
    ''' WHERE or ORDER BY therefore works against the aliased derived table.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return CustomTableName
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Sort order: State1 ascending first, then Severity descending, then the newest
    ''' Last_update_date first.
    ''' </summary>
    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "State1 , Severity DESC, Last_update_date DESC"
        End Get
    End Property

    ''' <summary>
    ''' Column list matching the derived table in TableName, including custom-field aliases.
    ''' </summary>
    Protected Overrides ReadOnly Property CustomColumnsList() As String
        Get
            Return CustomColumnNames
        End Get
    End Property

    ''' <summary>
    ''' The filter text is built from two flags: ViewAllIncidents decides whether only rows with
    ''' state1 &lt; 3 are shown, and a non-zero LoggedInUserSiteNumber adds a site filter.
    ''' </summary>
    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get

            ' Example: ViewAllIncidents False and site 4 give " state1 < 3 and site = 4".
            ' ViewAllIncidents True and site 0 give an empty string, which means no filter.
            If ViewAllIncidents = False Then
                If LoggedInUserSiteNumber = 0 Then
                    Return " state1 < 3 "
                Else
                    Return " state1 < 3 and site = " & LoggedInUserSiteNumber
                End If
            Else
                If LoggedInUserSiteNumber = 0 Then
                    Return "" 'no site
                Else
                    Return " site = " & LoggedInUserSiteNumber
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds the context menu for a single selected row. The menu Text values must stay identical
    ''' to the strings tested in ContextMenuStrip1_ItemAdded, which enables items by matching Text.
    ''' A renamed item would stay disabled or lose its rule.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems() As List(Of ToolStripItem)
        Get
            Dim menuitems As New List(Of ToolStripItem)
            Dim ActionMenu As ToolStripMenuItem
            Dim workflowSep1 As ToolStripSeparator
            Dim workflowSep2 As ToolStripSeparator

            Dim ButtonSize As Size = New Size(24, 24)


            'Manage button
            ActionMenu = New ToolStripMenuItem("Manage", Nothing, AddressOf HandleUpdate)
            With ActionMenu
                .Size = New Size(100, 25)
            End With
            ActionMenu.Image = My.Resources.osi_model_24.ToBitmap
            menuitems.Add(ActionMenu)

            ''open knowledge base Menu
            ActionMenu = New ToolStripMenuItem("Knowledge base", Nothing, AddressOf HandleKnowledgebaseDashboard)
            With ActionMenu
                .Size = New Size(100, 25)
            End With
            ActionMenu.Image = My.Resources.library_32.ToBitmap
            menuitems.Add(ActionMenu)

            'Take OwnerShip Menu
            If LoggedInUserRule = 1 Or LoggedInUserRule = 2 Then
                ' Rule values 1 and 2 both get ownership, assignment, site, reset, close and
                ' status items. Every other rule value gets only Manage, Knowledge base and View
                ' event.
                ActionMenu = New ToolStripMenuItem("Take ownership", Nothing, AddressOf HandleTakeOwnershipDashboard)
                With ActionMenu
                    .Size = New Size(100, 25)
                End With
                ActionMenu.Image = My.Resources.TakeOwnerShip24.ToBitmap
                menuitems.Add(ActionMenu)

                'Assign to Menu
                ActionMenu = New ToolStripMenuItem("Assign to", Nothing, AddressOf HandleAssignToDashboard)
                With ActionMenu
                    .Size = New Size(100, 25)
                End With
                ActionMenu.Image = My.Resources.AssignTo24.ToBitmap
                menuitems.Add(ActionMenu)

                ActionMenu = New ToolStripMenuItem("Assign site", Nothing, AddressOf HandleAssignSiteDashboard)
                With ActionMenu
                    .Size = New Size(100, 25)
                End With
                ActionMenu.Image = My.Resources.geography.ToBitmap
                menuitems.Add(ActionMenu)

                workflowSep1 = New ToolStripSeparator
                workflowSep1.Name = "toolStripSeparator1"
                With workflowSep1
                    .Size = New Size(100, 6)
                End With
                menuitems.Add(workflowSep1)


                ' The four workflow control items, and the separator after them, are added only
                ' for rule value 1.
                If LoggedInUserRule = 1 Then

                    'Run WorkFlow Menu
                    ActionMenu = New ToolStripMenuItem("Run workflow", Nothing, AddressOf HandleRunWorkflowDashboard)
                    With ActionMenu
                        .Size = New Size(100, 25)
                    End With
                    ActionMenu.Image = My.Resources.play_24.ToBitmap
                    menuitems.Add(ActionMenu)

                    'Pause WorkFlow Menu
                    ActionMenu = New ToolStripMenuItem("Pause workflow", Nothing, AddressOf HandlePauseWorkflowDashboard)
                    With ActionMenu
                        .Size = New Size(100, 25)
                    End With
                    ActionMenu.Image = My.Resources.pause_24.ToBitmap
                    menuitems.Add(ActionMenu)

                    'Stop WorkFlow Menu
                    ActionMenu = New ToolStripMenuItem("Stop workflow", Nothing, AddressOf HandleStopWorkflowDashboard)
                    With ActionMenu
                        .Size = New Size(100, 25)
                    End With
                    ActionMenu.Image = My.Resources.Stop24.ToBitmap
                    menuitems.Add(ActionMenu)

                    'Continue WorkFlow Menu
                    ActionMenu = New ToolStripMenuItem("Continue workflow", Nothing, AddressOf HandleContinueWorkflowDashboard)
                    With ActionMenu
                        .Size = New Size(100, 24)
                    End With
                    ActionMenu.Image = My.Resources.Continue24.ToBitmap
                    menuitems.Add(ActionMenu)


                    workflowSep2 = New ToolStripSeparator
                    workflowSep2.Name = "toolStripSeparator2"
                    With workflowSep2
                        .Size = New Size(100, 6)
                    End With
                    menuitems.Add(workflowSep2)

                End If
                'Reset workflow
                ActionMenu = New ToolStripMenuItem("Reset", Nothing, AddressOf HandleResetWorkflowDashboard)
                With ActionMenu
                    .Size = New Size(100, 25)
                End With
                ActionMenu.Image = My.Resources.Reset24.ToBitmap
                menuitems.Add(ActionMenu)

                'Close workflow Menu
                ActionMenu = New ToolStripMenuItem("Close", Nothing, AddressOf HandleCloseWorkflowDashboard)
                With ActionMenu
                    .Size = New Size(100, 25)
                End With
                ActionMenu.Image = My.Resources.Close24.ToBitmap
                menuitems.Add(ActionMenu)
                'Set Status message
                Dim workflowSep3 As New ToolStripSeparator
                workflowSep3.Name = "toolStripSeparator3"
                With workflowSep3
                    .Size = New Size(100, 6)
                End With
                menuitems.Add(workflowSep3)

                ActionMenu = New ToolStripMenuItem("Status message", Nothing, AddressOf HandleSetStatusMessageDashboard)
                With ActionMenu
                    .Size = New Size(100, 25)
                End With
                ActionMenu.Image = My.Resources.StatusMessage24.ToBitmap
                menuitems.Add(ActionMenu)
            End If

            ' Event viewer
            ActionMenu = New ToolStripMenuItem("View event", Nothing, AddressOf HandleViewEvent)
            With ActionMenu
                .Size = New Size(100, 25)
            End With
            ActionMenu.Image = My.Resources.layout_24.ToBitmap
            menuitems.Add(ActionMenu)

            Return menuitems
        End Get
    End Property

    ''' <summary>
    ''' Builds the menu for several selected rows. It holds only the actions that handle a list of
    ''' incidents. Every other user sees an empty menu.
    ''' </summary>
    Public Overrides ReadOnly Property MultiRowMenuItems() As List(Of ToolStripItem)
        Get
            Dim menuitems As New List(Of ToolStripItem)

            Dim ActionMenu As ToolStripMenuItem
            Dim workflowSep As ToolStripSeparator

            If LoggedInUserRule = 1 Or LoggedInUserRule = 2 Then
                'Take Owner Menu
                ActionMenu = New ToolStripMenuItem("Take ownership", Nothing, AddressOf HandleTakeOwnershipDashboard)
                With ActionMenu
                    .Size = New Size(100, 22)
                End With
                ActionMenu.Image = My.Resources.TakeOwnerShip24.ToBitmap
                menuitems.Add(ActionMenu)

                'Assign To Menu
                ActionMenu = New ToolStripMenuItem("Assign to", Nothing, AddressOf HandleAssignToDashboard)
                With ActionMenu
                    .Size = New Size(100, 22)
                End With
                ActionMenu.Image = My.Resources.AssignTo24.ToBitmap
                menuitems.Add(ActionMenu)
                ' Assign site is offered for multiple rows only when the logged-in user has site
                ' number 0.
                If LoggedInUserSiteNumber = 0 Then
                    'Assign site Menu
                    ActionMenu = New ToolStripMenuItem("Assign site", Nothing, AddressOf HandleAssignSiteDashboard)
                    With ActionMenu
                        .Size = New Size(100, 22)
                    End With
                    ActionMenu.Image = My.Resources.geography.ToBitmap
                    menuitems.Add(ActionMenu)
                End If

                workflowSep = New ToolStripSeparator
                workflowSep.Name = "toolStripSeparator1"
                With workflowSep
                    .Size = New Size(100, 6)
                End With
                menuitems.Add(workflowSep)

                'Reset workflow
                ActionMenu = New ToolStripMenuItem("Reset", Nothing, AddressOf HandleResetWorkflowDashboard)
                With ActionMenu
                    .Size = New Size(100, 22)
                End With
                ActionMenu.Image = My.Resources.Reset24.ToBitmap
                menuitems.Add(ActionMenu)

                'Close workflow Menu
                ActionMenu = New ToolStripMenuItem("Close", Nothing, AddressOf HandleCloseWorkflowDashboard)
                With ActionMenu
                    .Size = New Size(100, 22)
                End With
                ActionMenu.Image = My.Resources.Close24.ToBitmap
                menuitems.Add(ActionMenu)


            End If

            Return menuitems
        End Get
    End Property

    ''' <summary>
    ''' No menu items are shown when the click is on an empty area.
    ''' </summary>
    Public Overrides ReadOnly Property EmptyRowMenuItems() As List(Of ToolStripItem)
        Get
            Dim menuitems As New List(Of ToolStripItem)

            Return menuitems
        End Get
    End Property
    ''' <summary>
    ''' Cache for ColumnsInfoList. It is filled on first access and never rebuilt, so later edits to
    ''' DashboardColumnItemList do not reach the grid columns.
    ''' </summary>
    Dim _ColumnsInfoList As List(Of eyeShareGrid.ColumnInfo) = Nothing
    ''' <summary>
    ''' Reading this property first calls GetGridColumns, which also sets SeverityColumnExist.
    ''' </summary>
    Public Overrides ReadOnly Property ColumnsInfoList() As List(Of eyeShareGrid.ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If

            Return _ColumnsInfoList
        End Get
    End Property
#Region "Functions"
    ''' <summary>
    ''' Builds two SQL levels. The inner SELECT groups incidentsview rows and takes Max(InstanceID)
    ''' for each custom field from TBL_IncidentsData. The outer LEFT JOINs use those InstanceIDs to
    ''' fetch each custom value. This keeps one row per incident even when a custom field has
    ''' several stored values. The loop needs at least one column, because the trailing ", " is cut
    ''' with Substring(Length - 2).
    ''' </summary>
    Private Sub CreateSQLStatement()
        ' Creating SQL statement manualy instead of chaning initial query as datatable columns are fixed
        Dim ColumnsSelect As String = ""
        Dim CustomFieldsSelect As String = ""
        Dim DatabaseColumnsJoin As String = ""
        Dim AliasColumnsString As String = ""
        Dim JoinColumnsString As String = ""
        Dim CustomColumnsListString As String = ""
        Dim CustomColumnsListNoAlias As String = ""
        Dim SqlCommandToRun As String = ""
        ' Columns are handled in Position order, so the select list order matches the configured
        ' column order.
        For Each ColumnItem As ColumnItem In (From ci As ColumnItem In DashboardColumnItemList.Values Order By ci.Position)
            Dim TempColumnItemName As String = ""
            ' A CustomFieldRecordNumber of 0 marks a plain view column. Any other value is the
            ' ParameterType used to look the field up in TBL_IncidentsData.
            If ColumnItem.CustomFieldRecordNumber = 0 Then
                TempColumnItemName = " " & ColumnItem.DBField & ", "
                ColumnsSelect += TempColumnItemName
            Else
                'column is Custom Filed
                TempColumnItemName = " T" & ColumnItem.DBField & "Join.Value as " & ColumnItem.DBField & ", "
                ' Example: DBField X with record number 7 adds " Max(TX.InstanceID) as
                ' TXInstanceID, " to the inner select.
                AliasColumnsString += " Max(T" & ColumnItem.DBField & ".InstanceID) as T" & ColumnItem.DBField & "InstanceID, "
                CustomFieldsSelect += TempColumnItemName
                ' Inner join for field X: TX is matched on incident Number and ParameterType 7.
                ' Several matches are collapsed by the Max above together with the GROUP BY.
                DatabaseColumnsJoin += String.Format("LEFT OUTER JOIN dbo.TBL_IncidentsData as T{0} ON incidentsview.Number = T{0}.IncidentNumber AND T{0}.ParameterType = {1}", ColumnItem.DBField, ColumnItem.CustomFieldRecordNumber) & vbCrLf
                ' Outer join: TXJoin is looked up by the single TTT.TXInstanceID, and its Value is
                ' exposed under the name X.
                JoinColumnsString += String.Format("LEFT OUTER JOIN dbo.TBL_IncidentsData AS T{0}Join ON TTT.T{0}InstanceID = T{0}Join.InstanceID AND T{0}Join.ParameterType = {1}", ColumnItem.DBField, ColumnItem.CustomFieldRecordNumber) & vbCrLf

            End If

            CustomColumnsListString += TempColumnItemName
        Next
        ' In T-SQL, "Assignment = 0" defines a column named Assignment holding the constant 0. The
        ' real assignment text comes from IncidentAssignmentDictionary in CheckColumn. Replace
        ' changes every occurrence of the substring "Assignment" in the select list.
        ColumnsSelect = ColumnsSelect.Replace("Assignment", "Assignment = 0")
        ' Builds the GROUP BY list from the plain columns. The constant Assignment column is
        ' removed, since it cannot be grouped.
        CustomColumnsListNoAlias = ColumnsSelect.Replace("Assignment = 0,", "")

        ' TrimEnd removes any trailing commas and spaces left after the removal. Example: "
        ' Number,  Assignment = 0, " becomes " Number".
        CustomColumnsListNoAlias = CustomColumnsListNoAlias.TrimEnd(", ".ToCharArray)
        ' Drops the final ", " appended by the loop.
        CustomColumnsListString = CustomColumnsListString.Substring(0, CustomColumnsListString.Length - 2)
        SqlCommandToRun = ColumnsSelect & AliasColumnsString
        ' Drops the final ", " from either the last alias entry or, when there are no custom
        ' fields, the last plain column.
        SqlCommandToRun = SqlCommandToRun.Substring(0, SqlCommandToRun.Length - 2)
        CustomColumnNames = CustomColumnsListString
        ' Example with Number, Assignment and custom X (7): "(SELECT Number, Assignment = 0,
        ' Max(TX.InstanceID) as TXInstanceID FROM incidentsview LEFT OUTER JOIN ... TX ... GROUP
        ' BY Number) As TTT LEFT OUTER JOIN ... TXJoin ...".
        CustomTableName = String.Format("(SELECT {0} FROM incidentsview {1} GROUP BY {2}) As TTT {3}", SqlCommandToRun, DatabaseColumnsJoin, CustomColumnsListNoAlias, JoinColumnsString)
    End Sub

    ''' <summary>
    ''' Builds one ColumnInfo per configured column. It picks the data type, width and editability
    ''' from the DBField name and records whether Severity is present.
    ''' </summary>
    Private Function GetGridColumns() As List(Of eyeShareGrid.ColumnInfo)

        Dim columns As List(Of eyeShareGrid.ColumnInfo) = New List(Of eyeShareGrid.ColumnInfo)


        For Each ColumnItem In DashboardColumnItemList.Values

            Dim Editable As Boolean = True
            ' Hidden columns get width 0 and all others get the large value 2147483646. Theevent
            ' is raised to Integer.MaxValue below.
            Dim ColumnWidth As Integer = IIf(ColumnItem.Hidden = True, 0, 2147483646)
            Dim ColumnDataType As Type = GetType(String)
            ' These four columns hold codes that CheckColumn replaces with Bitmap icons, so the
            ' grid must type them as Bitmap.
            If ColumnItem.DBField = "State1" Or ColumnItem.DBField = "Object_Type" Or ColumnItem.DBField = "WorkflowState" Or ColumnItem.DBField = "RemarkNumber" Then
                ColumnDataType = GetType(System.Drawing.Bitmap)
            End If
            If ColumnItem.DBField = "Severity" Then SeverityColumnExist = True

            If ColumnItem.DBField = "Theevent" Then ColumnWidth = Integer.MaxValue
            ' Dates, the event text, the computed Assignment markup and TTRAVG are marked not
            ' editable. Every other column is editable.
            If ColumnItem.DBField = "Last_update_date" Or ColumnItem.DBField = "DateOpen" Or ColumnItem.DBField = "Theevent" Or ColumnItem.DBField = "Assignment" Or ColumnItem.DBField = "TTRAVG" Then
                Editable = False
            End If
            columns.Add(SetColumn(ColumnItem.DBField, ColumnItem.DisplayName, ColumnDataType, ColumnItem.Size, ColumnWidth, False, ColumnItem.Filter, Editable, ColumnItem.Sort))
        Next
        Return columns
    End Function
    ''' <summary>
    ''' Converts a raw cell value into what the grid displays, and colors and sizes rows as a side
    ''' effect. It returns "" when the column index has no name, and returns the raw value for any
    ''' column not listed below.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        Dim ColumnName As String = GetColumnNameByIndex(ColumnIndex)
        If ColumnName IsNot Nothing Then
            ' Row coloring runs once per row: when the row index differs from the previous call,
            ' and always for row 0.
            If LastRowIndexNumber <> RowIndex OrElse RowIndex = 0 Then
                LastRowIndexNumber = RowIndex
                If SeverityColumnExist Then
                    Dim SeverityValue As Integer = GetCellValue(RowIndex, "Severity")
                    ' The integer Severity is used as an index into DashboardSeveritiesColor1, and
                    ' the name found there is turned into a Color by Color.FromName.
                    RowColor(RowIndex, System.Drawing.Color.FromName(DashboardSeveritiesColor1(SeverityValue)))
                End If
            End If
            Select Case ColumnName
                Case "DateOpen", "Last_update_date"
                    ' Dates pass through DisplayTimeForDashboard and are formatted with the
                    ' current thread culture.
                    Return DisplayTimeForDashboard(ColumnData).ToString(System.Threading.Thread.CurrentThread.CurrentCulture)
                Case "State1"
                    Dim bm As Bitmap
                    ' Codes 1 and 4 show Down, 2 and 5 show Warning, and 3 and 6 show UP. Any
                    ' other value falls back to Down. The Tag holds the label text.
                    Select Case ColumnData
                        Case 1 'Down
                            bm = My.Resources.Down.ToBitmap
                            bm.Tag = "Down"
                        Case 2
                            bm = My.Resources.Warning.ToBitmap
                            bm.Tag = "Warning"
                        Case 3 'UP
                            bm = My.Resources.UP.ToBitmap
                            bm.Tag = "UP"
                        Case 4 'Down
                            bm = My.Resources.Down.ToBitmap
                            bm.Tag = "Down"
                        Case 5
                            bm = My.Resources.Warning.ToBitmap
                            bm.Tag = "Warning"
                        Case 6 'UP
                            bm = My.Resources.UP.ToBitmap
                            bm.Tag = "UP"
                        Case Else
                            bm = My.Resources.Down.ToBitmap
                            bm.Tag = "Down"

                    End Select
                    Return bm
                Case "Object_Type"
                    Dim bm As Bitmap
                    ' Object_Type 0 is tagged Device, 1 Service and 10 Problem. Unknown codes
                    ' display as Device.
                    Select Case ColumnData
                        Case 0
                            bm = My.Resources.server_24.ToBitmap
                            bm.Tag = "Device"
                        Case 1
                            bm = My.Resources.process_24.ToBitmap
                            bm.Tag = "Service"
                        Case 10
                            bm = My.Resources.fix_24.ToBitmap
                            bm.Tag = "Problem"
                        Case Else
                            bm = My.Resources.server_24.ToBitmap
                            bm.Tag = "Device"
                    End Select
                    Return bm
                Case "WorkflowState"
                    Dim bm As Bitmap
                    ' A null WorkflowState shows the blank icon with an empty tag. Codes 4 and 6
                    ' both show Stopped.
                    If ColumnData Is DBNull.Value Then
                        bm = My.Resources.Clear24ico.ToBitmap
                        bm.Tag = ""
                    Else
                        Select Case ColumnData
                            Case 1
                                bm = My.Resources.play_24.ToBitmap
                                bm.Tag = "Running"
                            Case 2 ' completed
                                bm = My.Resources.Done24.ToBitmap
                                bm.Tag = "Completed"
                            Case 3
                                bm = My.Resources.pause_24.ToBitmap
                                bm.Tag = "Paused"

                            Case 4, 6
                                bm = My.Resources.Stop24.ToBitmap
                                bm.Tag = "Stopped"

                            Case 5
                                bm = My.Resources.WFWarning24.ToBitmap
                                bm.Tag = "Warning"
                            Case Else
                                bm = My.Resources.Clear24ico.ToBitmap
                                bm.Tag = ""
                        End Select
                    End If


                    Return bm
                Case "RemarkNumber"
                    Dim bm As Bitmap
                    If ColumnData Is DBNull.Value Then
                        bm = My.Resources.Clear24ico.ToBitmap
                        bm.Tag = ""

                    Else
                        bm = My.Resources.notes_32.ToBitmap
                        bm.Tag = "Remark"
                    End If
                    Return bm

                Case "TTRAVG"
                    ' TTRAVG holds seconds and is shown as short text by SecondsToText.
                    Return SecondsToText(CInt(ColumnData), Enumerations.TextFormats.Short)
                Case "Severity"
                    ' Severity and Site are looked up by integer, so a value outside the names
                    ' table or unknown to GetSiteName fails in those lookups.
                    Return DashboardSeveritiesNames(CInt(ColumnData))
                Case "Site"
                    Return GetInfo.GetSiteName(CInt(ColumnData))
                Case "Assignment"
                    ' Looks up the row's Number in the assignment dictionary and renders one
                    ' colored line per assignment. Status 2 is red, 3 orange, 4 green and 5 blue.
                    ' Other statuses add no text.
                    Dim DashboardAssignmentListLocal As List(Of IncidentAssignment) = Nothing
                    IncidentAssignmentDictionary.TryGetValue(GetCellValue(RowIndex, "Number"), DashboardAssignmentListLocal)
                    Dim AssignmentString As String = ""
                    If DashboardAssignmentListLocal IsNot Nothing AndAlso DashboardAssignmentListLocal.Count > 0 Then
                        ' The row is sized by the full list count, including any statuses that
                        ' produced no text. Example: statuses 2 and 4 for users A and B give
                        ' "<font color="Red">A</font><br/><font color="Green">B</font><br/>" and
                        ' RowSize(row, 2).
                        RowSize(RowIndex, DashboardAssignmentListLocal.Count)
                        For I As Integer = 0 To DashboardAssignmentListLocal.Count - 1
                            Select Case DashboardAssignmentListLocal(I).Status ' need to be changed to right status in future development
                                Case 2 'Escalated
                                    AssignmentString += "<font color=""Red"">" & DashboardAssignmentListLocal(I).Name & "</font><br/>"
                                Case 3 'Escalation cleared
                                    AssignmentString += "<font color=""Orange"">" & DashboardAssignmentListLocal(I).Name & "</font><br/>"
                                Case 4 'Owned
                                    AssignmentString += "<font color=""Green"">" & DashboardAssignmentListLocal(I).Name & "</font><br/>"
                                Case 5 'Closed
                                    AssignmentString += "<font color=""Blue"">" & DashboardAssignmentListLocal(I).Name & "</font><br/>"
                            End Select
                        Next
                        Return AssignmentString
                    Else
                        ' Incidents without assignments get a row size of 1 and an empty cell.
                        RowSize(RowIndex, 1)
                        Return Nothing
                    End If
                Case Else
                    Return ColumnData
            End Select
        End If

        Return ""
    End Function
#End Region
#Region "Update Incident from Grid"

    ''' <summary>
    ''' Opens the incident management window for the first selected row only, passing its key
    ''' fields. It is shown modeless with Show, unlike the other handlers.
    ''' </summary>
    Protected Overrides Sub HandleUpdate(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim updateEvents As New IncidentManagemenet(IncidentList(0).GetCellData("Number"), IncidentList(0).GetCellData("Object_Type"), IncidentList(0).GetCellData("Severity"), IncidentList(0).GetCellData("Site"), IncidentList(0).GetCellData("TTRAVG"), IncidentList(0).GetCellData("Eventnumber"))
            updateEvents.Show(ParentForm)
        Catch ex As Exception
            ' On any failure, including no selected row, the handler reloads the grid with an
            ' empty search text and logs the error description.
            ReloadData("")
            writelog(2, "Log details view error " & Err.Description)
        End Try
    End Sub
#End Region
#Region "Operate on Incident from Dashboard"

    ''' <summary>
    ''' Opens the knowledge base view for the first selected incident as a modal dialog. The second
    ''' argument is 0.
    ''' </summary>
    Protected Sub HandleKnowledgebaseDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim update_KnowledgeBase As New KnowledgeBaseViews(IncidentList(0).GetCellData("Number"), 0)
            update_KnowledgeBase.ShowDialog(ParentForm)
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to open knowledge base from dashboard " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Collects Number and Eventnumber from every selected row, so ownership can be taken for
    ''' several incidents in one dialog.
    ''' </summary>
    Protected Sub HandleTakeOwnershipDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim TakeOwnerShipList As New List(Of TakeOwnershipItem)
            For Each Incident As MyDataRow In IncidentList
                TakeOwnerShipList.Add(New TakeOwnershipItem(Incident.GetCellData("Number"), Incident.GetCellData("Eventnumber")))
            Next

            Dim update_takeOwnership As New TakeOwnership(TakeOwnerShipList)
            update_takeOwnership.ShowDialog(ParentForm)
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to open take ownership " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as take ownership: every selected row becomes an AssigntoItem for the Assigntos
    ''' dialog.
    ''' </summary>
    Protected Sub HandleAssignToDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim AssignToList As New List(Of AssigntoItem)
            For Each Incident As MyDataRow In IncidentList
                AssignToList.Add(New AssigntoItem(Incident.GetCellData("Number"), Incident.GetCellData("Eventnumber")))
            Next
            Dim update_AssignTo As New Assigntos(AssignToList)
            update_AssignTo.ShowDialog(ParentForm)
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to open assign to " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' All selected incident numbers are passed together. The current site shown in the dialog
    ''' comes from the first row only.
    ''' </summary>
    Protected Sub HandleAssignSiteDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim objectsList1 As New List(Of Integer)
            For Each Incident As MyDataRow In IncidentList
                objectsList1.Add(Incident.GetCellData("Number"))
            Next
            Dim assign_site_Incident As New AssignSite(objectsList1, IncidentList(0).GetCellData("Site"))
            assign_site_Incident.ShowDialog(ParentForm)
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to open assign site " & Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Workflow runs only for the first selected row. The multi-row menu does not offer this item.
    ''' </summary>
    Protected Sub HandleRunWorkflowDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim Run_workflow As New RunWorkflows(IncidentList(0).GetCellData("Number"), IncidentList(0).GetCellData("Eventnumber"))
            Run_workflow.ShowDialog(ParentForm)
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to open run workflow " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, with text built from the row kind. Types 0 and 1 use the incident
    ''' name, and type 10 uses the problem name and description. The server call is made only when
    ''' NotificationResult is 2.
    ''' </summary>
    Protected Sub HandlePauseWorkflowDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim notifi As New Notification
            Select Case IncidentList(0).GetCellData("Object_Type")
                Case 0, 1
                    notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Pause workflow for " & get_incident_Name(IncidentList(0).GetCellData("Number")) & "?", Notification.DialogModeEnum.ShowDialog, ParentForm)
                Case 10
                    notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Pause workflow for " & get_problem_name_by_incident(IncidentList(0).GetCellData("Number")) & " - " & get_problem_description_by_incident(IncidentList(0).GetCellData("Number")) & "?", Notification.DialogModeEnum.ShowDialog, ParentForm)
            End Select
            ' NotificationResult is a shared value set by the notification dialog. The code treats
            ' 2 as confirmation here and in the stop, continue and reset handlers.
            If Public_Subs.NotificationResult = 2 Then
                Server.PauseWF(IncidentList(0).GetCellData("Number"), LoggedInUserNumber, IncidentList(0).GetCellData("Eventnumber"), ParentForm)
            End If
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to open pause workflow in dashboard " & Err.Description)
        End Try
    End Sub
    Protected Sub HandleStopWorkflowDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim notifi As New Notification
            Select Case IncidentList(0).GetCellData("Object_Type")
                Case 0, 1
                    notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Stop workflow for " & get_incident_Name(IncidentList(0).GetCellData("Number")) & "?", Notification.DialogModeEnum.ShowDialog, ParentForm)
                Case 10
                    notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Stop workflow for " & get_problem_name_by_incident(IncidentList(0).GetCellData("Number")) & " - " & get_problem_description_by_incident(IncidentList(0).GetCellData("Number")) & "?", Notification.DialogModeEnum.ShowDialog, ParentForm)
            End Select
            If Public_Subs.NotificationResult = 2 Then
                Server.StopWF(IncidentList(0).GetCellData("Number"), LoggedInUserNumber, IncidentList(0).GetCellData("Eventnumber"), ParentForm)
            End If
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to stop workflow in dashboard " & Err.Description)
        End Try
    End Sub
    Protected Sub HandleContinueWorkflowDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim notifi As New Notification
            Select Case IncidentList(0).GetCellData("Object_Type")
                Case 0, 1
                    notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Continue workflow for " & get_incident_Name(IncidentList(0).GetCellData("Number")) & "?", Notification.DialogModeEnum.ShowDialog, ParentForm)
                Case 10
                    notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Continue workflow for " & get_problem_name_by_incident(IncidentList(0).GetCellData("Number")) & " - " & get_problem_description_by_incident(IncidentList(0).GetCellData("Number")) & "?", Notification.DialogModeEnum.ShowDialog, ParentForm)
            End Select
            If Public_Subs.NotificationResult = 2 Then
                Server.ContinueWF(IncidentList(0).GetCellData("Number"), LoggedInUserNumber, IncidentList(0).GetCellData("Eventnumber"), ParentForm)
            End If
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to open continue workflow in dashboard " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the selection into incidents (Object_Type 0 or 1) and problems (10). Each group is
    ''' sent to the server in a single batch call, and the multi-selection is cleared afterwards.
    ''' </summary>
    Protected Sub HandleResetWorkflowDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim notifi As New Notification
            Dim ResetIncidentList As New List(Of Integer)
            Dim ResetProblemList As New List(Of Integer)
            ' A single row gets a named prompt and is added to a list only if confirmed.
            If IncidentList.Count = 1 Then
                Select Case IncidentList(0).GetCellData("Object_Type")
                    Case 0, 1
                        notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Reset incident " & get_incident_Name(IncidentList(0).GetCellData("Number")) & "?", Notification.DialogModeEnum.ShowDialog, ParentForm)
                        If Public_Subs.NotificationResult = 2 Then
                            ResetIncidentList.Add(IncidentList(0).GetCellData("Number"))
                        End If
                    Case 10
                        notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Reset problem " & get_problem_name_by_incident(IncidentList(0).GetCellData("Number")) & " - " & get_problem_description_by_incident(IncidentList(0).GetCellData("Number")) & "?", Notification.DialogModeEnum.ShowDialog, ParentForm)
                        If Public_Subs.NotificationResult = 2 Then
                            ResetProblemList.Add(IncidentList(0).GetCellData("Number"))
                        End If

                End Select
            Else
                ' For several rows, one generic prompt is chosen from the mix of kinds present.
                ' Rows with other Object_Type values are ignored in both the prompt and the lists.
                Dim ResetIncidentExist As Boolean = False
                Dim ResetProblemExist As Boolean = False
                For Each Incident As MyDataRow In IncidentList
                    If Incident.GetCellData("Object_Type") = 0 Or Incident.GetCellData("Object_Type") = 1 Then
                        ResetIncidentExist = True
                    ElseIf Incident.GetCellData("Object_Type") = 10 Then
                        ResetProblemExist = True
                    End If
                Next
                If ResetIncidentExist = True And ResetProblemExist = True Then
                    notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Reset problems and incidents?", Notification.DialogModeEnum.ShowDialog, ParentForm)
                ElseIf ResetIncidentExist = True And ResetProblemExist = False Then
                    notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Reset incidents?", Notification.DialogModeEnum.ShowDialog, ParentForm)
                ElseIf ResetIncidentExist = False And ResetProblemExist = True Then
                    notifi.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Reset problems?", Notification.DialogModeEnum.ShowDialog, ParentForm)
                End If
                ' Example: rows of types 0, 10 and 1 produce "Reset problems and incidents?". On
                ' confirmation the first and third numbers go to ResetIncidentList and the second
                ' to ResetProblemList.
                If Public_Subs.NotificationResult = 2 Then
                    For Each Incident As MyDataRow In IncidentList
                        Select Case Incident.GetCellData("Object_Type")
                            Case 0, 1
                                ResetIncidentList.Add(Incident.GetCellData("Number"))

                            Case 10
                                ResetProblemList.Add(Incident.GetCellData("Number"))
                        End Select
                    Next
                End If
            End If
            If ResetIncidentList.Count > 0 Then
                Server.ResetIncident(ResetIncidentList, Public_Subs.LoggedInUserNumber, ParentForm)
            End If
            If ResetProblemList.Count > 0 Then
                Server.ResetProblem(ResetProblemList, Public_Subs.LoggedInUserNumber, ParentForm)
            End If
            ClearMultiSelection()
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to reset incident in dashboard " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Closes every selected incident through one CloseIncidents dialog, owned by this control,
    ''' then clears the multi-selection.
    ''' </summary>
    Protected Sub HandleCloseWorkflowDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim incidentsList As New List(Of Integer)
            For Each Incident As MyDataRow In IncidentList
                incidentsList.Add(Incident.GetCellData("Number"))
            Next
            Dim close_incident As New CloseIncidents(incidentsList, 0)
            close_incident.ShowDialog(Me)
            ClearMultiSelection()
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to close incident in dashboard " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the status message dialog for the first selected row, owned by this control.
    ''' </summary>
    Protected Sub HandleSetStatusMessageDashboard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim status_Message As New StatusMessage(IncidentList(0).GetCellData("Number"), IncidentList(0).GetCellData("Eventnumber"))
            status_Message.ShowDialog(Me)
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to set status message to an incident in dashboard " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the raw Theevent text of the first selected row in a DetailedMessage dialog.
    ''' </summary>
    Protected Sub HandleViewEvent(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            Dim strsmyevent As New DetailedMessage(IncidentList(0).GetCellData("Theevent"))
            strsmyevent.ShowDialog(Me)
        Catch ex As Exception
            ReloadData("")
            writelog(2, "Unable to set view event on dashboard " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each item added to the context menu. The item is first disabled if its Text is in
    ''' the list, then re-enabled only when the selection satisfies that action's rule. Items such
    ''' as Manage and View event are never disabled here.
    ''' </summary>
    Protected Overrides Sub ContextMenuStrip1_ItemAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
        Try
            If e.Item.Text = "Take ownership" Then e.Item.Enabled = False
            If e.Item.Text = "Assign to" Then e.Item.Enabled = False
            If e.Item.Text = "Run workflow" Then e.Item.Enabled = False
            If e.Item.Text = "Stop workflow" Then e.Item.Enabled = False
            If e.Item.Text = "Pause workflow" Then e.Item.Enabled = False
            If e.Item.Text = "Continue workflow" Then e.Item.Enabled = False
            If e.Item.Text = "Reset" Then e.Item.Enabled = False
            If e.Item.Text = "Close" Then e.Item.Enabled = False
            If e.Item.Text = "Status message" Then e.Item.Enabled = False
            If e.Item.Text = "Knowledge base" Then e.Item.Enabled = False
            If e.Item.Text = "Assign site" Then e.Item.Enabled = False
            Dim incidentState1 As Integer
            Dim objectState1 As Integer
            Dim workflowstate As Integer
            ' State, type and workflow values come from the first selected row. With no selection,
            ' IncidentList(0) throws, the catch logs it, and the items disabled above stay
            ' disabled.
            Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
            incidentState1 = IncidentList(0).GetCellData("State1")
            objectState1 = IncidentList(0).GetCellData("Object_Type")
            ' A null WorkflowState leaves workflowstate at 0, which counts as "no workflow" in the
            ' checks below.
            If Not (IncidentList(0).GetCellData("WorkflowState") Is DBNull.Value) Then workflowstate = IncidentList(0).GetCellData("WorkflowState")
            ' For a single row, each action is enabled only while State1 < 3, the state the code
            ' treats as open.
            If IncidentList.Count = 1 Then
                ''Check knowledge base
                If e.Item.Text = "Knowledge base" Then
                    If (GetInfo.KnowledgeBase_Exist(IncidentList(0).GetCellData("Number"))) = True Then
                        e.Item.Enabled = True
                    End If
                End If

                ' Check Incident State 1 and Severity that have same order in bitMap
                If e.Item.Text = "Take ownership" Then
                    ' Take ownership stays disabled if any assignment with status 4 (owned)
                    ' already belongs to the logged-in user. Exit Sub leaves the item disabled.
                    If incidentState1 < 3 Then ' if incident is open
                        Dim takeown As Boolean = True
                        Dim DashboardAssignmentListLocal As List(Of IncidentAssignment) = Nothing
                        IncidentAssignmentDictionary.TryGetValue(IncidentList(0).GetCellData("Number"), DashboardAssignmentListLocal)
                        If DashboardAssignmentListLocal IsNot Nothing AndAlso DashboardAssignmentListLocal.Count > 0 Then
                            For Each IncidentAssignment As IncidentAssignment In DashboardAssignmentListLocal

                                Select Case IncidentAssignment.Status ' need to be changed to right status in future development
                                    Case 4 'Owned
                                        If IncidentAssignment.UserNumber = LoggedInUserNumber Then
                                            takeown = False
                                        End If
                                End Select
                                If takeown = False Then
                                    Exit For
                                End If

                            Next
                        End If
                        If Not takeown Then Exit Sub
                        e.Item.Enabled = True
                    End If
                End If


                If e.Item.Text = "Assign to" Then
                    If incidentState1 < 3 Then ' if incident is open
                        e.Item.Enabled = True
                    End If
                End If



                If e.Item.Text = "Run workflow" Then
                    If incidentState1 < 3 Then
                        ' Run is allowed with no workflow (0) or after completion, stop or warning
                        ' states. Pause needs state 1 (running), Stop needs 1 or 3, and Continue
                        ' needs 3 (paused).
                        Select Case workflowstate
                            Case 0, 2, 5, 4, 6
                                e.Item.Enabled = True
                        End Select
                    End If
                End If
                If e.Item.Text = "Pause workflow" Then
                    If incidentState1 < 3 Then
                        If workflowstate = 1 Then e.Item.Enabled = True
                    End If
                End If


                If e.Item.Text = "Stop workflow" Then
                    If incidentState1 < 3 And (workflowstate = 1 Or workflowstate = 3) Then
                        e.Item.Enabled = True
                    End If
                End If
                If e.Item.Text = "Continue workflow" Then
                    If incidentState1 < 3 And workflowstate = 3 Then e.Item.Enabled = True
                End If

                If e.Item.Text = "Reset" Or e.Item.Text = "Status message" Then
                    If incidentState1 < 3 Then ' if incident is open
                        e.Item.Enabled = True
                    End If
                End If
                If e.Item.Text = "Close" Then
                    ' Close also requires Object_Type < 3, so problem rows (10) cannot be closed
                    ' from this menu.
                    If objectState1 < 3 And incidentState1 < 3 Then ' if incident is open
                        e.Item.Enabled = True
                    End If
                End If
                If e.Item.Text = "Assign site" Then
                    If incidentState1 < 3 Then ' if incident is open
                        e.Item.Enabled = True
                    End If
                End If
            ElseIf e.Item.Text = "Assign site" Or e.Item.Text = "Assign to" Or e.Item.Text = "Take ownership" Or e.Item.Text = "Reset" Or e.Item.Text = "Close" Then
                ' For several rows, these five actions are enabled only when no selected row has
                ' State1 > 2. Close is additionally blocked by any problem row. The flag name
                ' IncidentsExist actually marks that a blocking row was found.
                Dim IncidentsExist As Boolean = False
                Dim problemExist As Boolean = False
                For Each Incident As MyDataRow In IncidentList
                    If Incident.GetCellData("Object_Type") = 10 AndAlso e.Item.Text = "Close" Then
                        IncidentsExist = True
                        Exit For
                    End If
                    If Incident.GetCellData("State1") > 2 Then
                        IncidentsExist = True
                        Exit For
                    End If
                Next
                If IncidentsExist = False Then
                    e.Item.Enabled = True

                End If
            End If
        Catch ex As Exception
            writelog(2, "Dashboard context menu opening error " & Err.Description)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' The grid's refresh event forwards to RefreshDashboard.
    ''' </summary>
    Protected Overrides Sub HandelRefresh(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshDashboard()
    End Sub
    ''' <summary>
    ''' Polls the server for changed dashboard rows while ServerAliveCounter is 0. After a failure
    ''' it skips polls until the counter wraps back to 0.
    ''' </summary>
    Public Sub RefreshDashboard()

        Try
            If ServerAliveCounter = 0 Then
                'Check if there is rows to refresh and then get ids of the rows to refresh
                AutomaticRefreshCounter += 1
                ' Asks the server which rows of this dashboard changed. A non-empty list triggers
                ' a reload of both the assignments and the grid data.
                Dim IncidentRefreshList As List(Of Integer) = Server.GetDashboardRefreshList(DashboardID, ParentForm)
                If IncidentRefreshList IsNot Nothing AndAlso IncidentRefreshList.Count > 0 Then
                    Try
                        IncidentAssignmentLock.EnterWriteLock()
                        IncidentAssignmentDictionary = Server.GetAssigmentList(ParentForm)
                    Finally
                        IncidentAssignmentLock.ExitWriteLock()
                    End Try
                    ' Assignments are reloaded before ReloadData so that CheckColumn renders the
                    ' Assignment column from fresh data.
                    ReloadData(SearchText)
                    DashboardForm.RefreshCharts = True
                Else
                    ' Without changes, a full reload is forced on every 16th call: the counter
                    ' goes from 1 to 16, and at 16 it resets to 0 and reloads. The counter is not
                    ' reset by change-driven reloads.
                    If AutomaticRefreshCounter > 15 Then
                        AutomaticRefreshCounter = 0
                        ReloadData(SearchText)
                        DashboardForm.RefreshCharts = True
                    End If
                End If
                ServerKeepAlive = True
            Else
                ' After a failure the counter starts at 1 and increases on each call. The 30th
                ' call sets it to 31, which wraps it to 0, so the 31st call polls again.
                ServerAliveCounter += 1
                If ServerAliveCounter > 30 Then
                    ServerAliveCounter = 0

                End If
            End If

        Catch
            ' Any error while polling marks the server as not alive and starts the back-off count
            ' at 1.
            ServerKeepAlive = False
            ServerAliveCounter = 1
        End Try
    End Sub

    ''' <summary>
    ''' Stores the grid settings string from SetSettings, passed through cont, in this user's
    ''' DashboardSettings row. As an UPDATE, it changes nothing when that row does not exist.
    ''' </summary>
    Public Sub SaveSettings()
        Dim Settings = SetSettings()
        ExecuteSQLStmt("update TBL_Dashboard_Settings set Value = '" & cont(Settings) & "'  where Name = 'DashboardSettings' and UserNumber = " & LoggedInUserNumber)
        Return
    End Sub
    ''' <summary>
    ''' Reads this user's DashboardSettings value, which is a Base64 string, decodes it to bytes and
    ''' hands them to GetSettings. A missing row, a null value or an empty string leaves the current
    ''' settings untouched. Errors are only logged.
    ''' </summary>
    Public Sub LoadSettings()
        Dim SettingValue() As Byte
        Dim StringSettingValue As String = ""
        Try
            Using sqlConnection1 As New SqlConnection(connectionstring)
                ' The user number is passed as a parameter, converted to text.
                Using cmd As New SqlCommand("SELECT Value FROM TBL_Dashboard_Settings Where UserNumber = @UserNumber and Name = 'DashboardSettings'", sqlConnection1)
                    cmd.Parameters.AddWithValue("@UserNumber", CStr(LoggedInUserNumber))
                    sqlConnection1.Open()
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        If reader.Read AndAlso (Not reader("Value") Is DBNull.Value) Then
                            StringSettingValue = reader("Value")
                        End If
                    End Using
                End Using
            End Using
            If Not StringSettingValue = "" Then
                SettingValue = System.Convert.FromBase64String(StringSettingValue)
                GetSettings(SettingValue)
            End If
        Catch
            writelog(2, "Unable to load dashboard settings " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the Eventnumber only when exactly one row is selected. With no selection or several
    ''' selected rows it returns "".
    ''' </summary>
    Public Function GetEventNumber() As String
        Dim IncidentList As List(Of MyDataRow) = GetSelectedRowsData()
        If IncidentList.Count = 1 Then
            Return IncidentList(0).GetCellData("Eventnumber")
        Else
            Return ""
        End If
    End Function
    Public Sub ClearGridSorting()
        ClearSorting()
    End Sub
    ''' <summary>
    ''' Reloads the assignment dictionary from the server under the write lock, for callers outside
    ''' the refresh cycle.
    ''' </summary>
    Public Sub ReloadDashboardAssignments()
        Try
            IncidentAssignmentLock.EnterWriteLock()
            IncidentAssignmentDictionary = Server.GetAssigmentList(ParentForm)
        Finally
            IncidentAssignmentLock.ExitWriteLock()
        End Try
    End Sub
End Class
