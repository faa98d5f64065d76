' A dialog that edits one incident's classification, condition and AlertMax flag. The constructor
' keeps the incident number and a preset classification, and the caller may set Conditionname
' before the form loads. On load, the two combo boxes are filled from the database, the presets
' are selected, and the checkbox is read from the incident row. OK turns the chosen names back
' into numbers and refuses a classification already used by another incident on the same host.
' Otherwise it updates the incident, deletes classifications_type rows tied to it, and sends the
' update through AddUpdateIncidents.
Imports System.Data.sqlclient
Imports System.ComponentModel

Public Class IncidentProperties

    ' Send Record number to the Function
    Dim IncidentNumber As Integer
    ' Update Incident data
    Dim UpdateData As Boolean
    Dim ClassificationName As String

    ''' <summary>
    ''' Public so the caller can set it before the form loads. The Load handler reads it to
    ''' preselect a condition, and an empty string leaves the selection blank.
    ''' </summary>
    Public Conditionname As String

    ''' <summary>
    ''' RecordNumber is the incidents row number that Load reads and OK updates. ClassificationName,
    ''' when not empty, is preselected in ComboBox1.
    ''' </summary>
    Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False, Optional ByVal ClassificationName As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        IncidentNumber = RecordNumber
        ' Me. is needed here because the parameters share the fields' names.
        Me.ClassificationName = ClassificationName
        Me.UpdateData = UpdateData

        ' Seting Background color
        BackPanel.Appearance.BackColor = Public_Subs.FormBackColor1
        BackPanel.Appearance.BackColor2 = Public_Subs.FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump

    End Sub

    Private Sub IncidentProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim cnSql As New SqlConnection(connectionstring)
        Dim cmdSQL As SqlCommand
        Dim sqlreader As SqlDataReader
        Dim connection_status As Integer
        Dim fuzzystatus As Integer = 0

        ' Open SQL Database
        connection_status = opendb(cnSql)
        If connection_status = 1 Then

            Try
                ' Get Classifications
                cmdSQL = New SqlCommand("SELECT cname FROM classifications_type where iseventnumber = 0 order by cname ", cnSql)
                sqlreader = cmdSQL.ExecuteReader()
                While sqlreader.Read()
                    ComboBox1.Items.Add(sqlreader("cname"))
                End While
                ' Close the Sql Reader
                sqlreader.Close()
                ' The preset is applied only after the list is filled, so it is set among the
                ' loaded entries.
                If ClassificationName <> "" Then
                    ComboBox1.Text = ClassificationName
                End If
                ' Get Conditions
                cmdSQL = New SqlCommand("SELECT Number, name FROM conditions where AssignedToIncident = 1 order by name", cnSql)
                sqlreader = cmdSQL.ExecuteReader()
                While sqlreader.Read()
                    ' exclude fuzzy logic rules
                    fuzzystatus = 0
                    ' Each condition number is passed with 0, and the name is listed only when the
                    ' result is 0.
                    fuzzystatus = Complex_Condition(sqlreader("Number"), 0)
                    If fuzzystatus = 0 Then
                        ComboBox4.Items.Add(sqlreader("name"))
                    End If

                End While

                ' Close the Sql Reader
                sqlreader.Close()

                ' If Condition is not null
                If Conditionname <> "" Then
                    ComboBox4.Text = Conditionname
                End If
                'Get Checkbox
                cmdSQL = New SqlCommand("SELECT AlertMax FROM incidents where number = " & CStr(IncidentNumber), cnSql)
                sqlreader = cmdSQL.ExecuteReader()
                If sqlreader.Read() Then
                    ' Only AlertMax = 1 ticks the box; any other value, NULL or no incident row,
                    ' leaves it unticked.
                    If Not sqlreader("AlertMax") Is System.DBNull.Value AndAlso sqlreader("AlertMax") = 1 Then
                        CheckBox1.Checked = True
                    End If
                End If
                ' Close the Sql Reader
                sqlreader.Close()
            Catch
                ' A failure is logged and OK is disabled, so partly loaded values cannot be saved
                ' over the incident.
                writelog(StatusEnum.ErrorStatus, "Unable to open incident for update " & Err.Description)
                OKBtn.Enabled = False
            End Try

        End If
        ' Dispose
        sqlreader = Nothing
        cmdSQL = Nothing
        ' The connection is closed whether or not opendb succeeded.
        closedb(cnSql)
        cnSql = Nothing
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Try
            Dim cnSql As New SqlConnection(connectionstring)
            Dim cmdSQL As SqlCommand
            Dim classificationnumber As Integer = 0
            Dim hostnumber As Integer
            Dim Conditionnumber As Integer = 0
            Dim sqlreader As SqlDataReader
            Dim saved As Boolean = False


            ' Getting Classification Number and host number
            hostnumber = GetInfo.get_hostnumber_by_incident_number(IncidentNumber)
            If ComboBox1.Text <> "" Then

                ' A blank classification leaves the number at 0, so the duplicate check and the
                ' update both use class_number 0.
                classificationnumber = GetInfo.get_classification_number(ComboBox1.Text)

            End If
            ' Getting Condition number
            If ComboBox4.Text <> "" Then
                ' A blank condition likewise writes ConditionNumber 0.
                Conditionnumber = GetInfo.get_condition_Number(ComboBox4.Text)
            End If

            Dim Iscontinuousmonitoring As Integer = 0

            Dim MyNotification As New miviro.Notification

            If CheckBox1.Checked = True Then
                ' A ticked box is written as AlertMax 1 and an unticked one as 0.
                Iscontinuousmonitoring = 1
            End If
            ' Open SQL Database
            If opendb(cnSql) = 1 Then

                Try

                    ' Check for Existing
                    cmdSQL = New SqlCommand("SELECT * FROM incidents where host_number = " & CStr(hostnumber) & " and class_number = " & CStr(classificationnumber) & " and number <> " & CStr(IncidentNumber), cnSql)
                    sqlreader = cmdSQL.ExecuteReader()
                    If sqlreader.Read() Then
                        ' Notification
                        MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, "Incident " & GetDeviceName(hostnumber) & " - " & ComboBox1.Text & " already exists", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                        ' Close the Sql Reader
                        sqlreader.Close()
                        closedb(cnSql)
                        ' The dialog stays open with saved still False, so the user can pick
                        ' another classification.
                        Exit Sub
                    Else
                        ' Update in DataBase
                        ExecuteSQLStmt("update incidents set class_number = '" & CStr(classificationnumber) & "' , class_name = '" & cont(ComboBox1.Text) & "' , Update_Dashboard =  " & GetInfo.get_IncidentsRefreshit(1) & " , ConditionNumber  =  '" & CStr(Conditionnumber) & "' , AlertMax = '" & CStr(Iscontinuousmonitoring) & "' where number = " & CStr(IncidentNumber))
                        ' Delete Classifications air in classification_types
                        ExecuteSQLStmt("delete from classifications_type where incidentnumber = " & CStr(IncidentNumber))
                        ' Close the Sql Reader
                        sqlreader.Close()
                        ' Send update command to the server
                        AddUpdateIncidents(Me.ParentForm, IncidentNumber)
                        ' This is set only after the update, the delete and the server call have
                        ' all run without throwing.
                        saved = True

                    End If
                Catch
                    writelog(StatusEnum.ErrorStatus, "Unable to update incident " & Err.Description)
                    ' Any failure in the check or the update ends up here, and the dialog stays
                    ' open because saved remains False.
                    MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to update incident", Notification.DialogModeEnum.ShowDialog, Me)

                End Try

            End If

            ' Dispose
            sqlreader = Nothing
            cmdSQL = Nothing
            closedb(cnSql)
            cnSql = Nothing

            ' Only a completed update returns OK and closes the dialog.
            If saved Then
                ' Setting OK lets a caller that showed the form as a dialog tell a save apart from
                ' Cancel.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch
            ' The outer handler covers the GetInfo lookups, which run before the connection is
            ' opened.
            writelog(StatusEnum.ErrorStatus, "Unable to save classification assignment " & Err.Description)
        End Try

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        ' Cancel closes without setting DialogResult to OK and writes nothing.
        Me.Close()
    End Sub

End Class
