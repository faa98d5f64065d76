' Shows the workflow rows of one folder in a grid and lets the user create, edit, delete, copy,
' import, export, run and move them. The workflow type is fixed when the control is built, and so
' is the folder ID unless it is set again. Together they drive the row filter, the menu text,
' which server toolbox call feeds the designer dialog, and whether license calls and the Run and
' "New From Template" items appear. Each handler reads the selected rows by the "Pnumber", "Name"
' or "Xoml" cells, does its work through the designer dialog, the server or a data context, and
' then calls ReloadData("") to refresh the grid. Selected rows dragged onto another folder are
' moved through the nested WorkflowDragData class.
Imports System.Linq
Imports eyeshareDAL
Imports eyeShareGrid
Imports WorkflowDesigner

Public Class WorkflowsControl
    Inherits Grid

    ''' <summary>
    ''' The type goes straight into the field, which has no setter, so it stays as given for the
    ''' control's lifetime. The folder ID goes through its public property, so it can be reassigned
    ''' later and InitialSearchQuery will pick up the new value on its next read.
    ''' </summary>
    Public Sub New(ByVal TheWorkflowFolderID As Integer, ByVal TheWorkflowType As EWorkflowType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.WorkflowFolderID = TheWorkflowFolderID
        _TheWorkflowType = TheWorkflowType


    End Sub

    ''' <summary>
    ''' Besides picking labels and toolboxes, the value is handed to DesignerShell. [Enum].Parse
    ''' targets EWorkflowType itself, so it gives back the same value, and the CType that follows
    ''' must map it onto the designer's WorkflowType.
    ''' </summary>
    Public Enum EWorkflowType
        Standard
        Snippet
        Template
    End Enum
    ''' <summary>
    ''' Read by both menu builders, every handler and each WorkflowDragData created in GetDragData.
    ''' </summary>
    Private _TheWorkflowType As EWorkflowType


    Private _WorkflowFolderID As Integer
    Public Property WorkflowFolderID() As Integer
        Get
            Return _WorkflowFolderID
        End Get
        Set(ByVal value As Integer)
            _WorkflowFolderID = value
        End Set
    End Property
    Public Overrides ReadOnly Property MyConnectionString() As String
        Get
            Return connectionstring
        End Get
    End Property

    ''' <summary>
    ''' This override and the ones after it tell the base grid which entity, table, key column, name
    ''' column and sort column to use. "Pnumber" is also the key every handler here reads to find a
    ''' workflow.
    ''' </summary>
    Public Overrides ReadOnly Property DashboardDataType() As System.Type
        Get
            Return GetType(eyeShareDAL.Plan)
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryColumnName() As String
        Get
            Return "Pnumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Plans"
        End Get
    End Property

    Public Overrides ReadOnly Property GridName() As String
        Get
            Return "Workflows"
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnToSortBy() As String
        Get
            Return "Name"
        End Get
    End Property
    ''' <summary>
    ''' Filter fragment for the base grid's first query, built from the current folder ID. Folder 7
    ''' gives " WorkflowFolderId = 7". The value is an Integer, so only digits and a sign can reach
    ''' the text.
    ''' </summary>
    Protected Overrides ReadOnly Property InitialSearchQuery() As String
        Get
            Return " WorkflowFolderId = " & _WorkflowFolderID.ToString
        End Get
    End Property

    ''' <summary>
    ''' A new drag object is built on every read, carrying this control and its type. Its DragData
    ''' list is not filled here, and it must be assigned before WorkflowMoveFolder loops over it.
    ''' </summary>
    Protected Overrides ReadOnly Property GetDragData() As IDragData
        Get
            Dim _do As New WorkflowDragData(Me, _TheWorkflowType)
            Return _do
        End Get
    End Property

    ''' <summary>
    ''' Carries dragged rows together with the grid they came from, so the drop target can move them
    ''' and have that source grid reload.
    ''' </summary>
    Public Class WorkflowDragData
        Implements IDragData

        Private _owner As WorkflowsControl
        Private _MyRows As List(Of MyDataRow)
        Public Sub New(ByVal TheOwner As WorkflowsControl, ByVal TheWorkflowType As EWorkflowType)
            _owner = TheOwner
            WorkflowType = TheWorkflowType
        End Sub
        Public ReadOnly Property Owner() As WorkflowsControl
            Get
                Return _owner
            End Get
        End Property

        Private _WorkflowType As EWorkflowType
        Public Property WorkflowType() As EWorkflowType
            Get
                Return _WorkflowType
            End Get
            Set(ByVal value As EWorkflowType)
                _WorkflowType = value
            End Set
        End Property


        Public Property DragData() As List(Of MyDataRow) Implements IDragData.DragData
            Get
                Return _MyRows
            End Get
            Set(ByVal value As List(Of MyDataRow))
                _MyRows = value
            End Set
        End Property

        ''' <summary>
        ''' Moves every dragged workflow into the given folder using a single data context. Each row
        ''' is found by its Pnumber cell. Changes are saved once after the loop, so an exception
        ''' partway through (for example a missing row in Single) saves nothing. The Finally block
        ''' disposes the context on every path, and with no Catch the exception still reaches the
        ''' caller.
        ''' </summary>
        Public Sub WorkflowMoveFolder(ByVal NewWorkflowFolderID As Integer)
            Dim dbp As eyeShareDAL.DashboardDataAccessContext
            dbp = DashboardDataProvider.GetDashBoardData
            Try
                For Each Workflow As MyDataRow In DragData
                    Dim WorkflowNumber As Integer
                    WorkflowNumber = Workflow.GetCellData("Pnumber")
                    Dim WorkflowToMove As eyeShareDAL.Plan
                    ' Single throws if no Plans row, or more than one, has this number.
                    WorkflowToMove = (From Itemtosearch In dbp.Plans Where Itemtosearch.Pnumber = WorkflowNumber).Single
                    WorkflowToMove.WorkflowFolderID = NewWorkflowFolderID
                Next
                dbp.SubmitChanges()
                ' Reloads the grid the rows were dragged from, not the grid they were dropped on.
                _owner.ReloadData("")
            Finally
                If dbp IsNot Nothing Then
                    dbp.Dispose()
                End If
            End Try
        End Sub
    End Class


    Protected Overrides ReadOnly Property Name_ColumnName() As String
        Get
            Return "Name"
        End Get
    End Property

    ''' <summary>
    ''' Adds the copy and run panels after whatever panels the base grid supplies, so the base
    ''' panels keep their order.
    ''' </summary>
    Protected Overrides ReadOnly Property TopPanels() As List(Of IPanelClickedButton)
        Get
            Dim Panels As List(Of IPanelClickedButton)
            Panels = MyBase.TopPanels
            Dim GridCopyPanel As New GridCopyPanel(Me)
            Panels.Add(GridCopyPanel)
            Dim GridRunPanel As New GridRunPanel(Me)
            Panels.Add(GridRunPanel)
            Return Panels
        End Get
    End Property

    ''' <summary>
    ''' Built fresh on each read. For Standard the order is New, New From Template, Edit, Run,
    ''' Delete, Copy, Import, Export, which is 8 items; the other types drop the two Standard-only
    ''' items and get 6. ContextMenuStrip1_ItemAdded finds the Run item by its text "Run", so
    ''' renaming it would leave Run always disabled.
    ''' </summary>
    Public Overrides ReadOnly Property SingleRowMenuItems() As List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim MenuItems As New List(Of ToolStripItem)
            ' Stays empty if the type matches none of the cases, which would give a blank "New"
            ' item.
            Dim NewmenuText As String = ""
            Select Case _TheWorkflowType
                Case EWorkflowType.Snippet
                    NewmenuText = "New Snippet"
                Case EWorkflowType.Standard
                    NewmenuText = "New"
                Case EWorkflowType.Template
                    NewmenuText = "New Template"
            End Select
            Dim newMenuItem As ToolStripMenuItem
            newMenuItem = New System.Windows.Forms.ToolStripMenuItem(NewmenuText, Nothing, AddressOf HandleAdd)
            newMenuItem.Size = New System.Drawing.Size(100, 22)
            newMenuItem.Image = My.Resources.add_24.ToBitmap
            MenuItems.Add(newMenuItem)
            If _TheWorkflowType = EWorkflowType.Standard Then
                newMenuItem = New System.Windows.Forms.ToolStripMenuItem("New From Template", Nothing, AddressOf HandleAddFromTemplate)
                newMenuItem.Size = New System.Drawing.Size(100, 22)
                newMenuItem.Image = My.Resources.add_24.ToBitmap
                MenuItems.Add(newMenuItem)
            End If

            newMenuItem = New System.Windows.Forms.ToolStripMenuItem("Edit", Nothing, AddressOf HandleUpdate)
            newMenuItem.Size = New System.Drawing.Size(100, 22)
            newMenuItem.Image = My.Resources.write_24.ToBitmap
            MenuItems.Add(newMenuItem)

            If _TheWorkflowType = EWorkflowType.Standard Then
                newMenuItem = New System.Windows.Forms.ToolStripMenuItem("Run", Nothing, AddressOf HandleRunScheduler)
                newMenuItem.Size = New System.Drawing.Size(100, 22)
                newMenuItem.Image = My.Resources.Schedulerplay24.ToBitmap
                MenuItems.Add(newMenuItem)
            End If

            newMenuItem = New System.Windows.Forms.ToolStripMenuItem("Delete", Nothing, AddressOf HandleDelete)

            newMenuItem.Size = New System.Drawing.Size(100, 22)
            newMenuItem.Image = My.Resources.Delete24.ToBitmap
            MenuItems.Add(newMenuItem)

            newMenuItem = New System.Windows.Forms.ToolStripMenuItem("Copy", Nothing, AddressOf HandleCopy)

            newMenuItem.Size = New System.Drawing.Size(100, 22)
            newMenuItem.Image = My.Resources.copy_24.ToBitmap
            MenuItems.Add(newMenuItem)

            newMenuItem = New System.Windows.Forms.ToolStripMenuItem("Import", Nothing, AddressOf HandleImport)
            newMenuItem.Size = New System.Drawing.Size(100, 22)
            newMenuItem.Image = My.Resources.Import.ToBitmap
            MenuItems.Add(newMenuItem)

            newMenuItem = New System.Windows.Forms.ToolStripMenuItem("Export", Nothing, AddressOf HandleExport)
            newMenuItem.Size = New System.Drawing.Size(100, 22)
            newMenuItem.Image = My.Resources.Export.ToBitmap
            MenuItems.Add(newMenuItem)

            Return MenuItems
        End Get
    End Property

    ''' <summary>
    ''' Filled on first read and reused afterwards, so the column list is built only once per
    ''' control.
    ''' </summary>
    Private _ColumnsInfoList As List(Of ColumnInfo) = Nothing
    Public Overrides ReadOnly Property ColumnsInfoList() As System.Collections.Generic.List(Of eyeShareGrid.ColumnInfo)
        Get
            If _ColumnsInfoList Is Nothing Then
                _ColumnsInfoList = GetGridColumns()
            End If
            Return _ColumnsInfoList
        End Get
    End Property
    ''' <summary>
    ''' The order matters, because CheckColumn finds XomlStatus by its position, index 3. The
    ''' zero-width Pnumber, Xoml and WorkflowType entries still keep those values in the row data,
    ''' which the handlers read through GetCellData.
    ''' </summary>
    Private Function GetGridColumns() As List(Of ColumnInfo)
        Dim ColList As New List(Of ColumnInfo)
        ColList.Add(SetColumn("Pnumber", "Number", GetType(Integer), 0, 0, False, False, False, False))
        ColList.Add(SetColumn("Name", "Name", GetType(String), 180, 2147483646, True, True, False, True))
        ColList.Add(SetColumn("Description", "Description", GetType(String), 200, Integer.MaxValue, True, True, False, True))
        ColList.Add(SetColumn("XomlStatus", "Valid", GetType(Bitmap), 55, 55, True, True, True, True))
        ColList.Add(SetColumn("Xoml", "Xoml", GetType(String), 0, 0, False, False, False, False))
        ColList.Add(SetColumn("WorkflowType", "WorkflowType", GetType(Integer), 0, 0, False, False, False, False))
        Return ColList
    End Function

    ''' <summary>
    ''' Turns the status value in column 3 into an icon and puts its text ("Valid", "Not Valid",
    ''' "Disabled") in the bitmap's Tag. A status outside the three cases shows nothing. Every other
    ''' column passes through unchanged. Each call creates a new Bitmap from the resource.
    ''' </summary>
    Public Overrides Function CheckColumn(ByVal ColumnIndex As Integer, ByVal ColumnData As Object, ByVal RowIndex As Integer) As Object
        If ColumnIndex = 3 Then
            Select Case ColumnData
                Case EXomlValidationStatus.XomlIsOK
                    Dim imageToShow As System.Drawing.Bitmap
                    imageToShow = My.Resources.enabledWorkflow.ToBitmap
                    imageToShow.Tag = "Valid"
                    Return imageToShow

                Case EXomlValidationStatus.XomlNotCompiled
                    Dim imageToShow As System.Drawing.Bitmap
                    imageToShow = My.Resources.errorWorkflow.ToBitmap
                    imageToShow.Tag = "Not Valid"
                    Return imageToShow

                Case EXomlValidationStatus.XomlNotValidated
                    Dim imageToShow As System.Drawing.Bitmap
                    imageToShow = My.Resources.disabledWorkflow.ToBitmap
                    imageToShow.Tag = "Disabled"
                    Return imageToShow
            End Select
            Return Nothing
        End If
        Return ColumnData
    End Function


    ''' <summary>
    ''' The toolbox string from the server decides whether the designer opens at all; an empty
    ''' string stops silently. After the modal designer closes, a non-empty FlowName means something
    ''' was saved. Only Standard workflows are then licensed, by looking up the ID from that name,
    ''' and the grid reloads.
    ''' </summary>
    Protected Overloads Overrides Sub HandleAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Overview As String = ""
        Select Case _TheWorkflowType
            Case EWorkflowType.Standard
                ' False and 0 ask for a toolbox for a new workflow with no existing key;
                ' HandleUpdate passes True and the workflow's key instead.
                Overview = Server.GetToolBox(False, 0, Me.ParentForm)
            Case EWorkflowType.Snippet
                Overview = Server.GetSnippetToolBox(Me.ParentForm)
            Case EWorkflowType.Template
                Overview = Server.GetTemplateToolBox(Me.ParentForm)
        End Select
        If Overview <> "" Then
            Dim designer As DesignerShell
            designer = New DesignerShell(connectionstring, Overview, CType([Enum].Parse(_TheWorkflowType.GetType, _TheWorkflowType.ToString), WorkflowType), Me._WorkflowFolderID)
            designer.UserId = LoggedInUserNumber
            designer.Color = eyeShareSettings._ManagementRulePropertyColor
            designer.ShowDialog(Me)
            If designer.FlowName <> "" Then
                If _TheWorkflowType = EWorkflowType.Standard Then
                    Server.LicenseAWorkflow(GetInfo.GetWorkflowID(designer.FlowName), Me.ParentForm)
                End If
                ReloadData("")
            End If
            designer.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Only the Standard menus offer this item, which is why licensing below needs no type check.
    ''' The chosen template's number shapes the toolbox, and the template itself seeds the designer.
    ''' The picker dialog is disposed whether or not the user confirmed.
    ''' </summary>
    Protected Sub HandleAddFromTemplate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sWorkflowTemplate As SelectWorkflowTemplate
        sWorkflowTemplate = New SelectWorkflowTemplate(WorkflowTree)
        Dim result As DialogResult = sWorkflowTemplate.ShowDialog(Me.ParentForm)
        If result = Windows.Forms.DialogResult.OK Then
            Dim Overview As String = ""
            Overview = Server.GetToolBox(False, sWorkflowTemplate.TemplateNumber, Me.ParentForm)
            If Overview <> "" Then
                Dim designer As DesignerShell
                designer = New DesignerShell(connectionstring, sWorkflowTemplate.SelecetedTemplate, Overview, CType([Enum].Parse(_TheWorkflowType.GetType, _TheWorkflowType.ToString), WorkflowType), Me._WorkflowFolderID)
                designer.UserId = LoggedInUserNumber
                designer.Color = eyeShareSettings._ManagementRulePropertyColor
                designer.ShowDialog(Me)
                If designer.FlowName <> "" Then
                    Server.LicenseAWorkflow(GetInfo.GetWorkflowID(designer.FlowName), Me.ParentForm)
                    ReloadData("")
                End If
                designer.Dispose()
            End If
        End If
        sWorkflowTemplate.Dispose()
    End Sub
    ''' <summary>
    ''' Builds one DeleteItem per selected row. Any row referenced by a rule condition, a scheduled
    ''' action or another workflow is unchecked, disabled and given an HTML remark, and the user
    ''' confirms in a DeleteList dialog. Only items still checked afterwards are removed. Any
    ''' exception, including from the Single lookups, lands in the Catch, which reloads and logs;
    ''' because SubmitChanges was never reached, no rows are deleted in that case.
    ''' </summary>
    Protected Overloads Overrides Sub HandleDelete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Using DBDC As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
                Dim deleteList As New List(Of DeleteItem)
                Dim ItemDeletetosend As New DeleteItem

                ' Counts the rows that can be deleted. It starts at one per selected row, and the
                ' IsChecked guard lowers it at most once per blocked row. Example: 3 rows
                ' selected, one referenced by both a rule and a schedule, gives 3 - 1 = 2.
                Dim Deletecount As Integer
                Deletecount = 0
                Dim WorkflowVerifier As New WorkflowVerifier.WorkflowVerifier(connectionstring)


                For Each GridRowdata As MyDataRow In GetSelectedRowsData()
                    Dim IsChecked As Boolean
                    IsChecked = False
                    Deletecount += 1
                    Dim WorkflowNumber As Integer
                    WorkflowNumber = GridRowdata.GetCellData("Pnumber")
                    Dim ListOfUsedWorkflows As New List(Of String)
                    ItemDeletetosend = New DeleteItem
                    ItemDeletetosend.Index = WorkflowNumber
                    ItemDeletetosend.Name = GridRowdata.GetCellData("Name")
                    ' Returns the names of other workflows that reference this one; an empty list
                    ' means none do.
                    ListOfUsedWorkflows = WorkflowVerifier.CanWorkflowBeDeleted(WorkflowNumber)
                    Dim RuleQueries As String = ""
                    Dim RuleResults As IEnumerable(Of eyeShareDAL.Rulesc)
                    RuleResults = _
                      From Itemtosearch In DBDC.Rulescs _
                      Where Itemtosearch.Workflow = ItemDeletetosend.Index
                    Dim ScheduleResults As IEnumerable(Of eyeShareDAL.SchedulePlan)
                    ScheduleResults = _
                        From Itemtosearch In DBDC.SchedulePlans _
                        Where Itemtosearch.PNumber = ItemDeletetosend.Index
                    If RuleResults.Count > 0 Then
                        ItemDeletetosend.Checked = False
                        ItemDeletetosend.Enabled = False
                        For Each RuleResult In RuleResults
                            Dim Ruleonly As eyeShareDAL.Rule
                            Ruleonly = (From Itemtosearch In DBDC.Rules _
                                Where Itemtosearch.Rnumber = RuleResult.Rnumber).Single
                            ' Each rule line shows the rule's Ronumber, looked up from Rules, and
                            ' the condition number taken from the Rulesc row.
                            RuleQueries = RuleQueries & "<font color=""darkblue"">Rule " & Ruleonly.Ronumber.ToString & " Condition " & RuleResult.CNumber.ToString & "</font><BR/>"
                        Next
                        If IsChecked = False Then Deletecount -= 1
                        IsChecked = True
                        ItemDeletetosend.Remark = RuleQueries
                    End If
                    If ScheduleResults.Count > 0 Then
                        ItemDeletetosend.Checked = False
                        ItemDeletetosend.Enabled = False
                        For Each ScheduleResult As eyeShareDAL.SchedulePlan In ScheduleResults
                            ' Schedule lines are appended after any rule lines, because
                            ' RuleQueries is not cleared in between.
                            RuleQueries = RuleQueries & "<font color=""darkblue"">Scheduled Action " & ScheduleResult.Name & "</font><BR/>"
                        Next
                        If IsChecked = False Then Deletecount -= 1
                        IsChecked = True
                        ItemDeletetosend.Remark = RuleQueries
                    End If
                    If ListOfUsedWorkflows.Count > 0 Then
                        ItemDeletetosend.Checked = False
                        ItemDeletetosend.Enabled = False
                        ItemDeletetosend.WorkflowCount = ListOfUsedWorkflows.Count
                        ' Clearing here means that when other workflows reference this one, only
                        ' those workflows are listed, and any rule or schedule lines are dropped
                        ' from the remark.
                        RuleQueries = ""
                        For Each Workflow As String In ListOfUsedWorkflows
                            RuleQueries = RuleQueries & "<font color=""darkblue"">Workflow " & Workflow & "</font><BR/>"
                        Next
                        ItemDeletetosend.Remark = RuleQueries
                        If IsChecked = False Then Deletecount -= 1
                        IsChecked = True
                    End If
                    ' Adds the heading in front of the remark. The workflow wording takes
                    ' priority, and rows with no references get no remark.
                    If ListOfUsedWorkflows.Count > 0 Then
                        ItemDeletetosend.Remark = "You may not delete this workflow. This workflow is being referenced by the following workflows: <BR/>" & ItemDeletetosend.Remark
                    ElseIf RuleResults.Count > 0 Or ScheduleResults.Count > 0 Then
                        ItemDeletetosend.Remark = "You may not delete this workflow. This workflow is being referenced by the following objects: <BR/>" & ItemDeletetosend.Remark
                    End If
                    deleteList.Add(ItemDeletetosend)

                Next
                Dim MyDeleteList As New DeleteList
                ' The dialog returns the list with the user's final check marks; only those decide
                ' what is deleted below.
                deleteList = MyDeleteList.LoadDialog("Delete Device", deleteList, Deletecount, 0)
                Dim CanNotifyBeRaised As Boolean
                CanNotifyBeRaised = False
                For Each item In deleteList
                    If item.Checked = True Then
                        Dim ScreensToDelete As Plan
                        ScreensToDelete = (From Itemtodelete In DBDC.Plans _
                                Where Itemtodelete.Pnumber = item.Index Select Itemtodelete).Single


                        ' The row deletion is only queued until SubmitChanges after the loop. The
                        ' server delete request, however, is sent right away for each item.
                        DBDC.Plans.DeleteOnSubmit(ScreensToDelete)
                        CanNotifyBeRaised = True
                        Server.DeleteWorkflowRequest(item.Index, Me.ParentForm)
                    End If
                Next
                DBDC.SubmitChanges()
                ' The selection is cleared before reloading, so no selection is kept for rows that
                ' no longer exist.
                ClearMultiSelection()
                ReloadData("")
            End Using
        Catch
            ReloadData("")
            writelog(ELogType.Information, "Workflow delete error " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Edits only the first selected row. The name, description and Xoml handed to the designer
    ''' come from the grid's cell data, not from a fresh database read. For Standard, the workflow
    ''' is licensed again after the dialog closes whether or not anything was saved, and then the
    ''' grid reloads and the selected rows are redrawn. With nothing selected, gridData(0) throws
    ''' and the Catch reloads and logs.
    ''' </summary>
    Protected Overloads Overrides Sub HandleUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim gridData As List(Of MyDataRow) = GetSelectedRowsData()
            Dim WorkflowKey As Integer = gridData(0).GetCellData("Pnumber")
            Dim Xoml As String = gridData(0).GetCellData("Xoml")
            Dim Name As String
            Name = gridData(0).GetCellData("Name")
            Dim Description As String
            Description = gridData(0).GetCellData("Description")
            Dim Overview As String = ""
            Select Case _TheWorkflowType
                Case EWorkflowType.Standard
                    Overview = Server.GetToolBox(True, WorkflowKey, Me.ParentForm)
                Case EWorkflowType.Snippet
                    Overview = Server.GetSnippetToolBox(Me.ParentForm)
                Case EWorkflowType.Template
                    Overview = Server.GetTemplateToolBox(Me.ParentForm)
            End Select
            If Overview <> "" Then
                Dim designer As New DesignerShell(Name, Description, Xoml, connectionstring, Overview, CType([Enum].Parse(_TheWorkflowType.GetType, _TheWorkflowType.ToString), WorkflowType))
                designer.UserId = LoggedInUserNumber
                designer.Color = eyeShareSettings._ManagementRulePropertyColor
                designer.ShowDialog(Me)
                If _TheWorkflowType = EWorkflowType.Standard Then
                    Server.LicenseAWorkflow(WorkflowKey, Me.ParentForm)
                End If
                ReloadData("")
                For Each itemRow In GetSelectedRowsData()
                    itemRow.InvalidateRow()
                Next
                designer.Dispose()
            End If
        Catch
            ReloadData("")
            writelog(ELogType.Information, "Workflow update error " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' For Standard, the first selected row's Xoml must pass the license check before the base
    ''' class makes the copy. The new number returned by the base class is then licensed. A failed
    ''' check, or any exception, leaves the function without a Return, so the caller gets 0.
    ''' </summary>
    Protected Overloads Overrides Function HandleCopy(ByVal sender As System.Object, ByVal e As System.EventArgs) As Integer
        Try
            Using DBDC As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
                Dim gridData As List(Of MyDataRow) = GetSelectedRowsData()
                Dim Xoml As String = gridData(0).GetCellData("Xoml")
                If _TheWorkflowType = EWorkflowType.Standard Then
                    If Server.CheckXomlLicese(Xoml, Me.ParentForm) = False Then
                        Exit Function
                    End If
                End If
                Dim NewWorkflowNumber As Integer = MyBase.HandleCopy(sender, e)
                If _TheWorkflowType = EWorkflowType.Standard Then
                    Server.LicenseAWorkflow(NewWorkflowNumber, Me.ParentForm)
                End If
                Return NewWorkflowNumber
            End Using
        Catch
            ReloadData("")
            writelog(ELogType.Information, "Workflow copy error " & Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' The menu for a click where no row is selected offers only actions that need no row: New, New
    ''' From Template for Standard, and Import.
    ''' </summary>
    Public Overrides ReadOnly Property EmptyRowMenuItems() As List(Of System.Windows.Forms.ToolStripItem)
        Get
            Dim MenuItems As New List(Of ToolStripItem)
            Dim NewmenuText As String = ""
            Select Case _TheWorkflowType
                Case EWorkflowType.Snippet
                    NewmenuText = "New Snippet"
                Case EWorkflowType.Standard
                    NewmenuText = "New"
                Case EWorkflowType.Template
                    NewmenuText = "New Template"
            End Select
            Dim newMenuItem As ToolStripMenuItem
            newMenuItem = New System.Windows.Forms.ToolStripMenuItem(NewmenuText, Nothing, AddressOf HandleAdd)
            newMenuItem.Size = New System.Drawing.Size(100, 22)
            newMenuItem.Image = My.Resources.add_24.ToBitmap
            MenuItems.Add(newMenuItem)
            If _TheWorkflowType = EWorkflowType.Standard Then
                newMenuItem = New System.Windows.Forms.ToolStripMenuItem("New From Template", Nothing, AddressOf HandleAddFromTemplate)
                newMenuItem.Size = New System.Drawing.Size(100, 22)
                newMenuItem.Image = My.Resources.add_24.ToBitmap
                MenuItems.Add(newMenuItem)
            End If
            newMenuItem = New System.Windows.Forms.ToolStripMenuItem("Import", Nothing, AddressOf HandleImport)
            newMenuItem.Size = New System.Drawing.Size(100, 22)
            newMenuItem.Image = My.Resources.Import.ToBitmap
            MenuItems.Add(newMenuItem)
            Return MenuItems
        End Get
    End Property
    ''' <summary>
    ''' The import dialog gets this control's type and folder. The grid reloads after the dialog
    ''' closes, however it was closed.
    ''' </summary>
    Protected Overrides Sub HandleImport(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Iwo As ImportWorkflows
        Iwo = New ImportWorkflows(Me._TheWorkflowType, Me.WorkflowFolderID)
        Iwo.ShowDialog(Me)
        Iwo.Dispose()
        ReloadData("")
    End Sub
    ''' <summary>
    ''' Runs the first selected workflow through the server and shows any log text it returns in a
    ''' non-modal window, so the main form stays usable while the log is open. An empty log shows
    ''' nothing.
    ''' </summary>
    Protected Overrides Sub HandleRunScheduler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim GridData As List(Of MyDataRow) = GetSelectedRowsData()
        Dim WorkflowNumber As Integer = GridData(0).GetCellData("Pnumber")
        Dim WorkflowName As String
        WorkflowName = GridData(0).GetCellData("Name")
        Dim Log As String
        Log = Server.RunWorkflow(0, WorkflowNumber, Nothing, Me.ParentForm)
        If Log <> "" Then
            Dim LogDetails As New LogDetails(Log, WorkflowName)
            LogDetails.Show(Me.ParentForm)
        End If
    End Sub

    ''' <summary>
    ''' Saves the first selected row's Xoml text as the file's whole content. Only Cancel stops the
    ''' export. File errors are handled by the inner Catch, which shows a failure notice and logs.
    ''' The outer Catch covers failures before that point, such as no row being selected.
    ''' </summary>
    Protected Overloads Overrides Sub HandleExport(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Using DBDC As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
                Dim saveDialogue As New SaveFileDialog
                Dim gridData As List(Of MyDataRow) = GetSelectedRowsData()
                Dim Name As String = gridData(0).GetCellData("Name")
                Dim Xoml As String = gridData(0).GetCellData("Xoml")
                saveDialogue.FileName = Name
                saveDialogue.Filter = "XML Files|*.xml"
                If saveDialogue.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                Dim myNotification As New Notification
                Try
                    ' Both branches write the same text and show the same success notice; the only
                    ' difference is that an existing file is deleted first.
                    If System.IO.File.Exists(saveDialogue.FileName) = False Then
                        System.IO.File.WriteAllText(saveDialogue.FileName, Xoml)
                        myNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, "Workflow exported successfully", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                    Else
                        System.IO.File.Delete(saveDialogue.FileName)
                        System.IO.File.WriteAllText(saveDialogue.FileName, Xoml)
                        myNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, "Workflow exported successfully", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                    End If
                Catch
                    myNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, "Unable to export workflow", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                    writelog(ELogType.Information, "Unable to export Xoml " & Err.Description)
                End Try
            End Using
        Catch
            ReloadData("")
            writelog(ELogType.Information, "Workflow export error " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Called as each item is added to the context menu. Run is disabled first and turned back on
    ''' only when exactly one row is selected and its XomlStatus equals XomlIsOK. For example, with
    ''' two rows selected Run stays disabled. If reading the row data throws, the error is logged
    ''' and Run stays disabled. All other items are left as they are.
    ''' </summary>
    Protected Overrides Sub ContextMenuStrip1_ItemAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
        Try
            If e.Item.Text = "Run" Then e.Item.Enabled = False

            Dim GridData As List(Of MyDataRow) = GetSelectedRowsData()
            If GridData.Count = 1 Then
                Dim XomlStatus As Integer = GridData(0).GetCellData("XomlStatus")
                If XomlStatus = EXomlValidationStatus.XomlIsOK Then
                    If e.Item.Text = "Run" Then
                        e.Item.Enabled = True
                    End If
                End If
            End If
        Catch
            writelog(ELogType.Information, "Rule context menu opening error " & Err.Description)
        End Try
    End Sub
End Class
