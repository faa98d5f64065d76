' Edits a knowledge-base solution record in the Solutions table, along with its ranked links to
' incidents, problems, devices or classifications in TBL_Incidents_Solutions. In edit mode the
' load handler reads both tables and rebuilds the grid through AddLine, turning each stored type
' code 0 to 7 into display names; in create mode the grid starts empty. The radio buttons pick an
' object type (0, 1 or 10). LoadNameCombo and LoadClassCombo use that type to filter the shared
' incident list. The two checkboxes stand for any name and any classification. AddBtn_Click turns
' these choices into a type code and an object number, kept in two zero-width grid columns, and
' OkBtn_Click writes the solution row and then replaces all of its link rows with the grid
' contents.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System
Imports Infragistics.Win.UltraWinListView
Imports System.Data.SqlClient
Imports Syncfusion.Windows.Forms.Grid
Imports brilavikCommonControls
Imports System.Collections
Imports System.Collections.Generic

Public Class KnowledgeBase

    ''' <summary>
    ''' Key of the solution in the Solutions table. It stays 0 in create mode until OkBtn_Click
    ''' reads back the key of the inserted row, so the link rows saved afterwards attach to the new
    ''' record.
    ''' </summary>
    Private SolutionNumber As Integer
    ''' <summary>
    ''' True opens an existing solution: the load handler fills the fields and grid, and saving runs
    ''' an update instead of an insert.
    ''' </summary>
    Private UpdateData As Boolean
    Private refresh1 As Integer = 0
    Public incident_number As Integer
    Dim counter As Integer
    Private Combostate As Integer = 0
    Private Sort As String
    Private comb1 As Integer = 0
    Private countit As Integer = 0

    Private incidentsNumber As New ArrayList
    Private incidentsType As New ArrayList

    ''' <summary>
    ''' Both arguments are optional, so New() with no arguments opens an empty form in create mode.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        MyBase.New()
        InitializeComponent()
        Me.SolutionNumber = RecordNumber
        Me.UpdateData = UpdateData

        ' The back panel gets a vertical gradient between the two shared form colors.
        Me.BackPanel.Appearance.BackColor = FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    End Sub

    ' *********************************************************************
    ' subroutine to setup form
    ' *********************************************************************
    Private Sub Solutions2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Remove starts disabled and is enabled at the end of the handler only if rows were
        ' loaded.
        Me.RemoveBtn.Enabled = False
        ' The columns must exist before AddLine runs, because AddLine writes cells 1 to 6 of each
        ' new row.
        Me.IncidnetsTable()
        ' Checking the first radio button selects object type 0; when this changes its state, its
        ' CheckedChanged handler fills both combos.
        Me.RadioButton1.Checked = True

        If Me.UpdateData Then
            Using sqlconnection1 As New SqlConnection(connectionstring)
                sqlconnection1.Open()
                ' The name and both descriptions of the row read for this solution number are
                ' copied into the three text boxes.
                Using sqlcommand1 As New SqlCommand("SELECT * FROM Solutions where Snumber = " & Me.SolutionNumber, sqlconnection1)
                    Using reader As SqlDataReader = sqlcommand1.ExecuteReader()
                        While reader.Read()
                            TextBox1.Text = reader("Sname")
                            TextBox5.Text = reader("ShortDesc")
                            TextBox6.Text = reader("LongDesc")
                        End While
                    End Using
                End Using

                Using sqlcommand1 As New SqlCommand("SELECT * FROM TBL_Incidents_Solutions where SolutionNumber = " & Me.SolutionNumber, sqlconnection1)
                    Using reader As SqlDataReader = sqlcommand1.ExecuteReader()
                        While reader.Read()
                            ' Codes 0, 1 and 2 link one specific incident, so both the device name
                            ' and the classification are looked up from ObjectNumber. Codes 3 and
                            ' 4 link a device with any classification, 5 a problem with any
                            ' classification, 6 a classification with any name, and 7 matches
                            ' everything. Codes outside 0 to 7 are skipped and never reach the
                            ' grid.
                            If reader.Item("Type") = 0 Or reader.Item("Type") = 1 Or reader.Item("Type") = 2 Then
                                Me.AddLine(reader.Item("Type"), GetInfo.get_incident_device_name(reader.Item("ObjectNumber")), GetInfo.get_incident_classification_name(reader.Item("ObjectNumber")), reader.Item("Rank"), reader.Item("ObjectNumber"))
                            ElseIf reader.Item("Type") = 3 Or reader.Item("Type") = 4 Then
                                Me.AddLine(reader.Item("Type"), GetInfo.GetDeviceName(reader.Item("ObjectNumber")), "Any", reader.Item("Rank"), reader.Item("ObjectNumber"))
                            ElseIf reader.Item("Type") = 5 Then
                                Me.AddLine(reader.Item("Type"), GetInfo.get_problem_name(reader.Item("ObjectNumber")), "Any", reader.Item("Rank"), reader.Item("ObjectNumber"))
                            ElseIf reader.Item("Type") = 6 Then
                                Me.AddLine(reader.Item("Type"), "Any", GetInfo.get_classification_name(reader.Item("ObjectNumber")), reader.Item("Rank"), reader.Item("ObjectNumber"))
                            ElseIf reader.Item("Type") = 7 Then
                                ' Code 7 needs no lookup; the row shows Any in both columns and
                                ' keeps the stored ObjectNumber.
                                Me.AddLine(reader.Item("Type"), "Any", "Any", reader.Item("Rank"), reader.Item("ObjectNumber"))
                            End If
                        End While
                    End Using
                End Using
            End Using
        End If
        ' Remove is usable only when the loaded solution produced at least one grid row.
        If Me.GridControl1.RowCount > 0 Then Me.RemoveBtn.Enabled = True Else Me.RemoveBtn.Enabled = False
    End Sub

    ' *********************************************************************
    ' subroutine to load name combobox based on change in radio button
    ' *********************************************************************
    Public Sub LoadNameCombo()
        ' isloaded records whether any name matched the chosen type; if none did, both combos are
        ' disabled at the end.
        Dim isloaded As Boolean = False
        Me.NameCB.Items.Clear()
        Me.NameCB.Text = ""
        ' Radio buttons 1, 2 and 3 map to the codes 0, 1 and 10 that are compared with
        ' IncidentLoader.Type.
        Dim iType As Integer = 0

        ' get type
        If Me.RadioButton1.Checked Then iType = 0
        If Me.RadioButton2.Checked Then iType = 1
        If Me.RadioButton3.Checked Then iType = 10
        ' namesdone lets a name shared by several list entries appear once.
        Dim namesdone As New List(Of String)

        'loop thru list of database data if it is the same as type selected then add to the name accordingly
        Public_Subs.IncidentListLock.EnterReadLock()
        ' The shared list is walked under the read lock taken just above and released right after
        ' the loop, so writers using the same lock cannot change it during the iteration.
        For Each incident As IncidentLoader In Public_Subs.IncidentListLoader.Values
            If namesdone.Contains(incident.Name) Then Continue For
            If incident.Type = iType Then
                isloaded = True
                Me.NameCB.Items.Add(incident.Name)
                namesdone.Add(incident.Name)
            End If
        Next
        Public_Subs.IncidentListLock.ExitReadLock()
        ' Because of the ascending sort, index 0 below is the alphabetically first name, and
        ' LoadClassCombo then filters on it through NameCB.Text.
        Me.NameCB.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending

        ' check that count is bigger then one
        If Me.NameCB.Items.Count > 0 Then
            ' show first row
            Me.NameCB.SelectedIndex = 0
        End If
        ' In this single-line If, every statement between Then and Else runs together, so both
        ' combos are enabled or disabled as a pair.
        If Not isloaded Then Me.NameCB.Enabled = False : Me.ClassCB.Enabled = False Else : Me.NameCB.Enabled = True : Me.ClassCB.Enabled = True
    End Sub

    ' *********************************************************************
    ' subroutine to load Class combobox based on name, type & Is Problem
    ' *********************************************************************
    Public Sub LoadClassCombo()
        ' With any classification ticked there is nothing to choose, so the text is cleared and
        ' the combo disabled without reloading its items.
        If CheckBox2.Checked Then
            Me.ClassCB.Text = ""
            Me.ClassCB.Enabled = False
        Else
            Me.ClassCB.Enabled = True
            Me.ClassCB.Items.Clear()
            Me.ClassCB.Text = ""
            Dim iType As Integer = 0

            ' get type
            If Me.RadioButton1.Checked Then iType = 0
            If Me.RadioButton2.Checked Then iType = 1
            If Me.RadioButton3.Checked Then iType = 10
            ' classdone keeps each classification once, however many entries carry it.
            Dim classdone As New List(Of String)

            'loop thru list of database data if it is the same as type selected then add to the classification accordingly
            Public_Subs.IncidentListLock.EnterReadLock()
            For Each incident As IncidentLoader In Public_Subs.IncidentListLoader.Values
                If classdone.Contains(incident.Classification) Then Continue For
                ' An entry adds its classification when it has the selected type and the name in
                ' NameCB. With any name ticked, every entry whose IsProblem is 0 adds its
                ' classification as well, whatever its type or name.
                If incident.Type = iType AndAlso incident.Name = Me.NameCB.Text Then
                    Me.ClassCB.Items.Add(incident.Classification)
                    classdone.Add(incident.Classification)
                ElseIf Me.CheckBox1.Checked And incident.IsProblem = 0 Then
                    Me.ClassCB.Items.Add(incident.Classification)
                    classdone.Add(incident.Classification)
                End If
            Next
            Public_Subs.IncidentListLock.ExitReadLock()
            ' set to ascending order
            Me.ClassCB.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending

            ' check that count is bigger then one
            If Me.ClassCB.Items.Count > 0 Then
                ' show first row
                Me.ClassCB.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Types 0 and 1 allow both checkboxes, unlike type 10. The name list is rebuilt before the
    ''' class list because the class list filters on the selected name.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Me.NameCB.Enabled = True
        Me.CheckBox1.Enabled = True
        Me.CheckBox2.Enabled = True
        Me.LoadNameCombo()
        Me.LoadClassCombo()
    End Sub

    ''' <summary>
    ''' Changing the name reloads the classifications so that only those existing for that name are
    ''' offered.
    ''' </summary>
    Private Sub NameCB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameCB.ValueChanged
        Me.LoadClassCombo()
    End Sub


    Private Sub RankTxt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RankTxt.KeyPress
        ' Character code 8 is Backspace; it is let through so digits can be erased.
        If Convert.ToInt16(e.KeyChar) = 8 Then Exit Sub

        ' Handled drops any other non-numeric key. The 0 to 100 range is checked separately when
        ' Add or Update is clicked.
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ' *********************************************************************
    ' subroutine to build data grid
    ' *********************************************************************
    Public Sub IncidnetsTable()
        ' begin update
        Me.GridControl1.BeginUpdate()
        ' Set the number of columns and rows to be used.
        Me.GridControl1.ColCount = 6
        ' Row count 0 removes earlier data rows; row 0 stays as the header row that the texts
        ' below are written to.
        Me.GridControl1.RowCount = 0
        Me.GridControl1.Cols.HeaderCount = -1
        ' Column 0 is the row header column and is hidden, so data lives in columns 1 to 6.
        Me.GridControl1.Model.Cols.Hidden(0) = True
        ' Several rows can be selected at once; get_selected_rows expands such selections for
        ' Remove and Update.
        Me.GridControl1.ListBoxSelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.GridControl1.HScrollBehavior = GridScrollbarMode.Disabled
        '
        'Define header text for GridHeaders
        '
        Me.GridControl1(0, 1).Text = "Type"
        Me.GridControl1(0, 1).Clickable = True
        Me.GridControl1(0, 1).Enabled = False
        Me.GridControl1.ColWidths.Item(1) = 40
        Me.GridControl1(0, 2).Text = "Name"
        Me.GridControl1(0, 2).Clickable = True
        Me.GridControl1(0, 2).Enabled = False
        Me.GridControl1.ColWidths.Item(2) = 180
        Me.GridControl1(0, 3).Text = "Classification"
        Me.GridControl1(0, 3).Clickable = True
        Me.GridControl1(0, 3).Enabled = False
        ' The classification column takes the width the other visible columns leave: 40 + 180 + 40
        ' = 260, so a grid 600 pixels wide gives it 340.
        Me.GridControl1.ColWidths.Item(3) = Me.GridControl1.Width - 260
        Me.GridControl1(0, 4).Text = "Rank"
        Me.GridControl1(0, 4).Clickable = True
        Me.GridControl1(0, 4).Enabled = False
        Me.GridControl1.ColWidths.Item(4) = 40

        Me.GridControl1(0, 5).Text = "ObjectType"
        Me.GridControl1(0, 5).Clickable = True
        Me.GridControl1(0, 5).Enabled = False
        ' Columns 5 and 6 have zero width, so they stay out of sight while holding the type code
        ' and object number that OkBtn_Click saves and AddBtn_Click compares for duplicates.
        Me.GridControl1.ColWidths.Item(5) = 0

        Me.GridControl1(0, 6).Text = "ObjectNumber"
        Me.GridControl1(0, 6).Clickable = True
        Me.GridControl1(0, 6).Enabled = False
        Me.GridControl1.ColWidths.Item(6) = 0

        Me.GridControl1.EndUpdate()
    End Sub

    ' *********************************************************************
    ' subroutine to add lines to data grid 
    ' *********************************************************************
    Sub AddLine(ByVal Type As Integer, ByVal Name As String, ByVal Classification As String, ByVal Rank As Integer, ByVal ObjectNumber As Integer)
        ' Data rows are 1-based under header row 0, so with 3 rows the new row is number 4.
        Dim index As Integer = Me.GridControl1.RowCount + 1

        ' specify InsertRange() and declare range start + count
        ' create the range count: 1
        Me.GridControl1.Rows.InsertRange(index, 1)
        Me.GridControl1.RowHeights(index) = 25

        ' set style for rows
        For i As Integer = 1 To Me.GridControl1.ColCount
            ' Cells are disabled so they cannot be edited in place; rank changes go through
            ' UpdateBtn_Click.
            Me.GridControl1(index, i).Enabled = False
            Me.GridControl1(index, i).Font.Facename = "Arial"
            Me.GridControl1(index, i).Font.Size = 9.0F
            Me.GridControl1(index, i).VerticalAlignment = GridVerticalAlignment.Middle

        Next

        Me.GridControl1(index, 1).CellType = GridCellTypeName.Image
        ' The icon follows the object type behind the code: 0 and 3 are type 0, 1 and 4 are type
        ' 1, and 2 and 5 are type 10, which the Tag keeps. Codes 6 and 7 match no case, so that
        ' cell gets no image or tag.
        Select Case Type
            Case 0, 3
                Me.GridControl1(index, 1).CellValue = My.Resources.server_24.ToBitmap
                Me.GridControl1(index, 1).Tag = 0
            Case 1, 4
                Me.GridControl1(index, 1).CellValue = My.Resources.process_24.ToBitmap
                Me.GridControl1(index, 1).Tag = 1
            Case 2, 5
                Me.GridControl1(index, 1).CellValue = My.Resources.fix_24.ToBitmap
                Me.GridControl1(index, 1).Tag = 10
        End Select

        ' An empty text is shown as Any. AddBtn_Click passes empty text when an any checkbox has
        ' cleared the matching combo.
        If Name = "" Then Name = "Any"
        If Classification = "" Then Classification = "Any"
        Me.GridControl1(index, 2).CellValue = Name
        Me.GridControl1(index, 3).CellValue = Classification
        Me.GridControl1(index, 4).CellValue = Rank


        ' The hidden columns keep the raw code and number, since the visible columns hold only
        ' display text.
        Me.GridControl1(index, 5).CellValue = Type
        Me.GridControl1(index, 6).CellValue = ObjectNumber

    End Sub

    ' *********************************************************************
    ' subroutine exit form
    ' *********************************************************************
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        ' Closing here writes nothing, because every database change happens in OkBtn_Click.
        Me.Close()

    End Sub

    ' *********************************************************************
    ' subroutine save new changes no. 1
    ' *********************************************************************
    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click

        Dim msg As Notification = New Notification
        Try
            ' chck fields & update database
            If Trim(Me.TextBox1.Text) = "" Then
                ' Trim makes a name made only of spaces count as missing.
                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Knowledgebase name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            ' In create mode the name must not exist in Solutions at all; any returned row blocks
            ' the save.
            If Me.UpdateData = False Then
                Using Oconnection As New SqlConnection(connectionstring)
                    Using Ocommand As New SqlCommand("SELECT sname FROM solutions where sname = @sname", Oconnection)
                        Ocommand.Parameters.AddWithValue("@sname", Me.TextBox1.Text)

                        Oconnection.Open()

                        Using oreader As SqlDataReader = Ocommand.ExecuteReader()
                            If oreader.Read() Then
                                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Knowledgebase name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                                Exit Sub
                            End If
                        End Using
                    End Using
                End Using

                Using Oconnection As New SqlConnection(connectionstring)
                    ' The batch inserts the row, then selects the highest Snumber with this name,
                    ' which ExecuteScalar returns as the new key.
                    Using Ocommand As New SqlCommand("insert into Solutions (sname,Date_Open,Date_Modify,Unumber_Author,Unumber_Modify,Shortdesc,Longdesc,State) VALUES (@sname,@dateopen,@datemodify,@author,@modifier,@shortdesc,@longdesc,@state); SELECT MAX(Snumber) FROM Solutions WHERE Sname = @sname", Oconnection)
                        Ocommand.Parameters.AddWithValue("@sname", Me.TextBox1.Text)
                        ' Both dates get the current time as text in yyyy-MM-dd HH:mm:ss form, and
                        ' the current user becomes both author and modifier.
                        Ocommand.Parameters.AddWithValue("@dateopen", CStr(GetTime(DateTime.Now, "yyyy-MM-dd HH:mm:ss")))
                        Ocommand.Parameters.AddWithValue("@datemodify", CStr(GetTime(DateTime.Now, "yyyy-MM-dd HH:mm:ss")))
                        Ocommand.Parameters.AddWithValue("@author", CStr(get_user_number(LoggedInUserName)))
                        Ocommand.Parameters.AddWithValue("@modifier", CStr(get_user_number(LoggedInUserName)))
                        Ocommand.Parameters.AddWithValue("@shortdesc", TextBox5.Text)
                        Ocommand.Parameters.AddWithValue("@longdesc", TextBox6.Text)
                        Ocommand.Parameters.AddWithValue("@state", CStr(1))

                        Oconnection.Open()

                        ' Keeping the key here lets the link rows below be written under the new
                        ' solution.
                        Me.SolutionNumber = Convert.ToInt32(Ocommand.ExecuteScalar())
                    End Using
                End Using

            End If

            If Me.UpdateData Then
                Using Oconnection As New SqlConnection(connectionstring)
                    ' An edited solution may keep its own name, so only rows with this name and a
                    ' different Snumber count as a clash.
                    Using Ocommand As New SqlCommand("SELECT Sname FROM solutions where Sname = @sname and snumber <> @snumber", Oconnection)
                        Ocommand.Parameters.AddWithValue("@sname", Me.TextBox1.Text)
                        Ocommand.Parameters.AddWithValue("@snumber", Me.SolutionNumber)

                        Oconnection.Open()

                        Using oreader As SqlDataReader = Ocommand.ExecuteReader()
                            If oreader.Read() Then
                                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Knowledgebase name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                                Exit Sub
                            End If
                        End Using
                    End Using
                End Using
                Using Oconnection As New SqlConnection(connectionstring)
                    ' Author and open date are not in the update, so they keep their stored
                    ' values.
                    Using Ocommand As New SqlCommand("update Solutions set Sname = @sname , Date_Modify = @datemodify , Unumber_Modify = @modifier , Shortdesc = @shortdesc , Longdesc = @longdesc  where snumber = @snumber", Oconnection)
                        Ocommand.Parameters.AddWithValue("@sname", Me.TextBox1.Text)
                        Ocommand.Parameters.AddWithValue("@datemodify", CStr(GetTime(DateTime.Now, "yyyy-MM-dd HH:mm:ss")))
                        Ocommand.Parameters.AddWithValue("@modifier", CStr(get_user_number(LoggedInUserName)))
                        Ocommand.Parameters.AddWithValue("@shortdesc", TextBox5.Text)
                        Ocommand.Parameters.AddWithValue("@longdesc", TextBox6.Text)
                        Ocommand.Parameters.AddWithValue("@snumber", Me.SolutionNumber)

                        Oconnection.Open()

                        Ocommand.ExecuteNonQuery()
                    End Using
                End Using
            End If
            ' Links are replaced as a whole. All rows for this solution are deleted and one is
            ' inserted per grid row, so rows removed from the grid disappear from the table too.
            ExecuteSQLStmt("delete from TBL_Incidents_Solutions where SolutionNumber = " & Me.SolutionNumber)
            For i As Integer = 1 To Me.GridControl1.RowCount
                ' Type comes from hidden column 5, ObjectNumber from hidden column 6 and Rank from
                ' column 4.
                ExecuteSQLStmt("insert into TBL_Incidents_Solutions (SolutionNumber,Type,ObjectNumber,Rank) VALUES ( '" & Me.SolutionNumber & "','" & Me.GridControl1(i, 5).CellValue & "','" & Me.GridControl1(i, 6).CellValue & "','" & Me.GridControl1(i, 4).CellValue & "')")
            Next

        Catch
            ' A failure in any query or write lands here. It is logged with the error description
            ' and reported, and the form stays open without a dialog result.
            writelog(2, "Unable to save solution " & Err.Description)
            msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save solution", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End Try
        ' OK is set only after every step has succeeded, so the caller can tell a save from a
        ' cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ' added line to data grid according to chosen fields
    Private Sub AddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click

        Dim msg As Notification = New Notification
        ' Val reads the leading number: "150" gives 150, which is above 100 and rejected.
        If Val(Me.RankTxt.Text) < 0 Or Val(Me.RankTxt.Text) > 100 Then
            msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Rank should be between 0 - 100", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        ' Name and classification are required unless their any checkbox is ticked.
        If Me.NameCB.Text = "" AndAlso Me.CheckBox1.Checked = False Then
            msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        If Me.ClassCB.Text = "" AndAlso Me.CheckBox2.Checked = False Then
            msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Classification is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If



        Dim ObjectType As Integer = 0

        If Me.RadioButton1.Checked Then ObjectType = 0
        If Me.RadioButton2.Checked Then ObjectType = 1
        If Me.RadioButton3.Checked Then ObjectType = 10

        Dim num As Integer = 0
        Dim ObjectNumber As Integer = 0
        Dim Type As Integer = 0

        ' With neither checkbox ticked, the entry must be an existing item.
        ' GetIncidentNumberByNames finds it from the name, classification and object type, and a
        ' result of 0 means not found, which stops with the matching message.
        If Me.CheckBox1.Checked = False And Me.CheckBox2.Checked = False Then
            num = GetInfo.GetIncidentNumberByNames(Me.NameCB.Text, Me.ClassCB.Text, ObjectType)

            ' Object types 0, 1 and 10 become codes 0, 1 and 2.
            Select Case ObjectType
                Case 0
                    Type = 0
                Case 1
                    Type = 1
                Case 10
                    Type = 2

            End Select

            ObjectNumber = num
            If ObjectType = 0 And num = 0 Then
                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incident doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If
            If ObjectType = 1 And num = 0 Then
                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incident doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If
            If ObjectType = 10 And num = 0 Then
                msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If
        End If
        ' Only the exact-match path can set num above 0, so this repeats that mapping; otherwise
        ' the checkboxes decide the code.
        If num > 0 Then
            ObjectNumber = num
            Select Case ObjectType
                Case 0
                    Type = 0
                Case 1
                    Type = 1
                Case 10
                    Type = 2
            End Select
        ElseIf Me.CheckBox1.Checked = True AndAlso Me.CheckBox2.Checked = False Then
            ' Any name with a chosen classification gives code 6, with the classification number
            ' as ObjectNumber.
            Type = 6
            ObjectNumber = get_class_number(Me.ClassCB.Text)
        ElseIf Me.CheckBox2.Checked = True AndAlso Me.CheckBox1.Checked = False Then
            ' Any classification with a chosen name gives code 3 or 4 with a device number for
            ' object types 0 and 1. For type 10 it gives code 5 with the problem number.
            Select Case ObjectType
                Case 0
                    Type = 3
                    ObjectNumber = GetDeviceNumber(Me.NameCB.Text, 0)
                Case 1
                    Type = 4
                    ObjectNumber = GetDeviceNumber(Me.NameCB.Text, 1)
                Case 10
                    Type = 5
                    ObjectNumber = GetInfo.Get_Problem_Number_By_Name(Me.NameCB.Text)
            End Select
        ElseIf Me.CheckBox1.Checked And Me.CheckBox2.Checked Then
            ' Any name and any classification gives code 7 with ObjectNumber 0, so the duplicate
            ' check below admits only one such row.
            Type = 7
            ObjectNumber = 0
        End If
        For i As Integer = 1 To Me.GridControl1.RowCount
            ' A row is a duplicate only when both the code and the number match. Number 12 under
            ' code 3 and number 12 under code 6 are therefore two separate rows.
            If Me.GridControl1(i, 6).CellValue = ObjectNumber AndAlso Me.GridControl1(i, 5).CellValue = Type Then
                If ObjectType = 10 Then
                    msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Problem already exists in the list", Notification.DialogModeEnum.ShowDialog, Me)
                Else
                    msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incident already exists in the list", Notification.DialogModeEnum.ShowDialog, Me)
                End If

                Exit Sub
            End If
        Next
        ' The rank passes through Val, so "07" is stored as 7.
        AddLine(Type, Me.NameCB.Text, Me.ClassCB.Text, Val(Me.RankTxt.Text).ToString, ObjectNumber)

        Me.RemoveBtn.Enabled = True
    End Sub

    ' loads namecombo, classcombo for radio button3 
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' Type 10 unticks and disables both checkboxes, so a problem is always added through the
        ' exact name-and-classification lookup.
        Me.NameCB.Enabled = True
        Me.LoadNameCombo()
        Me.LoadClassCombo()

        Me.CheckBox1.Checked = False
        Me.CheckBox2.Checked = False

        Me.CheckBox1.Enabled = False
        Me.CheckBox2.Enabled = False
    End Sub

    ' loads namecombo, classcombo for radio button2
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        Me.NameCB.Enabled = True
        Me.CheckBox1.Enabled = True
        Me.CheckBox2.Enabled = True
        Me.LoadNameCombo()
        Me.LoadClassCombo()
    End Sub

    ' Remove  chosen line in the data grid table
    Private Sub RemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtn.Click
        Dim selectedRows As ArrayList = Me.get_selected_rows
        Dim rowNumbers As New List(Of Integer)
        For Each selected As Object In selectedRows
            rowNumbers.Add(CInt(selected))
        Next
        ' Rows are removed from the highest number down so that a removal does not shift rows
        ' still to be removed: selecting 2 and 5 removes 5 and then 2.
        rowNumbers.Sort()
        rowNumbers.Reverse()
        For Each row As Integer In rowNumbers
            ' Equal start and end rows make RemoveRange take out exactly that one row.
            Me.GridControl1.Rows.RemoveRange(row, row)
        Next
        ' Remove stays enabled only while rows remain.
        If Me.GridControl1.RowCount = 0 Then Me.RemoveBtn.Enabled = False Else : Me.RemoveBtn.Enabled = True
    End Sub

    ' Gets the selected row and returns the row number.
    Public Function get_selected_row() As Integer
        Try
            Dim Ranges As GridRangeInfoList = Nothing
            ' Only the first selected range is used; its text, minus the first character, is
            ' converted to the returned row number. With no selection or on an error the function
            ' returns 0.
            Me.GridControl1.Selections.GetSelectedRanges(Ranges, True)
            For Each Rng As GridRangeInfo In Ranges
                Return Mid(Rng.ToString, 2, Len(Rng.ToString))
            Next
        Catch
        End Try
    End Function

    ' *********************************************************************
    ' subroutine to get all selected rows
    ' *********************************************************************
    Public Function get_selected_rows() As ArrayList
        Dim selectedRows As New ArrayList

        Dim Selection As GridRangeInfoList
        Dim Range As GridRangeInfo

        Dim Str As String

        Dim All As Array

        Try
            Selection = Me.GridControl1.Selections.GetSelectedRows(True, False)
            For Each Range In Selection
                ' Range text such as "R3" or "R2:R5" loses its spaces and R, giving "3" or "2:5".
                ' A span expands to every row in it, so "2:5" adds 2, 3, 4 and 5. The numbers are
                ' stored as strings and converted by the callers.
                Str = Range.Info
                Str = Str.Replace(" ", "")
                Str = Str.Replace("R", "")
                If Str.Contains(":") Then
                    All = Split(Str, ":")
                    For z As Integer = All(0) To All(1)
                        selectedRows.Add(z.ToString)
                    Next
                Else
                    selectedRows.Add(Str)
                End If

            Next
            ' The result is assigned only after the loop, so an exception thrown earlier makes the
            ' function return Nothing.
            get_selected_rows = selectedRows
        Catch

        End Try
    End Function

    ' *********************************************************************
    ' subroutine to update rank line in grid
    ' *********************************************************************
    Private Sub UpdateBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateBtn.Click
        ' The same 0 to 100 rule as in AddBtn_Click applies before any row is changed.
        If Val(Me.RankTxt.Text) < 0 Or Val(Me.RankTxt.Text) > 100 Then
            Dim msg As Notification = New Notification

            msg.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Rank should be between 0 - 100", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        Dim selectedRows As ArrayList = Me.get_selected_rows
        selectedRows.Reverse()
        For Each row As Integer In selectedRows
            ' Each selected row's Rank cell gets the Val-normalized rank; the order of the list
            ' does not affect the result.
            Me.GridControl1(row, 4).CellValue = Val(Me.RankTxt.Text).ToString
        Next

    End Sub

    ' *********************************************************************
    ' sub event handler for datagrid keydown
    ' *********************************************************************
    Private Sub GridControl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridControl1.KeyDown
        ' Marking Delete as handled keeps the key from acting on the grid, so rows leave it only
        ' through Remove.
        If e.KeyCode = Keys.Delete Then
            e.Handled = True

        End If
    End Sub

    ' *********************************************************************
    ' sub event handler for any Incident Name checkbox
    ' *********************************************************************
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' While any name is ticked, the name is cleared and disabled, and the radio buttons are
        ' locked so the object type cannot change.
        If Me.CheckBox1.Checked Then
            Me.NameCB.Text = ""
            Me.NameCB.Enabled = False
            Me.RadioButton1.Enabled = False
            Me.RadioButton2.Enabled = False
            Me.RadioButton3.Enabled = False
        Else
            Me.RadioButton1.Enabled = True
            Me.RadioButton2.Enabled = True
            Me.RadioButton3.Enabled = True
            ' Once unticked, the name combo is re-enabled at its first entry only if the current
            ' type has names.
            If NameCB.Items.Count > 0 Then
                Me.NameCB.Enabled = True
                Me.NameCB.SelectedIndex = 0
            End If
        End If
    End Sub

    ' *********************************************************************
    ' sub event handler for any classification checkbox
    ' *********************************************************************
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If Me.CheckBox2.Checked Then
            Me.ClassCB.Text = ""
            Me.ClassCB.Enabled = False
        Else
            ' Unticking reloads the classifications for the current name, but only if the combo
            ' held items before; otherwise it stays disabled.
            If ClassCB.Items.Count > 0 Then
                Me.ClassCB.Enabled = True
                Me.LoadClassCombo()
            End If
        End If
    End Sub
End Class
