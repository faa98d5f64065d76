' The rest of the Modules form: its constructor (ModulesControl opens it for a new or an existing module) and its
' Load, which fills the lists and, for an existing module, the fields save() writes back.
Imports System.Data.SqlClient

Partial Class Modules

    Public Sub New(ByVal ModuleNumber As Integer, ByVal UpdateData As Boolean)
        InitializeComponent()
        Me.ModuleNumber = ModuleNumber
        Me.UpdateData = UpdateData
    End Sub

    Private Sub Modules_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each moduleType As String In {"Email Server", "SMS Server", "Caller Server", "Executor", "Microsoft Operations Manager", "Queue Server"}
            TypeCB.Items.Add(moduleType)
        Next
        Using conn As New SqlConnection(connectionstring)
            conn.Open()
            For Each device As String In ReadNames(conn, "SELECT hname FROM hosts WHERE devicetype = 0 AND deleted = 0 ORDER BY hname")
                DeviceCB.Items.Add(device)
                SCServerCb.Items.Add(device)
                CmbIBMMQDevice.Items.Add(device)
            Next
            For Each command As String In ReadNames(conn, "SELECT name FROM TBL_Commands ORDER BY name")
                CbSMSCommand.Items.Add(command)
            Next
            For Each queueServer As String In ReadNames(conn, "SELECT mname FROM modules WHERE mtype = 13 AND deleted = 0 ORDER BY mname")
                CbSMSMQ.Items.Add(queueServer)
            Next
        End Using
        If Not UpdateData Then
            TypeCB.SelectedIndex = 0
            MonitorCB.Text = "Yes"
            CheckBox2.Checked = True
            Return
        End If
        LoadModuleRow()
    End Sub

    Private Shared Function ReadNames(ByVal conn As SqlConnection, ByVal query As String) As List(Of String)
        Dim names As New List(Of String)
        Using cmd As New SqlCommand(query, conn), dr As SqlDataReader = cmd.ExecuteReader()
            While dr.Read()
                If Not IsDBNull(dr(0)) Then names.Add(CStr(dr(0)))
            End While
        End Using
        Return names
    End Function

    ''' <summary>Shows the module's row in the fields that save() reads, per module type.</summary>
    Private Sub LoadModuleRow()
        Dim row As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("SELECT * FROM modules WHERE mnumber = @mnumber", conn)
            cmd.Parameters.AddWithValue("@mnumber", ModuleNumber)
            conn.Open()
            Using dr As SqlDataReader = cmd.ExecuteReader()
                If Not dr.Read() Then Return
                For i As Integer = 0 To dr.FieldCount - 1
                    row(dr.GetName(i)) = If(IsDBNull(dr(i)), "", dr(i))
                Next
            End Using
        End Using
        mtype = Val(row("Mtype").ToString())
        TypeCB.Text = Choose(Array.IndexOf({1, 2, 3, 10, 12, 13}, mtype) + 1, "Email Server", "SMS Server", "Caller Server", "Executor", "Microsoft Operations Manager", "Queue Server")
        TextBox4.Text = row("Mname").ToString()
        TextBox1.Text = row("Mdescp").ToString()
        DeviceCB.Text = GetDeviceName(Val(row("Mip").ToString()))
        TextBox3.Text = row("Mport").ToString()
        CheckBox2.Checked = row("Enabled").ToString() = "1"
        MonitorCB.Text = Choose(Val(row("Monitored").ToString()) + 1, "No", "Yes", "Bidirectional")
        Select Case mtype
            Case 1
                Dim server As String = row("Popserver").ToString()
                CheckBox3.Checked = server.StartsWith("form ")
                TextBox5.Text = If(CheckBox3.Checked, server.Substring(5), server)
                TextBox6.Text = row("Popuser").ToString()
                TextBox7.Text = Recover_ENCR.Deco(row("Poppass").ToString(), 0)
                TextBox8.Text = row("Smtpserver").ToString()
                TextBox9.Text = row("Smtpout").ToString()
                ' An Exchange server is kept as its URL; plain WebDAV keeps no SMTP server.
                EmailTypeCB.Text = If(InStr(LCase(server), "http") = 0, "POP3", If(TextBox8.Text = "<Exchange>", "WebDAV", "WebDAV & SMTP"))
            Case 2
                Dim port() As String = Split(row("Smscom").ToString(), ",")
                Dim portBoxes() As Infragistics.Win.UltraWinEditors.UltraComboEditor = {SMSComCB, SMSBaudRateCB, SMSDataBitsCB, SMSParityCB, SMSStopBitsCB, SMSFlowControlCB}
                For i As Integer = 0 To Math.Min(port.Length, portBoxes.Length) - 1
                    portBoxes(i).Text = port(i)
                Next
                Dim number As Integer = Val(row("Voicespeed").ToString())
                Select Case Val(row("Voicerepeat").ToString())
                    Case 0
                        CbSMSType.Text = "Serial Port"
                    Case 1
                        CbSMSType.Text = "Command"
                        Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("SELECT name FROM TBL_Commands WHERE number = @number", conn)
                            cmd.Parameters.AddWithValue("@number", number)
                            conn.Open()
                            CbSMSCommand.Text = Convert.ToString(cmd.ExecuteScalar())
                        End Using
                    Case 2
                        CbSMSType.Text = "brilaVik MQ Server"
                        CbSMSMQ.Text = get_module_name(number)
                End Select
            Case 3
                lastcombo2()
                VMRChb.Checked = row("Voicetype").ToString() = "1"
                DualPortRecodringChb.Checked = row("Voicetypes").ToString() = "1"
                If ModemCB.Items.Count > Val(row("Smscom").ToString()) Then ModemCB.SelectedIndex = Val(row("Smscom").ToString())
                LinesCB.Text = row("PhoneLines").ToString()
            Case 12
                SCDomainTxt.Text = row("Popserver").ToString()
                SCUserNameTxt.Text = row("Popuser").ToString()
                SCPasswordTxt.Text = Recover_ENCR.Deco(row("Poppass").ToString(), 0)
                SCServerCb.Text = GetDeviceName(Val(row("Smtpserver").ToString()))
                SCIntervalTxt.Text = row("Smtpout").ToString()
                OpsMGRModeCb.Text = If(row("Voicetype").ToString() = "1", "Custom Field Polling", "Polling")
                CustomFieldNameTxt.Text = row("Voicetypes").ToString()
            Case 13
                TxtIBMMQManager.Text = row("Popserver").ToString()
                TxtInIBMMQName.Text = row("Popuser").ToString()
                CmbIBMMQDevice.Text = GetDeviceName(Val(row("Smtpserver").ToString()))
                TxtIBMMQChannel.Text = row("Smtpout").ToString()
                CmbQueueType.SelectedIndex = Val(row("Voicetype").ToString())
                TxtOutIBMMQName.Text = row("Voicetypes").ToString()
                TxtTemplate.Text = row("Lic1").ToString()
        End Select
    End Sub
End Class
