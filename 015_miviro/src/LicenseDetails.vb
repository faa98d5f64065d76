''' <summary>
''' Shows a read-only summary of the installed license in three Syncfusion grids: general facts,
''' module quotas and per-workflow quotas. The constructor styles the window, fetches the license
''' data once from Server.GetLicenseDetails into a shared field, and builds each grid's header row
''' with zero data rows. The Load handler then walks the three dictionaries and appends rows through
''' the AddLineTo helpers. Later sections depend on earlier results: an uninstalled license greys
''' out the module and workflow grids, and a license that is not limited greys out the workflow
''' grid. Any exception during loading shows an error notification and closes the window.
''' </summary>
Public Class LicenseDetails
    ''' <summary>
    ''' Filled once in the constructor. Load reads it by position: index 0 is general details, 1 is
    ''' modules and 2 is workflows. A list with fewer than three entries throws and ends in the
    ''' error path.
    ''' </summary>
    Dim LicenseDetailsCollection As List(Of Dictionary(Of String, String))

    ''' <summary>
    ''' Load window design load action
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Paints the back panel with a vertical gradient between the two shared form colours.
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical


        ' Fetched before the grids are set up and kept until Load runs. If it comes back Nothing,
        ' Load fills nothing and the grids keep only their header rows.
        LicenseDetailsCollection = Server.GetLicenseDetails(ParentForm)

        GeneralLicenseDetailsGrid.Properties.BackgroundColor = Color.White
        ModulesLicenseDetailsGrid.Properties.BackgroundColor = Color.White
        WorkflowsLicenseDetailsGrid.Properties.BackgroundColor = Color.White

        ' Only the general grid has its vertical scrollbar turned off; the other two grids keep
        ' theirs.
        GeneralLicenseDetailsGrid.VScroll = False

        ' Each call resets its grid to zero data rows and writes header row 0. This has to run
        ' before Load, because the AddLineTo helpers append after RowCount and rely on the column
        ' count set here.
        GeneralDetails()
        ModulesDetails()
        WorkflowsDetails()
    End Sub


    Private Sub Dashboard_settings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' With no license data, nothing is added and no error is shown.
            If (LicenseDetailsCollection Is Nothing = False) Then


                Dim GeneralDetails As Dictionary(Of String, String) = LicenseDetailsCollection(0)
                Dim ModulesDetails As Dictionary(Of String, String) = LicenseDetailsCollection(1)
                Dim WorkflowsDetails As Dictionary(Of String, String) = LicenseDetailsCollection(2)

                ' LicenseLimited is set only by the LicenseMode entry and later decides whether
                ' workflow rows are shown. IsExpirable starts True and is cleared only by an
                ' Expiration entry of "False".
                Dim LicenseLimited As Boolean = False
                Dim IsLicensed As Boolean = False, IsExpirable As Boolean = True


                ' Indexing the dictionary throws if Installed is absent, which lands in the Catch.
                If (GeneralDetails("Installed") = "True") Then
                    IsLicensed = True
                End If

                ' Rows appear in the dictionary's enumeration order, not a fixed order. Keys other
                ' than the four handled here are skipped.
                For Each pair As KeyValuePair(Of String, String) In GeneralDetails
                    Select Case pair.Key
                        Case "CompanyName"
                            ' An empty company name is shown as the unregistered text.
                            Dim CompanyName As String = "UNREGISTERED VERSION"
                            If pair.Value <> "" Then
                                CompanyName = pair.Value
                            End If
                            AddLineToGeneralGrid("Registered To", CompanyName, Color.Black)
                        Case "Expiration"
                            If IsLicensed Then
                                Select Case pair.Value
                                    Case "True"
                                        AddLineToGeneralGrid("Time Limited ", "Yes", Color.Black)
                                    Case "False"
                                        IsExpirable = False
                                        AddLineToGeneralGrid("Expiration ", "No", Color.Black)
                                End Select
                            End If
                        ' IsExpirable is read as it stands when this key is reached, so
                        ' "Unlimited" appears only if the Expiration pair came first with "False".
                        ' Otherwise the value is parsed as a date, which throws on unparseable
                        ' text.
                        Case "ExpirationDate"
                            If IsLicensed Then
                                If IsExpirable = False Then
                                    AddLineToGeneralGrid("Expiration Date ", "Unlimited", Color.Black)
                                Else
                                    Dim Expiration As DateTime = DateTime.Parse(pair.Value)

                                    ' A date now or in the future is black and a past date is red.
                                    ' Expiration.Date is passed where a String is expected, so it
                                    ' is converted using the current culture's date format.
                                    If Expiration >= Now Then
                                        AddLineToGeneralGrid("Expiration Date", Expiration.Date, Color.Black)
                                    Else
                                        AddLineToGeneralGrid("Expiration Date", Expiration.Date, Color.Red)
                                    End If
                                End If
                            End If

                        Case "LicenseMode"
                            ' There are three outcomes. Not installed shows red and counts as
                            ' limited. Installed but invalid shows red with the server message,
                            ' and LicenseLimited stays False so the workflow grid is greyed later.
                            ' Otherwise the mode text itself is shown in black and counts as
                            ' limited.
                            If GeneralDetails("Installed") = "False" Then
                                AddLineToGeneralGrid("Status ", "eyeShare license has not been installed", Color.Red)
                                LicenseLimited = True
                            ElseIf GeneralDetails("Valid") = "False" Then
                                AddLineToGeneralGrid("Status ", "License has expired - " & GeneralDetails("Message"), Color.Red)
                            Else
                                AddLineToGeneralGrid("Status ", pair.Value, Color.Black)
                                LicenseLimited = True
                            End If
                    End Select
                Next

                ' Unlicensed installs stop here after greying the module and workflow grids; the
                ' general grid keeps the rows already added.
                If IsLicensed = False Then
                    WorkflowsLicenseDetailsGrid.Enabled = False
                    WorkflowsLicenseDetailsGrid.Properties.BackgroundColor = Color.LightGray
                    ModulesLicenseDetailsGrid.Enabled = False
                    ModulesLicenseDetailsGrid.Properties.BackgroundColor = Color.LightGray
                    Exit Sub
                End If

                ' Each module key is paired with a Used<key> entry, and a missing Used entry
                ' throws KeyNotFoundException into the Catch. GSM and Reports have no usage and
                ' show "-", SpeechRec adds no row, and the Used keys themselves fall through
                ' unmatched.
                If (ModulesDetails Is Nothing = False) Then
                    For Each pair As KeyValuePair(Of String, String) In ModulesDetails
                        Select Case pair.Key
                            Case "Email"
                                AddLineToModulesGrid("Email Module", pair.Value, ModulesDetails("UsedEmail"))
                            Case "SMS"
                                AddLineToModulesGrid("SMS Module ", pair.Value, ModulesDetails("UsedSMS"))
                            Case "Caller"
                                AddLineToModulesGrid("Caller Module", pair.Value, ModulesDetails("UsedCaller"))
                            Case "Executor"
                                AddLineToModulesGrid("Executor Module ", pair.Value, ModulesDetails("UsedExecutor"))
                            Case "SCOM"
                                AddLineToModulesGrid("SCOM Module ", pair.Value, ModulesDetails("UsedSCOM"))
                            Case "IM"
                                AddLineToModulesGrid("IM ", pair.Value, ModulesDetails("UsedIM"))
                            Case "Users"
                                AddLineToModulesGrid("Users ", pair.Value, ModulesDetails("UsedUsers"))
                            Case "Tags"
                                AddLineToModulesGrid("Integration Tags ", pair.Value, ModulesDetails("UsedTags"))
                            Case "Dashboards"
                                AddLineToModulesGrid("Concurrent Dashboards ", pair.Value, ModulesDetails("UsedDashboards"))
                            Case "GSM"
                                AddLineToModulesGrid("Global Shift Management ", pair.Value, "-")
                            Case "Reports"
                                AddLineToModulesGrid("Reports ", pair.Value, "-")
                            Case "SpeechRec"
                        End Select
                    Next
                End If

                ' Also reached when LicenseMode was never seen, since LicenseLimited then stays
                ' False.
                If LicenseLimited = False Then
                    WorkflowsLicenseDetailsGrid.Enabled = False
                    WorkflowsLicenseDetailsGrid.Properties.BackgroundColor = Color.LightGray
                    Exit Sub
                End If

                If (WorkflowsDetails Is Nothing = False) Then
                    For Each pair As KeyValuePair(Of String, String) In WorkflowsDetails
                        ' Mid is 1-based, so this skips keys starting with Used or Expiration.
                        ' Every other key is treated as a workflow name, and its companion keys
                        ' are built by prefixing it.
                        If Mid(pair.Key, 1, 4) <> "Used" AndAlso Mid(pair.Key, 1, 10) <> "Expiration" Then
                            Dim Expiration As DateTime
                            Dim Usage As String = "0"
                            Dim Licensed As String = pair.Value

                            ' Every workflow name, Default included, needs a parsable
                            ' Expiration<name> entry, or the parse throws.
                            Expiration = DateTime.Parse(WorkflowsDetails("Expiration" & pair.Key))

                            ' Usage stays "0" when no Used<name> entry exists.
                            If WorkflowsDetails.ContainsKey("Used" & pair.Key) Then
                                Usage = WorkflowsDetails("Used" & pair.Key)
                            End If

                            ' The third column ends up as licensed minus used: Licensed "10" and
                            ' Used "3" give "7". A Used of "-1" gives "0", and an Unlimited
                            ' license shows Unlimited. Val reads the leading number of a string
                            ' and yields 0 for text.
                            If Licensed <> "Unlimited" Then
                                If Usage <> "-1" Then
                                    Usage = (Val(Licensed) - Val(Usage)).ToString
                                Else
                                    Usage = "0"
                                End If
                            Else
                                Usage = "Unlimited"
                            End If

                            ' Default is processed but never shown.
                            If pair.Key <> "Default" Then
                                AddLineToWorkflowsGrid(pair.Key, Licensed, Usage, Expiration)
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Any failure above, including a missing key or a bad date, ends here: an OK-only
            ' modal error owned by the parent form, then the window closes.
            Dim NoteWindow As New Notification()
            NoteWindow.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to generate license information", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
            Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one row after the last data row. The header is row 0 and setup leaves RowCount at 0,
    ''' so the first call writes row 1 and the next writes row 2.
    ''' </summary>
    Public Sub AddLineToGeneralGrid(ByVal Name As String, ByVal Value As String, ByVal TextColor As Color)
        Dim RowPosition As Integer = GeneralLicenseDetailsGrid.RowCount + 1
        GeneralLicenseDetailsGrid.Rows.InsertRange(RowPosition, 1)
        GeneralLicenseDetailsGrid.RowHeights(RowPosition) = 20

        ' Every cell in the new row is made read-only and given the same Arial 9, middle-aligned
        ' style before values are set.
        For ColPoistion As Integer = 1 To GeneralLicenseDetailsGrid.ColCount
            GeneralLicenseDetailsGrid(RowPosition, ColPoistion).Enabled = False
            GeneralLicenseDetailsGrid(RowPosition, ColPoistion).Font.Facename = "Arial"
            GeneralLicenseDetailsGrid(RowPosition, ColPoistion).Font.Size = 9
            GeneralLicenseDetailsGrid(RowPosition, ColPoistion).VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Next

        ' Column 1 holds the label in blue. Column 2 holds the value in the caller's colour, which
        ' is how past expiration dates come out red.
        GeneralLicenseDetailsGrid(RowPosition, 1).CellValue = Name
        GeneralLicenseDetailsGrid(RowPosition, 1).TextColor = Color.Blue

        GeneralLicenseDetailsGrid(RowPosition, 2).CellValue = Value
        GeneralLicenseDetailsGrid(RowPosition, 2).TextColor = TextColor
    End Sub

    Public Sub AddLineToModulesGrid(ByVal Name As String, ByVal Licensed As String, ByVal Usage As String)

        ' The server's "-1" means no limit, so both columns read Unlimited. Val of "Unlimited" is
        ' 0 on both sides, so the row is not flagged.
        If Licensed = "-1" Then
            Licensed = "Unlimited"
            Usage = "Unlimited"
        End If

        Dim RowPosition As Integer = ModulesLicenseDetailsGrid.RowCount + 1
        ModulesLicenseDetailsGrid.Rows.InsertRange(RowPosition, 1)
        ModulesLicenseDetailsGrid.RowHeights(RowPosition) = 20

        For ColPoistion As Integer = 1 To ModulesLicenseDetailsGrid.ColCount
            ModulesLicenseDetailsGrid(RowPosition, ColPoistion).Enabled = False
            ModulesLicenseDetailsGrid(RowPosition, ColPoistion).Font.Facename = "Arial"
            ModulesLicenseDetailsGrid(RowPosition, ColPoistion).Font.Size = 9
            ModulesLicenseDetailsGrid(RowPosition, ColPoistion).VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Next

        ModulesLicenseDetailsGrid(RowPosition, 1).CellValue = Name
        ModulesLicenseDetailsGrid(RowPosition, 1).TextColor = Color.DarkRed

        ModulesLicenseDetailsGrid(RowPosition, 2).CellValue = Licensed
        ModulesLicenseDetailsGrid(RowPosition, 3).CellValue = Usage

        ' Usage above the licensed count turns the usage cell red, for example Licensed "5" with
        ' Usage "7". The "-" used for GSM and Reports reads as 0 and does not trigger this unless
        ' the licensed value is negative.
        If Val(Usage) > Val(Licensed) Then
            ModulesLicenseDetailsGrid(RowPosition, 3).TextColor = Color.Red
        End If

    End Sub

    ''' <summary>
    ''' Uses the same row layout as the module grid, with the name in dark red. Usage arrives
    ''' already computed by Load as licensed minus used.
    ''' </summary>
    Public Sub AddLineToWorkflowsGrid(ByVal Name As String, ByVal Licensed As String, ByVal Usage As String, ByVal Expiration As DateTime)
        Dim RowPosition As Integer = WorkflowsLicenseDetailsGrid.RowCount + 1
        WorkflowsLicenseDetailsGrid.Rows.InsertRange(RowPosition, 1)
        WorkflowsLicenseDetailsGrid.RowHeights(RowPosition) = 20

        For ColPoistion As Integer = 1 To WorkflowsLicenseDetailsGrid.ColCount
            WorkflowsLicenseDetailsGrid(RowPosition, ColPoistion).Enabled = False
            WorkflowsLicenseDetailsGrid(RowPosition, ColPoistion).Font.Facename = "Arial"
            WorkflowsLicenseDetailsGrid(RowPosition, ColPoistion).Font.Size = 9
            WorkflowsLicenseDetailsGrid(RowPosition, ColPoistion).VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Next

        WorkflowsLicenseDetailsGrid(RowPosition, 1).CellValue = Name
        WorkflowsLicenseDetailsGrid(RowPosition, 1).TextColor = Color.DarkRed

        ' Only Licensed is rewritten for "-1"; Usage keeps whatever Load computed.
        If Licensed = "-1" Then
            Licensed = "Unlimited"
        End If

        WorkflowsLicenseDetailsGrid(RowPosition, 2).CellValue = Licensed
        WorkflowsLicenseDetailsGrid(RowPosition, 3).CellValue = Usage

        ' The usage cell turns red when the column 3 value exceeds the licensed number;
        ' "Unlimited" reads as 0 on either side.
        If (Val(Usage) > Val(Licensed)) Then
            WorkflowsLicenseDetailsGrid(RowPosition, 3).TextColor = Color.Red
        End If

    End Sub
    ''' <summary>
    ''' Creates the grid header of the component and sets the grid's design.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GeneralDetails()
        ' Suspends repainting while the grid is set up.
        GeneralLicenseDetailsGrid.BeginUpdate()
        ' Puts two columns in the grid.
        GeneralLicenseDetailsGrid.ColCount = 2
        ' Leaves the grid with no rows.
        GeneralLicenseDetailsGrid.RowCount = 0
        ' Makes the 1st column (the row header) invisible.
        GeneralLicenseDetailsGrid.Cols.HeaderCount = -1
        ' Hides column 0 so only the data columns show.
        GeneralLicenseDetailsGrid.Model.Cols.Hidden(0) = True
        ' Ctrl and/or Shift selection.
        GeneralLicenseDetailsGrid.ListBoxSelectionMode = SelectionMode.MultiExtended
        ' Disables the horizontal scrollbar.
        GeneralLicenseDetailsGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
        ' Puts the column headers in the 1st row.
        GeneralLicenseDetailsGrid(0, 1).Text = "Name"
        GeneralLicenseDetailsGrid(0, 1).Clickable = True
        GeneralLicenseDetailsGrid(0, 1).Enabled = False
        ' The name column is fixed at 160 pixels and the value column takes the rest of the grid's
        ' width; a 500-pixel grid gives 340.
        GeneralLicenseDetailsGrid.ColWidths(1) = 160

        GeneralLicenseDetailsGrid(0, 2).Text = "Value"
        GeneralLicenseDetailsGrid(0, 2).Clickable = True
        GeneralLicenseDetailsGrid(0, 2).Enabled = False
        GeneralLicenseDetailsGrid.ColWidths(2) = Me.GeneralLicenseDetailsGrid.Width - 160
        ' Allows repainting when we are finished.
        GeneralLicenseDetailsGrid.EndUpdate()
    End Sub

    ''' <summary>
    ''' Creates the grid header of the component and sets the grid's design.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ModulesDetails()
        ' Suspends repainting while the grid is set up.
        ModulesLicenseDetailsGrid.BeginUpdate()
        ' Puts three columns in the grid.
        ModulesLicenseDetailsGrid.ColCount = 3
        ' Leaves the grid with no rows.
        ModulesLicenseDetailsGrid.RowCount = 0
        ' Makes the 1st column (the row header) invisible.
        ModulesLicenseDetailsGrid.Cols.HeaderCount = -1
        ModulesLicenseDetailsGrid.Model.Cols.Hidden(0) = True
        ' Ctrl and/or Shift selection.
        ModulesLicenseDetailsGrid.ListBoxSelectionMode = SelectionMode.MultiExtended
        ' Disables the horizontal scrollbar.
        ModulesLicenseDetailsGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
        ' Puts the column headers in the 1st row.
        ModulesLicenseDetailsGrid(0, 1).Text = "Name"
        ModulesLicenseDetailsGrid(0, 1).Clickable = True
        ModulesLicenseDetailsGrid(0, 1).Enabled = False
        ModulesLicenseDetailsGrid.ColWidths(1) = 160

        ModulesLicenseDetailsGrid(0, 2).Text = "Licensed"
        ModulesLicenseDetailsGrid(0, 2).Clickable = True
        ModulesLicenseDetailsGrid(0, 2).Enabled = False
        ' The two count columns split what is left after the 160-pixel name column, measured on
        ' the general grid's width rather than this grid's; a width of 500 gives 170 each. The
        ' Double result of / is converted to Integer on assignment.
        ModulesLicenseDetailsGrid.ColWidths(2) = (GeneralLicenseDetailsGrid.Width - 160) / 2

        ModulesLicenseDetailsGrid(0, 3).Text = "Currently Used"
        ModulesLicenseDetailsGrid(0, 3).Clickable = True
        ModulesLicenseDetailsGrid(0, 3).Enabled = False
        ModulesLicenseDetailsGrid.ColWidths(3) = (GeneralLicenseDetailsGrid.Width - 160) / 2


        ' Allows repainting when we are finished.
        ModulesLicenseDetailsGrid.EndUpdate()
    End Sub

    ''' <summary>
    ''' Creates the grid header of the component and sets the grid's design.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WorkflowsDetails()
        ' Suspends repainting while the grid is set up.
        WorkflowsLicenseDetailsGrid.BeginUpdate()
        ' Puts four columns in the grid.
        WorkflowsLicenseDetailsGrid.ColCount = 4
        ' Leaves the grid with no rows.
        WorkflowsLicenseDetailsGrid.RowCount = 0
        ' Makes the 1st column (the row header) invisible.
        WorkflowsLicenseDetailsGrid.Cols.HeaderCount = -1
        WorkflowsLicenseDetailsGrid.Model.Cols.Hidden(0) = True
        ' Ctrl and/or Shift selection.
        WorkflowsLicenseDetailsGrid.ListBoxSelectionMode = SelectionMode.MultiExtended
        ' Disables the horizontal scrollbar.
        WorkflowsLicenseDetailsGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
        ' Puts the column headers in the 1st row.
        WorkflowsLicenseDetailsGrid(0, 1).Text = "Name"
        WorkflowsLicenseDetailsGrid(0, 1).Clickable = True
        WorkflowsLicenseDetailsGrid(0, 1).Enabled = False
        ' The workflow name column is wider at 360 pixels, and the remainder of the general grid's
        ' width is split between the two count columns.
        WorkflowsLicenseDetailsGrid.ColWidths(1) = 360

        WorkflowsLicenseDetailsGrid(0, 2).Text = "Licensed"
        WorkflowsLicenseDetailsGrid(0, 2).Clickable = True
        WorkflowsLicenseDetailsGrid(0, 2).Enabled = False
        WorkflowsLicenseDetailsGrid.ColWidths(2) = (GeneralLicenseDetailsGrid.Width - 360) / 2


        WorkflowsLicenseDetailsGrid(0, 3).Text = "Currently Used"
        WorkflowsLicenseDetailsGrid(0, 3).Clickable = True
        WorkflowsLicenseDetailsGrid(0, 3).Enabled = False
        WorkflowsLicenseDetailsGrid.ColWidths(3) = (GeneralLicenseDetailsGrid.Width - 360) / 2

        ' Allows repainting when we are finished.
        WorkflowsLicenseDetailsGrid.EndUpdate()
    End Sub

    ''' <summary>
    ''' Closes the window; nothing needs saving because every data cell is read-only.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Close()
    End Sub

End Class
