' A form that shows the knowledge-base solutions linked to one incident and lets the user step
' through them in rank order. On load it reads the incident's details into fields. It then
' collects the matching solutions into a 1-based array, expanding %name% placeholders in their
' descriptions through Convert and GetParse, which read those same fields. The Back and Next
' buttons move a shared position index over the array and enable or disable each other at the
' ends. The text boxes discard key presses, and clicked links are passed to Process.Start.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Public Class KnowledgeBaseViews
    Private CurrentSolutionNumber As Integer
    Private IncidentNumber As Integer
    ''' <summary>
    ''' Declared without a type, so its elements are Object. Rows 1 to 1000 can be filled and row 0
    ''' is unused; column 1 holds the name, 2 the short description, 3 the long description and 4
    ''' the rank.
    ''' </summary>
    Private solutionarray(1000, 4)
    ''' <summary>
    ''' Number of rows filled so far, which is also the index of the last filled row.
    ''' </summary>
    Private solutionarrayc As Integer = 0
    ''' <summary>
    ''' 1-based index of the row currently on screen, shared by Load and both navigation buttons.
    ''' </summary>
    Private position As Integer = 0
    ''' <summary>
    ''' The incident number selects everything loaded later. The current solution number picks which
    ''' solution is shown first.
    ''' </summary>
    Public Sub New(ByVal IncidentNumber As Integer, ByVal CurrentSolutionNumber As Integer)
        InitializeComponent()
        Me.IncidentNumber = IncidentNumber
        Me.CurrentSolutionNumber = CurrentSolutionNumber
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    End Sub
    Private Sub SolutionView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' If no incident row is found, the fields keep their defaults (0 or Nothing). If the
            ' query fails, the error is logged and loading continues with whatever fields were
            ' already set.
            Using conn As New SqlClient.SqlConnection(connectionstring)
                Using cmd As New SqlClient.SqlCommand("SELECT * FROM Incidents where Number = @Number", conn)
                    cmd.Parameters.AddWithValue("@Number", IncidentNumber)
                    conn.Open()
                    Using ExecuteReader = cmd.ExecuteReader()
                        If ExecuteReader.Read() Then
                            Me.devicename = ExecuteReader("Object_Name")
                            DeviceNumber = ExecuteReader("host_number")
                            classname = ExecuteReader("Class_Name")
                            ClassNumber = ExecuteReader("class_number")
                            devicetype = ExecuteReader("Object_Type")
                            Severity = ExecuteReader("Severity")
                            EventNumber = ExecuteReader("EventNumber")
                            State = ExecuteReader("State1")
                            Information = ExecuteReader("Theevent")
                            SiteNumber = ExecuteReader("Site")
                        End If
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unable to load incident details " + Err.Description)
        End Try
        ' Array index of the solution whose number equals CurrentSolutionNumber, left at 0 when
        ' none matches.
        Dim c As Integer
        c = 0
        ' Both navigation buttons start disabled and are enabled below according to where the
        ' first shown row sits.
        Button3.Enabled = False
        Button4.Enabled = False
        ' Any other device type leaves Label2 with its designer text.
        Select Case devicetype
            Case 0
                Label2.Text = "Device Name"
            Case 1
                Label2.Text = "Process Name"
            Case 10
                Label2.Text = "Service Name"
        End Select
        Label7.Text = devicename
        Label8.Text = classname
        Try
            Using conn As New SqlClient.SqlConnection(connectionstring)
                conn.Open()
                ' Solution links of types 0 to 2 are tied to the incident, 3 and 4 to the device,
                ' and 6 to the class, while type 7 rows are taken for every incident; ordering by
                ' rank makes array order follow rank.
                Using cmd As New SqlClient.SqlCommand("SELECT * FROM TBL_Incidents_Solutions where ((Type = 0 or type = 1 or type = 2) and objectnumber = @IncidentNumber) or (type = 3 and objectnumber = @DeviceNumber) or (type = 4 and objectnumber = @DeviceNumber) or (type = 6 and objectnumber =  @ClassNumber)  or (type = 7) order by rank ASC", conn)
                    cmd.Parameters.AddWithValue("@IncidentNumber", IncidentNumber)
                    cmd.Parameters.AddWithValue("@DeviceNumber", DeviceNumber)
                    cmd.Parameters.AddWithValue("@ClassNumber", ClassNumber)
                    Using ExecuteReader = cmd.ExecuteReader()
                        While ExecuteReader.Read()
                            ' This command runs on a connection of its own while the outer reader is
                            ' still open (one connection would need multiple active result sets).
                            Using conn1 As New SqlClient.SqlConnection(connectionstring), cmd1 As New SqlClient.SqlCommand("SELECT * FROM Solutions where snumber = @snumber", conn1)
                                ' A link whose solution number has no Solutions row is skipped
                                ' without using an array slot.
                                cmd1.Parameters.AddWithValue("@snumber", ExecuteReader("SolutionNumber"))
                                conn1.Open()
                                Using ExecuteReader1 = cmd1.ExecuteReader()
                                    If ExecuteReader1.Read() Then
                                        solutionarrayc = solutionarrayc + 1
                                        solutionarray(solutionarrayc, 1) = ExecuteReader1("sname")
                                        ' Convert reads the incident fields, so it depends on the
                                        ' first query having already run.
                                        solutionarray(solutionarrayc, 2) = Convert(ExecuteReader1("shortdesc"))
                                        solutionarray(solutionarrayc, 3) = Convert(ExecuteReader1("longdesc"))
                                        ' The rank comes from the link row of the outer reader,
                                        ' not from the Solutions row.
                                        solutionarray(solutionarrayc, 4) = ExecuteReader("rank")
                                        ' If the same solution is linked more than once, the last
                                        ' matching row becomes the start position.
                                        If (CurrentSolutionNumber = ExecuteReader("SolutionNumber")) Then
                                            c = solutionarrayc
                                        End If
                                    End If
                                End Using
                            End Using
                        End While
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unable to load knowledgebase " + Err.Description)
        End Try
        ' Example with 5 solutions: c = 5 enables only Back (Button3), c = 1 enables only Next
        ' (Button4), and c = 3 enables both. With a single solution neither button is enabled.
        If c > 0 Then
            If solutionarrayc = c Then
                If solutionarrayc > 1 Then Button3.Enabled = True
            ElseIf c = 1 Then
                Button4.Enabled = True
            Else
                Button3.Enabled = True
                Button4.Enabled = True
            End If
            UltraTextEditor1.Text = solutionarray(c, 1)
            ShortDescTx.Text = solutionarray(c, 2)
            DetailedDescTx.Text = solutionarray(c, 3)
            UltraTextEditor2.Text = solutionarray(c, 4)
            position = c
        Else
            ' With no match the first row is shown. If nothing was loaded, row 1 was never filled
            ' and both buttons stay disabled.
            If solutionarrayc > 1 Then Button4.Enabled = True
            UltraTextEditor1.Text = solutionarray(1, 1)
            ShortDescTx.Text = solutionarray(1, 2)
            DetailedDescTx.Text = solutionarray(1, 3)
            UltraTextEditor2.Text = solutionarray(1, 4)
            position = 1
        End If
    End Sub
    ''' <summary>
    ''' Returns the text unchanged when the incident number is 0. Otherwise each %name% token is
    ''' replaced by its looked-up value, and a token with no value is left as it was. Example: "Host
    ''' %HostName% down" gives the lowercase key "hostname", GetParse returns devicename, say
    ''' "srv1", and the result is "Host srv1 down". On an exception the error is logged and the text
    ''' is returned with the replacements made so far.
    ''' </summary>
    Function Convert(ByVal Text As String) As String
        Dim temptext As String = Text
        Try
            If (IncidentNumber = 0) Then
                Return Text
            End If
            Dim t As String = ""
            Dim itemsfound As MatchCollection
            ' A token is a run of word characters and . @ # $ ! ^ & * enclosed in percent signs.
            itemsfound = Regex.Matches(temptext, "\%[\w\.\@\#\$\!\^\&\*]+\%")
            For Each currentitem In itemsfound  'Run For each item parsed by the function, and replace it
                currentitem = currentitem.ToString.Replace("%", "")
                ' The lookup uses the lowercased name, but the replacement below matches the token
                ' in its original case.
                t = GetParse(LCase(currentitem))
                If t Is Nothing OrElse String.IsNullOrEmpty(t) Then t = "%" + currentitem + "%"
                ' Replace swaps every occurrence, so a repeated token is resolved on its first
                ' match; later matches find nothing left to replace.
                temptext = temptext.Replace(String.Format("%{0}%", currentitem.ToString), t.ToString)
            Next
        Catch
            writelog(2, "Error when converting solution with memory values " + Err.Description)
        End Try
        Return temptext
    End Function
    ''' <summary>
    ''' Maps a lowercase token name to a value drawn from the incident fields, lookup tables or the
    ''' database. Names that find nothing return Nothing, which makes Convert keep the token.
    ''' </summary>
    Function GetParse(ByVal Item As String) As String
        Select Case Item
            Case "eventnumber"
                Return EventNumber
            Case "classification"
                Return classname
            Case "hostname"
                Return devicename
            Case "eventname"
                Return devicename
            Case "process"
                Return devicename
            Case "service"
                Return devicename
            Case "incidentnumber"
                Return IncidentNumber
            Case "servicename"
                Return GetInfo.get_problem_name_by_incident(IncidentNumber)
            Case "servicedescription"
                Return GetInfo.get_problem_description_by_incident(IncidentNumber)
            Case "severity"
                ' A severity or site missing from its dictionary falls through and returns
                ' Nothing.
                If DashboardSeveritiesNames.ContainsKey(Severity) Then
                    Return DashboardSeveritiesNames(Severity)
                End If
            Case "site"
                If SiteDictionary.ContainsKey(SiteNumber) Then
                    Return SiteDictionary(SiteNumber)
                End If
            Case "information"
                Return Information
            Case "state"
                ' States 1 to 3 map to Down, Warning and UP, and any other value also reads as
                ' Down.
                Select Case State
                    Case 1
                        Return "Down"
                    Case 2
                        Return "Warning"
                    Case 3
                        Return "UP"
                    Case Else
                        Return "Down"
                End Select
            Case Else
                ' Any other name is treated as a parameter only if GlobalParameters has it, in
                ' which case its mapped parameter type is queried for this incident.
                If GlobalParameters.ContainsKey(Item) Then
                    Try
                        Using conn As New SqlConnection(connectionstring)
                            ' Sorting by InstanceID descending makes the first row read the most
                            ' recent stored value.
                            Using cmd As New SqlCommand("SELECT Value FROM TBL_IncidentsData where ParameterType = @ParameterType and IncidentNumber = @IncidentNumber order by InstanceID DESC", conn)
                                cmd.Parameters.AddWithValue("@ParameterType", GlobalParameters(Item))
                                cmd.Parameters.AddWithValue("@IncidentNumber", IncidentNumber)
                                conn.Open()
                                Using reader = cmd.ExecuteReader()
                                    If reader.Read() Then
                                        Return reader("Value")
                                    End If
                                End Using
                            End Using
                        End Using
                    Catch
                        writelog(2, "Unable to get incident data " + Err.Description)
                    End Try
                End If
        End Select
    End Function
    ''' <summary>
    ''' Discarding every key press keeps the name and rank editors from being typed into.
    ''' </summary>
    Private Sub UltraTextEditor1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UltraTextEditor1.KeyPress
        e.Handled = True
    End Sub
    Private Sub UltraTextEditor2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UltraTextEditor2.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Advances one row unless already at the last. It disables itself on reaching the last row and
    ''' re-enables Back once past the first.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If position < solutionarrayc Then
            position = position + 1
            UltraTextEditor1.Text = solutionarray(position, 1)
            ShortDescTx.Text = solutionarray(position, 2)
            DetailedDescTx.Text = solutionarray(position, 3)
            UltraTextEditor2.Text = solutionarray(position, 4)
            If position = solutionarrayc Then
                Button4.Enabled = False
            End If
            If position > 1 Then
                Button3.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of Next: steps back one row, disables itself on row 1 and re-enables Next.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If position > 1 Then
            position = position - 1
            UltraTextEditor1.Text = solutionarray(position, 1)
            ShortDescTx.Text = solutionarray(position, 2)
            DetailedDescTx.Text = solutionarray(position, 3)
            UltraTextEditor2.Text = solutionarray(position, 4)
            If position = 1 Then
                Button3.Enabled = False
            End If
            If position < solutionarrayc Then
                Button4.Enabled = True
            End If
        End If
    End Sub
    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Me.Close()
    End Sub
    Private Sub ShortDescTx_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles ShortDescTx.LinkClicked
        ' The link text is handed to the operating system, which opens it with whatever
        ' application is associated with it.
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub
    Private Sub DetailedDescTx_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles DetailedDescTx.LinkClicked
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub
    ''' <summary>
    ''' The description boxes also swallow key presses, so they stay read-only while still raising
    ''' link clicks.
    ''' </summary>
    Private Sub DetailedDescTx_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DetailedDescTx.KeyPress
        e.Handled = True
    End Sub
    Private Sub ShortDescTx_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ShortDescTx.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Filled from the incident row in Load and read by GetParse when expanding placeholders.
    ''' </summary>
    Public devicetype As Integer
    Public devicename As String
    Public classname As String
    Dim DeviceNumber As Integer
    Dim ClassNumber As Integer
    Dim Severity As Integer
    ''' <summary>
    ''' Held as a string, so GetParse returns it without conversion.
    ''' </summary>
    Dim EventNumber As String
    Dim Information As String
    Dim State As Integer
    Dim SiteNumber As Integer
End Class
