Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports System.Data.SqlClient
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Syncfusion.Windows.Forms
Imports Infragistics.Win.UltraWinEditors
Imports System.Net.Mail
Imports System.IO.Ports
Imports Infragistics.Win.UltraWinChart
Imports WorkflowDesigner
Imports WorkflowVerifier
Imports brilaVik.brilaVikDataAccessLayer
Partial Public Class Modules
    Inherits System.Windows.Forms.Form
    Private Sub save()
        Dim conn As New SqlClient.SqlConnection(connectionstring)
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try

            Dim Qrystr As String
            Dim cmd As SqlClient.SqlCommand


            Dim cm, ct As Integer
            Dim IsActive As String = "0"
            Dim i1 As RegularExpressions.Match
            Dim MDEVICE As Integer
            Dim SMSComText As String
            Dim N As New Notification
            SMSComText = SMSComCB.Text & "," & SMSBaudRateCB.Text & "," & SMSDataBitsCB.Text & "," & SMSParityCB.Text & "," & SMSStopBitsCB.Text & "," & SMSFlowControlCB.Text
            Dim messages As String = ""
            If TextBox4.Text = "" Then
                messages = "Module name is missing"
            End If
            If DeviceCB.Text = "" Then
                messages = "Device name is missing"
            End If
            If GetDeviceNumber(DeviceCB.Text, 0) = 0 Then
                messages = "Device does not exist"
            End If
            If TextBox3.Text = "" Then
                messages = "Port number is missing"
            End If
            Select Case TypeCB.Text
                Case "Email Server"
                    mtype = 1
                    If TextBox5.Text = "" And EmailTypeCB.Text = "POP3" Then
                        messages = "POP3 server address is missing"
                    End If
                    If InStr(LCase(TextBox5.Text), "http") <> 0 Then

                    ElseIf EmailTypeCB.Text = "WebDAV" Or EmailTypeCB.Text = "WebDAV & SMTP" Then
                        messages = "Incorrect exchange URL"
                    End If

                    If InStr(LCase(TextBox5.Text), "http") And EmailTypeCB.Text = "POP3" Then
                        messages = "Incorrect POP3 server"

                    End If
                    If TextBox5.Text = "" And (EmailTypeCB.Text = "WebDAV" Or EmailTypeCB.Text = "WebDAV & SMTP") Then
                        messages = "Exchange server address is missing"
                    End If
                    If TextBox6.Text = "" And EmailTypeCB.Text = "POP3" Then
                        messages = "POP3 server mailbox user name is missing"
                    End If
                    If TextBox6.Text = "" And (EmailTypeCB.Text = "WebDAV" Or EmailTypeCB.Text = "WebDAV & SMTP") Then
                        messages = "Exchange user mailbox is missing"
                    End If
                    If TextBox7.Text = "" And EmailTypeCB.Text = "POP3" Then
                        messages = "POP3 server mailbox password is missing"
                    End If
                    If TextBox7.Text = "" And (EmailTypeCB.Text = "WebDAV" Or EmailTypeCB.Text = "WebDAV & SMTP") Then
                        messages = "Exchange mailbox password is missing"
                    End If
                    If TextBox8.Text = "" And (EmailTypeCB.Text = "POP3" Or EmailTypeCB.Text = "WebDAV & SMTP") Then
                        messages = "SMTP server address is missing"
                    End If
                    If TextBox9.Text = "" Then
                        messages = "Email address is missing"
                    End If
                    i1 = Regex.Match(TextBox9.Text, "^(([^<>()[\]\\.,;:\s@\""]+(\.[^<>()[\]\\.,;:\s@\""]+)*)|(\"".+\""))@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3} \.[0-9]{1,3}\])|(([a-zA-Z\-0-9]+\.)+[a-zA-Z]{2,}))$")
                    If i1.Success = False Then
                        messages = "Incorrect email address"
                    End If

                    If InStr(TextBox5.Text, "@") And EmailTypeCB.Text = "POP3" Then
                        messages = "Incorrect POP3 Server"


                    End If
                    If InStr(TextBox8.Text, "@") And (EmailTypeCB.Text = "POP3" Or EmailTypeCB.Text = "WebDAV & SMTP") Then
                        messages = "Incorrect SMTP server"
                    End If
                    If InStr(TextBox9.Text, "@") = 0 Then
                        messages = "Incorrect email address"


                    End If
                Case "SMS Server"
                    mtype = 2
                    Select Case CbSMSType.Text
                        Case "Serial Port"
                            ct = 0
                        Case "Command"
                            ct = 1
                            cm = Get_CommandNumber(CbSMSCommand.Text)
                            If cm = 0 Then
                                messages = "Command name is missing"
                            End If
                        Case "brilaVik MQ Server"
                            ct = 2
                            cm = Get_ModuleNumber(CbSMSMQ.Text, 13)
                            If cm = 0 Then
                                messages = "brilaVik MQ Server module is missing"
                            End If
                    End Select
                Case "Caller Server"
                    mtype = 3
                Case "Executor"
                    mtype = 10
                Case "Microsoft Operations Manager"
                    mtype = 12
                    Select Case OpsMGRModeCb.Text
                        Case "Polling"
                            IsActive = "0"
                            If Val(SCIntervalTxt.Text) = 0 Then
                                messages = "Interval cannot be less than 1 minute in polling mode"
                            End If
                        Case Else
                            IsActive = "1"
                            If Val(SCIntervalTxt.Text) < 20 Then
                                messages = "Interval cannot be less than 20 seconds in custom field polling mode"
                            End If
                            If CustomFieldNameTxt.Text.Trim = "" Then
                                messages = "Custom field cannot be empty"
                            End If
                    End Select
                    If Trim(SCPasswordTxt.Text) = "" Then
                        messages = "Password is missing"
                    End If
                    If Trim(SCUserNameTxt.Text) = "" Then
                        messages = "User name is missing"
                    End If
                    If Trim(SCDomainTxt.Text) = "" Then
                        messages = "Domain name is missing"
                    End If
                    If SCServerCb.Text = "" Then
                        messages = "Operations Manager device name is missing"
                    End If
                    If GetDeviceNumber(SCServerCb.Text, 0) = 0 Then
                        messages = "Operations Manager device name not exists"
                    End If
                Case "Queue Server"
                    mtype = 13
                    If CmbQueueType.Text = "IBM Webshere MQ" Then
                        If Trim(TxtIBMMQChannel.Text) = "" Then messages = "Channel name is missing"
                        If Trim(TxtIBMMQManager.Text) = "" Then messages = "Queue manager name is missing"
                    End If
                    If Trim(TxtInIBMMQName.Text) = "" AndAlso Trim(TxtOutIBMMQName.Text) = "" Then messages = "In/Out queue names are missing"
                    If CmbIBMMQDevice.Text = "" Then
                        messages = "Queue Server device name is missing"
                    End If
                    If GetDeviceNumber(CmbIBMMQDevice.Text, 0) = 0 Then
                        messages = "Queue Server device name not exists"
                    End If
            End Select

            If messages <> "" Then
                N.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, messages, Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If
            If opendb(conn) = 1 Then
                If CheckBox2.Checked Then
                    menabled = 1
                Else
                    menabled = 0
                End If
                active = 0
                Dim VMRenabled, DPRenabled As String
                VMRenabled = "0"
                DPRenabled = "0"
                If VMRChb.Checked = True Then VMRenabled = "1"
                If DualPortRecodringChb.Checked = True Then DPRenabled = "1"

                If MonitorCB.Text = "Yes" Then mmonitored = 1
                If MonitorCB.Text = "No" Then mmonitored = 0
                If MonitorCB.Text = "Bidirectional" Then mmonitored = 2
                vlist = ""
                If voicetypes = "" Then voicetypes = "0"

                If TextBox7.Text = "" Then
                    TextBox7.Text = "No Password"

                End If
                If SCPasswordTxt.Text = "" Then
                    SCPasswordTxt.Text = "No Password"

                End If
                MDEVICE = GetDeviceNumber(DeviceCB.Text, 0)


                cmd = New SqlClient.SqlCommand("SELECT * FROM modules where  deleted = 0 and mname  =  '" & cont(TextBox4.Text) & "'", conn)
                dr = cmd.ExecuteReader()
                While dr.Read
                    If dr.Item(0) <> ModuleNumber Then
                        N.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Module name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        dr.Close()
                        dr = Nothing
                        cmd = Nothing
                        closedb(conn)
                        conn = Nothing
                        Exit Sub
                    End If
                End While
                dr.Close()
                cmd = New SqlClient.SqlCommand("SELECT * FROM modules where  deleted = 0 and mip  =  '" & MDEVICE & "' and mport = '" & cont(TextBox3.Text) & "'", conn)
                dr = cmd.ExecuteReader()
                While dr.Read
                    If dr.Item(0) <> ModuleNumber Then
                        N.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Module already exists", Notification.DialogModeEnum.ShowDialog, Me)
                        dr.Close()
                        dr = Nothing
                        cmd = Nothing
                        closedb(conn)
                        conn = Nothing
                        Exit Sub
                    End If
                End While
                dr.Close()
                Dim img As String
                img = TextBox5.Text
                If CheckBox3.Checked = True Then
                    img = "form " & img
                End If

                If UpdateData = False Then
                    If LicenseAddModule(mtype, Me) = False Then Exit Sub
                    If TextBox8.Text = "" And EmailTypeCB.Text = "WebDAV" Then
                        TextBox8.Text = "<Exchange>"
                    End If

                    If mtype = 3 Then
                        Qrystr = "insert into modules (mtype,mname,mdescp,mip,mport,enabled,monitored,popserver,popuser,poppass,smtpserver,smtpout,voicerepeat,voicespeed,voicetype,voicetypes,voicevolume,smscom,notactive,reportt,lic1,lic2,keypress,lastupdate,alerttype,isavailable,incom,outcom,reporttf,deleted,PhoneLines) VALUES ( '" & mtype & "','" & cont((TextBox4.Text)) & "','" & cont((TextBox1.Text)) & "','" & MDEVICE & "','" & cont(TextBox3.Text) & "','" & menabled & "','" & mmonitored & "'" & ",'" & cont(TextBox5.Text) & "','" & cont(TextBox6.Text) & "','" & Recover_ENCR.Enc(TextBox7.Text, 0) & "','" & cont(TextBox8.Text) & "','" & cont(TextBox9.Text) & "','" & 0 & "','" & 0 & "','" & (VMRenabled) & "','" & DPRenabled & "','" & 0 & "','" & ModemCB.SelectedIndex & "','" & active & "','" & 0 & "','','','','" & GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & alerttype & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & Val(LinesCB.Text) & "')"
                        ExecuteSQLStmt(Qrystr)
                    End If
                    If mtype = 1 Then
                        Qrystr = "insert into modules (mtype,mname,mdescp,mip,mport,enabled,monitored,popserver,popuser,poppass,smtpserver,smtpout,voicerepeat,voicespeed,voicetype,voicetypes,voicevolume,smscom,notactive,reportt,lic1,lic2,keypress,lastupdate,alerttype,isavailable,incom,outcom,reporttf,deleted,PhoneLines) VALUES ( '" & mtype & "','" & cont((TextBox4.Text)) & "','" & cont((TextBox1.Text)) & "','" & MDEVICE & "','" & cont(TextBox3.Text) & "','" & menabled & "','" & mmonitored & "'" & ",'" & cont((img)) & "','" & cont(TextBox6.Text) & "','" & Recover_ENCR.Enc(TextBox7.Text, 0) & "','" & cont((TextBox8.Text)) & "','" & cont((TextBox9.Text)) & "','" & 0 & "','" & 0 & "','" & (vlist) & "','" & voicetypes & "','" & 0 & "','" & cont((SMSComCB.Text)) & "','" & active & "','" & 0 & "','','','','" & GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & alerttype & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "')"
                        ExecuteSQLStmt(Qrystr)
                    End If
                    If mtype = 2 Then
                        Qrystr = "insert into modules (mtype,mname,mdescp,mip,mport,enabled,monitored,popserver,popuser,poppass,smtpserver,smtpout,voicerepeat,voicespeed,voicetype,voicetypes,voicevolume,smscom,notactive,reportt,lic1,lic2,keypress,lastupdate,alerttype,isavailable,incom,outcom,reporttf,deleted,PhoneLines) VALUES ( '" & mtype & "','" & cont((TextBox4.Text)) & "','" & cont((TextBox1.Text)) & "','" & MDEVICE & "','" & cont(TextBox3.Text) & "','" & menabled & "','" & mmonitored & "'" & ",'" & cont((TextBox5.Text)) & "','" & cont(TextBox6.Text) & "','" & Recover_ENCR.Enc(TextBox7.Text, 0) & "','" & cont((TextBox8.Text)) & "','" & cont((TextBox9.Text)) & "','" & ct & "','" & cm & "','" & (vlist) & "','" & voicetypes & "','" & 0 & "','" & cont(SMSComText) & "','" & active & "','" & 0 & "','','','','" & GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & alerttype & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "')"
                        ExecuteSQLStmt(Qrystr)

                    End If
                    If mtype = 10 Then
                        Qrystr = "insert into modules (mtype,mname,mdescp,mip,mport,enabled,monitored,popserver,popuser,poppass,smtpserver,smtpout,voicerepeat,voicespeed,voicetype,voicetypes,voicevolume,smscom,notactive,reportt,lic1,lic2,keypress,lastupdate,alerttype,isavailable,incom,outcom,reporttf,deleted,PhoneLines) VALUES ( '" & mtype & "','" & cont((TextBox4.Text)) & "','" & cont((TextBox1.Text)) & "','" & MDEVICE & "','" & cont(TextBox3.Text) & "','" & menabled & "','" & 0 & "'" & ",'','','" & Recover_ENCR.Enc("somepassword", 0) & "','','','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','','" & 0 & "','" & 0 & "','','','','" & GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "')"
                        ExecuteSQLStmt(Qrystr)

                    End If
                    If mtype = 12 Then
                        Qrystr = "insert into modules (mtype,mname,mdescp,mip,mport,enabled,monitored,popserver,popuser,poppass,smtpserver,smtpout,voicerepeat,voicespeed,voicetype,voicetypes,voicevolume,smscom,notactive,reportt,lic1,lic2,keypress,lastupdate,alerttype,isavailable,incom,outcom,reporttf,deleted,PhoneLines) VALUES ( '" & mtype & "','" & cont((TextBox4.Text)) & "','" & cont((TextBox1.Text)) & "','" & MDEVICE & "','" & cont(TextBox3.Text) & "','" & menabled & "','" & mmonitored & "'" & ",'" & cont((SCDomainTxt.Text)) & "','" & cont(SCUserNameTxt.Text) & "','" & Recover_ENCR.Enc(SCPasswordTxt.Text, 0) & "','" & GetDeviceNumber(SCServerCb.Text, 0) & "','" & cont(SCIntervalTxt.Text) & "','" & 0 & "','" & 0 & "','" & IsActive & "','" & cont(CustomFieldNameTxt.Text) & "','" & 0 & "','','" & active & "','" & 0 & "','','','','" & GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & alerttype & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "')"
                        ExecuteSQLStmt(Qrystr)
                    End If

                    If mtype = 13 Then
                        Qrystr = "insert into modules (mtype,mname,mdescp,mip,mport,enabled,monitored,popserver,popuser,poppass,smtpserver,smtpout,voicerepeat,voicespeed,voicetype,voicetypes,voicevolume,smscom,notactive,reportt,lic1,lic2,keypress,lastupdate,alerttype,isavailable,incom,outcom,reporttf,deleted,PhoneLines) VALUES ( '" & mtype & "','" & cont((TextBox4.Text)) & "','" & cont((TextBox1.Text)) & "','" & MDEVICE & "','" & cont(TextBox3.Text) & "','" & menabled & "','" & mmonitored & "'" & ",'" & cont((TxtIBMMQManager.Text)) & "','" & cont(TxtInIBMMQName.Text) & "','" & Recover_ENCR.Enc("somepassword", 0) & "','" & GetDeviceNumber(CmbIBMMQDevice.Text, 0) & "','" & cont(TxtIBMMQChannel.Text) & "','" & 0 & "','" & 0 & "','" & CmbQueueType.SelectedIndex & "','" & cont(TxtOutIBMMQName.Text) & "','" & 0 & "','','" & active & "','" & 0 & "','" & cont(TxtTemplate.Text) & "','','','" & GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "','" & alerttype & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "')"
                        ExecuteSQLStmt(Qrystr)
                    End If
                    cmd = New SqlClient.SqlCommand("SELECT * FROM modules where mname = '" & cont(TextBox4.Text) & "' and deleted = 0 order by mnumber DESC", conn)
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        ModuleNumber = dr.Item("MNumber")
                    End If
                    dr.Close()
                    If mtype = 12 Then
                        Qrystr = "insert into objects (otype,tname,tobject,odescp,enabled,monitort,corlt,mtype,ctype,robject,reportt,olevel) VALUES ( '1','" & cont(TextBox4.Text) & "','" & cont(TextBox4.Text) & "','Automatically Created Object','0','" & ModuleNumber & "','0','0','0','','0','0')"
                        ExecuteSQLStmt(Qrystr)
                    End If

                End If
                If UpdateData = True Then
                    If TextBox8.Text = "" And EmailTypeCB.Text = "WebDAV" Then
                        TextBox8.Text = "<Exchange>"
                    End If

                    ExecuteSQLStmt("update modules set mname = '" & cont((TextBox4.Text)) & "' where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set mdescp = '" & cont((TextBox1.Text)) & "' where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set mname = '" & cont((TextBox4.Text)) & "' where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set mip = '" & MDEVICE & "' where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set mport = '" & cont((TextBox3.Text)) & "' where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set mtype = '" & mtype & "' where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set enabled = '" & menabled & "' where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set monitored = '" & mmonitored & "' where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set notactive = '" & active & "' where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set lastupdate = '" & GetTime(Date.Now, "yyyy-MM-dd HH:mm:ss") & "' where mnumber  =  " & (ModuleNumber))
                    ExecuteSQLStmt("update modules set reportt = 0 where mnumber  =  " & ModuleNumber)
                    ExecuteSQLStmt("update modules set reporttf = 0 where mnumber  =  " & ModuleNumber)
                    If mtype = 1 Then
                        ExecuteSQLStmt("update modules set popserver = '" & cont((img)) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set popuser = '" & cont((TextBox6.Text)) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set poppass = '" & Recover_ENCR.Enc((TextBox7.Text), 0) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set smtpserver = '" & cont((TextBox8.Text)) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set smtpout = '" & cont(TextBox9.Text) & "' where mnumber  =  " & (ModuleNumber))

                    End If

                    If mtype = 2 Then
                        ExecuteSQLStmt("update modules set smscom = '" & cont(SMSComText) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set voicerepeat = '" & ct & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set Voicespeed = '" & cm & "' where mnumber  =  " & (ModuleNumber))

                    End If
                    If mtype = 3 Then
                        ExecuteSQLStmt("update modules set voicetypes = '" & DPRenabled & "' , voicetype = '" & VMRenabled & "' , smscom = '" & ModemCB.SelectedIndex & "' , PhoneLines = '" & Val(LinesCB.Text) & "' where mnumber  =  " & (ModuleNumber))
                    End If
                    If mtype = 12 Then
                        ExecuteSQLStmt("update modules set popserver = '" & cont((SCDomainTxt.Text)) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set popuser = '" & cont((SCUserNameTxt.Text)) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set poppass = '" & Recover_ENCR.Enc((SCPasswordTxt.Text), 0) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set smtpserver = '" & GetDeviceNumber(SCServerCb.Text, 0) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set smtpout = '" & cont(SCIntervalTxt.Text) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set voicetype = '" & IsActive & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set voicetypes = '" & cont(CustomFieldNameTxt.Text) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update objects set tname = '" & cont(TextBox4.Text) & "' , tobject = '" & cont(TextBox4.Text) & "'  where monitort = " & (ModuleNumber))

                    End If

                    If mtype = 13 Then
                        ExecuteSQLStmt("update modules set popserver = '" & cont((TxtIBMMQManager.Text)) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set popuser = '" & cont((TxtInIBMMQName.Text)) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set smtpserver = '" & GetDeviceNumber(CmbIBMMQDevice.Text, 0) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set smtpout = '" & cont(TxtIBMMQChannel.Text) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set voicetype = '" & CmbQueueType.SelectedIndex & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set voicetypes = '" & cont(TxtOutIBMMQName.Text) & "' where mnumber  =  " & (ModuleNumber))
                        ExecuteSQLStmt("update modules set lic1 = '" & cont(TxtTemplate.Text) & "' where mnumber  =  " & (ModuleNumber))
                    End If


                End If
                LoadModule(ModuleNumber, Me)
                DialogResult = Windows.Forms.DialogResult.OK
                SearchExitingModules()
                Me.Close()

            End If
            dr = Nothing
            cmd = Nothing
            closedb(conn)
            conn = Nothing
        Catch : writelog(2, "Unable to save module " & Err.Description)
            If dr IsNot Nothing Then dr.Close()
            closedb(conn)
            Dim EN As New Notification
            EN.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save module", Notification.DialogModeEnum.ShowDialog, Me)
        End Try
    End Sub
End Class
