' Lets the user open a new incident for a device or a service under a chosen classification. On
' load, the form fills the classification list. Checking RadioButton1 makes its CheckedChanged
' handler fill the name list when the check state changes. The two radio handlers switch the name
' list between hosts of devicetype 0 and devicetype 1. OK validates both names and turns them into
' numbers through GetInfo. It refuses a host/classification/object-type combination that already
' has an incidents row, then inserts a row whose alert settings are copied from the level 1
' settings row. Only a non-zero returned incident number counts as saved; the caller's incident
' view is then refreshed and the dialog closes with OK.
Imports System.Data.SqlClient

Public Class incidents
    Private UpdateData As Integer
    ''' <summary>
    ''' Starts as the constructor's RecordNumber and is then replaced by the number ExecuteSQLStmt2
    ''' returns for the insert, which is passed on to AddUpdateIncidents.
    ''' </summary>
    Private IncidentNumber As Integer
    ''' <summary>
    ''' RecordNumber seeds IncidentNumber until a new row is inserted.
    ''' </summary>
    Public Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        IncidentNumber = RecordNumber
        ' Me is needed because the Boolean parameter has the same name as the field, so without it
        ' the assignment would target the parameter itself.
        Me.UpdateData = UpdateData
        ' The background panel takes the shared FormBackColor1/FormBackColor2 pair as a diagonal
        ' gradient.
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
    End Sub

    Private Sub incidents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Device is the default choice; the name list itself is filled by
        ' RadioButton1_CheckedChanged, not here.
        RadioButton1.Checked = True
        Dim cnErrorMail As SqlConnection
        Dim cmdErrorMail As SqlCommand
        Dim drErrorMail As SqlDataReader
        cnErrorMail = New SqlConnection(connectionstring)
        ' The query runs only when opendb returns 1; otherwise the classification list stays
        ' empty. The connection is still handed to closedb afterwards.
        If opendb(cnErrorMail) = 1 Then
            Try
                ' Only classifications with iseventnumber = 0 are offered, sorted by cname.
                cmdErrorMail = New SqlCommand("SELECT * " & _
                                              "FROM classifications_type where iseventnumber = 0 order by cname", cnErrorMail)
                drErrorMail = cmdErrorMail.ExecuteReader()
                While drErrorMail.Read
                    ClassCB.Items.Add(drErrorMail("cname"))
                End While
                drErrorMail.Close()
            Catch
                ' A failure is logged at level 2 and the form still opens, possibly with a partial
                ' classification list.
                writelog(2, "Unable to open new incident " & Err.Description)
            End Try
        End If
        drErrorMail = Nothing
        cmdErrorMail = Nothing
        closedb(cnErrorMail)
        cnErrorMail = Nothing
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates the input, checks for a duplicate, inserts the incident and closes the dialog;
    ''' every failure path shows a message or writes a log entry and leaves the dialog open.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Try
            Dim n As New Notification
            Dim cnErrorMail As SqlConnection
            Dim cmdErrorMail As SqlCommand
            Dim Obj_number As Integer
            Dim class_number As Integer
            Dim OjectType As Integer
            cnErrorMail = New SqlConnection(connectionstring)
            Dim EventNumber As Integer
            EventNumber = 0
            ' With neither radio button checked no message is shown, but the handler still exits.
            If NameCB.Text = "" Then
                If RadioButton1.Checked = True Then
                    n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Device name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Else
                    If RadioButton2.Checked = True Then
                        n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Service name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                    End If
                End If
                Exit Sub
            ElseIf ClassCB.Text = "" Then
                n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Classification name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            Else
                ' If neither button is checked, OjectType keeps its default of 0 and is treated as
                ' a device.
                If RadioButton1.Checked = True Then
                    OjectType = 0
                End If
                If RadioButton2.Checked = True Then
                    OjectType = 1
                End If

                ' Both lookups go by the displayed text, and a return value of 0 is taken to mean
                ' that no match was found.
                Obj_number = GetInfo.GetDeviceNumber(NameCB.Text, OjectType)
                class_number = GetInfo.get_class_number(ClassCB.Text)
                ' The object is checked before the classification, so only one error message
                ' appears even when both are unknown.
                If Obj_number = 0 Then
                    If OjectType = 0 Then
                        n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Device doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
                    End If
                    If OjectType = 1 Then
                        n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Service doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
                    End If
                    Exit Sub
                End If
                If class_number = 0 Then
                    n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Classification doesn't exists", Notification.DialogModeEnum.ShowDialog, Me)
                    Exit Sub
                End If
            End If

            Dim drErrorMail1 As SqlDataReader
            Dim runonevery As Integer
            Dim Saved As Boolean = False
            runonevery = 0
            ' The check box's 0/1 value is stored in the AlertMax column of the new row.
            If CheckBox1.Checked = True Then runonevery = 1
            If opendb(cnErrorMail) = 1 Then
                Try
                    ' Any existing row with the same host, classification and object type blocks a
                    ' new incident, whatever its state.
                    cmdErrorMail = New SqlCommand("SELECT * " & _
                                              "FROM incidents where host_number = " & Obj_number & " and class_number = " & class_number & " and object_type = " & OjectType, cnErrorMail)
                    drErrorMail1 = cmdErrorMail.ExecuteReader()
                    If drErrorMail1.Read = True Then
                        n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incident already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        ' This early exit skips the shared cleanup further down, so the reader and
                        ' the connection are closed here.
                        drErrorMail1.Close()
                        closedb(cnErrorMail)
                        Exit Sub
                    End If
                    drErrorMail1.Close()

                    ' The alert defaults come from the settings row with Settings_level = 1. If no
                    ' such row exists, nothing is inserted and Saved stays False.
                    cmdErrorMail = New SqlCommand("SELECT * " & _
                                                  "FROM settings where Settings_level = 1", cnErrorMail)
                    drErrorMail1 = cmdErrorMail.ExecuteReader()
                    If drErrorMail1.Read Then
                        ' Values are listed in column order and every one is quoted as a string.
                        ' The names have each single quote doubled, so A'B is sent as A''B.
                        ' GetTime is called separately for each timestamp column. Most alert
                        ' fields are copied from the settings reader, which stays open while the
                        ' insert runs.
                        IncidentNumber = ExecuteSQLStmt2("insert into Incidents (DateOpen,eventnumber,host_number,class_number,theevent,severity," & _
                                                          "state1,status1,AlertMethod,AlertTimes,AlertMinutes,AlertSuccess," & _
                                                          "AlertMax,AlertInitiated,AlertInCount,Last_update_date,SolutionRequest,Update_Dashboard," & _
                                                          "Alert_eventnumber,AlertIfResponded,IsProblem,AlertAllReceptions," & _
                                                          "TTRAVG,CurrentAssignObject,CurrentAssignStatus,object_name,class_name," & _
                                                          "object_type,AlertInitiatedTime,Last_Template,GroupNumber,ResetAfter," & _
                                                          "ResetAfterMinutes,StatusMessage,TagUsed,Site,hash,ConditionNumber,CurrentHistoryID,SourceModule,ExternalID)" & _
                                                          " VALUES ( '" & _
                                                          GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & _
                                                          "0000000000000000" & "','" & _
                                                          Obj_number & "','" & _
                                                          class_number & "','" & _
                                                          "" & "','" & _
                                                          0 & "','" & _
                                                          3 & "','" & _
                                                          0 & "','" & _
                                                          0 & "','" & _
                                                          drErrorMail1("AlertTimes") & "','" & _
                                                          drErrorMail1("AlertMinutes") & "','" & _
                                                          drErrorMail1("AlertSuccess") & "','" & _
                                                          runonevery & "','" & _
                                                          0 & "','" & _
                                                          1 & "','" & _
                                                          GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & _
                                                          drErrorMail1("SolutionRequest") & "','" & _
                                                          get_IncidentsRefreshit(1) & "','" & _
                                                          "" & "','" & _
                                                          drErrorMail1("AlertIfResponded") & "','" & _
                                                          0 & "','" & _
                                                          drErrorMail1("AlertAllReceptions") & "','" & _
                                                          0 & "','" & _
                                                          1 & "','" & _
                                                          2 & "','" & _
                                                          NameCB.Text.Replace("'", "''") & "','" & _
                                                          ClassCB.Text.Replace("'", "''") & "','" & _
                                                          OjectType & "','" & _
                                                          GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & _
                                                          0 & "','" & _
                                                          0 & "','" & _
                                                          drErrorMail1("ResetAfter") & "','" & _
                                                          drErrorMail1("ResetAfterMinutes") & "','" & _
                                                          "" & "','" & _
                                                          0 & "','" & _
                                                          LoggedInUserSiteNumber & "','" & _
                                                          "11111" & "','" & _
                                                          EventNumber & "','" & _
                                                          0 & "','" & _
                                                          0 & "','" & _
                                                          "" & "')")
                        ' A zero return counts as failure even when no exception was raised.
                        Saved = IncidentNumber <> 0
                    End If
                    drErrorMail1.Close()
                Catch
                    ' After the exception is logged, Saved is still False, so the user also sees
                    ' the failure message below.
                    writelog(2, "Unable to save incident " & Err.Description)
                End Try
            End If
            ' The cleanup runs whether or not opendb succeeded.
            drErrorMail1 = Nothing
            cmdErrorMail = Nothing
            closedb(cnErrorMail)
            cnErrorMail = Nothing
            ' This single message covers four cases: the open failed, the settings row was
            ' missing, the insert raised an exception, or it returned 0.
            If Not Saved Then
                n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save incident", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If
            ' The shared NewObjectName is set before the refresh, for example to "Router1 - CPU"
            ' for name Router1 and classification CPU.
            NewObjectName = NameCB.Text & " - " & ClassCB.Text
            ' These lines run only once the insert has completed. The dialog then closes with OK.
            AddUpdateIncidents(Me.ParentForm, IncidentNumber)
            ' Setting OK lets a caller that used ShowDialog tell a save apart from CancelBtn,
            ' which only closes the form.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch
            writelog(2, "Unable to save incident " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on the button being unchecked, so the Checked test means only the
    ''' newly selected button reloads the list. The list is cleared first, so switching back and
    ''' forth does not pile up duplicate names.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            Dim cnErrorMail As SqlConnection
            Dim cmdErrorMail As SqlCommand
            Dim drErrorMail As SqlDataReader
            cnErrorMail = New SqlConnection(connectionstring)
            If opendb(cnErrorMail) = 1 Then
                NameCB.Items.Clear()
                cmdErrorMail = New SqlCommand("SELECT * " & _
                                             "FROM hosts where devicetype = 0 order by hname", cnErrorMail)
                drErrorMail = cmdErrorMail.ExecuteReader()
                While drErrorMail.Read
                    NameCB.Items.Add(drErrorMail("hname"))
                End While
                drErrorMail.Close()
            End If
            closedb(cnErrorMail)
        End If
    End Sub

    ''' <summary>
    ''' Lists hosts with devicetype 1, matching the OjectType of 1 that OKBtn passes to
    ''' GetDeviceNumber when this button is checked.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            Dim cnErrorMail As SqlConnection
            Dim cmdErrorMail As SqlCommand
            Dim drErrorMail As SqlDataReader
            cnErrorMail = New SqlConnection(connectionstring)
            If opendb(cnErrorMail) = 1 Then
                NameCB.Items.Clear()
                cmdErrorMail = New SqlCommand("SELECT * " & _
                                             "FROM hosts where devicetype = 1 order by hname", cnErrorMail)
                drErrorMail = cmdErrorMail.ExecuteReader()
                While drErrorMail.Read
                    NameCB.Items.Add(drErrorMail("hname"))
                End While
                drErrorMail.Close()
            End If
            closedb(cnErrorMail)
        End If
    End Sub
End Class
