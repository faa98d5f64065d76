' Runs the mail side of the server: it loads settings and a restricted-address list from the
' registry, pulls incoming mail over POP3 or through a WebDAV helper, and sends outgoing alerts
' over SMTP or the same helper. Received messages pass the check in RestrictedEmailAddress and are
' queued by WriteEmail as string dictionaries on IncomingMessageQueue. monitor_down and monitor_up
' queue one alert per administrator address on OutgoingMessageQueue. RunEngine4 sends a message of
' that shape through send or the helper, then enqueues it, marked with its outcome, on
' SendServerAcknowledgeMessageQueue. All state lives in public module fields shared by these
' routines; module_post_load should run first, and getadministrator must fill the alert list
' before the monitor routines run.
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.IO
Imports Independentsoft.Email




Module renveLix
    Public BuildNumber As String = "3.6"
    ''' <summary>
    ''' Set to 1 once regis has loaded the one-time settings, so later calls only refresh
    ''' EmailRetrieveTimer.
    ''' </summary>
    Private reg_read As Integer = 0
    Public virtualdirectoy As Integer = 0
    ''' <summary>
    ''' Restricted addresses filled from row 1 upward. Column 1 holds the address that
    ''' RestrictedEmailAddress compares, and column 2 holds the text found inside the first pair of
    ''' quotes. Row 0 and column 0 are unused.
    ''' </summary>
    Public restrict_email(100, 2) As String
    ''' <summary>
    ''' Number of filled rows in restrict_email; at 0 nothing is restricted.
    ''' </summary>
    Public restrict_emailc As Integer = 0
    Public Ignore_Address As String
    ''' <summary>
    ''' Kept as strings because they come from the registry; send and RetriveAllEmailsPOP fall back
    ''' to 25 and 110 when they are empty.
    ''' </summary>
    Public smtpport As String = "25"
    Public popport As String = "110"
    Public EmailRetrieveTimer As Integer = 5
    ''' <summary>
    ''' Chooses the SMTP path in send: 0 uses System.Net.Mail, 1 to 5 select an Independentsoft
    ''' login type, and any other value connects through Independentsoft without logging in.
    ''' </summary>
    Public SMTPAuthenticationMethod As Integer = "0"
    ''' <summary>
    ''' Both retrieval routines set this to 1 after a failure and to 0 after a successful read, so 1
    ''' here records the last error.
    ''' </summary>
    Public ispopavailable As Integer = 1
    Public issmtpavailable As Integer = 0
    Public timer3_monitor As Integer
    Public timer4_monitor As Integer
    Public timer6_monitor As Integer
    Public timer7_monitor As Integer
    Public tmr3ready As Integer
    Public tmr4ready As Integer
    Public tmr5ready As Integer
    Public tmr6ready As Integer
    Public timealreted As Integer
    Public monitorc As Integer
    ''' <summary>
    ''' Administrator alert addresses in slots 1 to 20, with userslistAc giving how many are filled;
    ''' rebuilt by getadministrator.
    ''' </summary>
    Public userslistA(20) As String
    Public userslistAc As Integer
    Public ModuleInfoDictionary As New Dictionary(Of String, String)
    Public ChannelLock As New Object()

    ''' <summary>
    ''' Non-generic queues whose items are Dictionary(Of String, String). monitor_down and
    ''' monitor_up fill the outgoing one and WriteEmail the incoming one. RunEngine4 puts each
    ''' processed message on the acknowledge queue, whether or not it was sent.
    ''' </summary>
    Public OutgoingMessageQueue As New Queue
    Public IncomingMessageQueue As New Queue
    Public SendServerAcknowledgeMessageQueue As New Queue

    ''' <summary>
    ''' Record reused by the retrieval routines; only From, To, Subject, Body and OriginalBody are
    ''' filled.
    ''' </summary>
    Public Structure TheMessage
        Public _From As String
        Public _To As String
        Public _Date As String
        Public _Subject As String
        Public _CC As String
        Public _BCC As String
        Public _Body As String
        Public _Received As String
        Public _boundary As String
        Public _OriginalBody As String

    End Structure

    ''' <summary>
    ''' Filled by GetInstallationPath with a trailing backslash; empty until then.
    ''' </summary>
    Public InstallationPath As String = ""

    ''' <summary>
    ''' The path has to be resolved before the working directory is changed to it, with regis
    ''' loading settings in between.
    ''' </summary>
    Public Sub module_post_load()
        GetInstallationPath()
        regis()
        System.IO.Directory.SetCurrentDirectory(InstallationPath)
    End Sub
    Public Sub GetInstallationPath()
        Try

            Dim xKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik", True)
            ' The product folder is appended to the registry value, so "C:\App" becomes
            ' "C:\App\brilaVik Email Server\". On any error InstallationPath keeps its previous
            ' value.
            InstallationPath = xKey.GetValue("InstallationPath") + "\brilaVik Email Server\"

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Loads settings from the registry into the module fields.
    ''' </summary>
    Public Sub regis()
        Dim row As String = ""
        Dim Ro As Array
        Dim restrictemailx As Object = 0
        Dim cl As Integer = 0
        Try

            Dim xKey As Microsoft.Win32.RegistryKey
            ' If this key can't be opened, xKey is Nothing. The guarded timer read then fails
            ' quietly, and the first unguarded read below throws to the outer Catch, leaving
            ' reg_read at 0 so the next call retries.
            xKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik\brilaVik Email Server\", True)
            Try
                EmailRetrieveTimer = xKey.GetValue("EmailRetrieveTimer")
            Catch
            End Try

            If reg_read = 0 Then
                Ignore_Address = xKey.GetValue("IgnoreAddr")
                smtpport = xKey.GetValue("SMTPPort")
                popport = xKey.GetValue("POPPort")
                Try
                    virtualdirectoy = xKey.GetValue("VirtualDirectory")
                Catch
                End Try


                Try
                    ' A missing value yields Nothing without throwing, so the flag is still set
                    ' and the For Each below fails on Nothing, leaving the list empty.
                    Ro = xKey.GetValue("RestrictedEmails")
                    restrictemailx = 1
                Catch

                End Try


                Try
                    If restrictemailx = 1 Then
                         
                        ' Each string is one entry, and the counter rises before parsing, so
                        ' entries land in rows 1, 2, 3 and so on.
                        For Each row In Ro
                                restrict_emailc = restrict_emailc + 1
                                cl = 0
                                For LY As Integer = 1 To Len(row)
                                    If Mid(row, LY, 1) = """" Then
                                        cl = cl + 1
                                    Else
                                        If cl = 0 And (Mid(row, LY, 1) = "=" = False) And (Mid(row, LY, 1) = " " = False) Then restrict_email(restrict_emailc, 1) += Mid(row, LY, 1)
                                        If cl = 1 Then restrict_email(restrict_emailc, 2) += Mid(row, LY, 1)
                                    End If
                                Next
                        Next
                    End If
                Catch

                End Try

                Try
                    SMTPAuthenticationMethod = xKey.GetValue("SMTPAuthenticationMethod")
                Catch

                End Try
                xKey = Nothing
                reg_read = 1
            End If


        Catch
            writelog(2, "Unable to resolve log")
        End Try
    End Sub

    ''' <summary>
    ''' True only when both GAASIPAddress and ModuleNotActive are present in ModuleInfoDictionary;
    ''' otherwise the function ends with its default False.
    ''' </summary>
    Public Function Engine4() As Boolean

        If ModuleInfoDictionary.ContainsKey("GAASIPAddress") And ModuleInfoDictionary.ContainsKey("ModuleNotActive") Then
            Engine4 = True
        End If

    End Function
    ''' <summary>
    ''' Sends one message and always enqueues it on SendServerAcknowledgeMessageQueue with
    ''' ReplayMode set to AlertSent or AlertSentError.
    ''' </summary>
    Public Sub RunEngine4(ByVal NewMessage As Dictionary(Of String, String))
        Dim ResultMessage As String = ""
        Dim xEngine4 As New brilaVik_WebDAV.Class1
        ' Guarantees the key exists so the OriginalBody checks below can't throw for messages that
        ' lack it.
        If Not NewMessage.ContainsKey("OriginalBody") Then NewMessage("OriginalBody") = ""
        Try
            writelog(1, "")
            writelog(1, "Sending Email --------------------------------------------")
            writelog(1, "From:    " + ModuleInfoDictionary("ModuleSMTPOut"))
            writelog(1, "To:      " + NewMessage("UserEmailAddress"))
            writelog(1, "Subject: " + NewMessage("Subject"))
            If NewMessage("OriginalBody") <> "" Then
                writelog(1, "Message: ")
                writelog(1, NewMessage("OriginalBody"))
            Else
                writelog(1, "Message: " + NewMessage("Body"))
            End If

            writelog(1, "End Sending Email --------------------------------------------")
            writelog(1, "")

            ' The literal <Exchange> as SMTP server routes the message through the WebDAV helper's
            ' SendEmail, using the POP3 server and account. Any other value sends over SMTP
            ' through send.
            If ModuleInfoDictionary("ModuleSMTP") = "<Exchange>" Then
                ' A non-empty OriginalBody is sent as HTML (flag 1), otherwise Body is sent as
                ' plain text (flag 0). The subject gets a space and Tag appended, so Disk low with
                ' Tag 12 becomes Disk low 12, and an empty Tag leaves a trailing space.
                If NewMessage("OriginalBody") <> "" Then
                    ResultMessage = xEngine4.SendEmail(ModuleInfoDictionary("ModulePOP3"), ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"), ModuleInfoDictionary("ModuleSMTPOut"), NewMessage("UserEmailAddress"), NewMessage("Subject") + " " & NewMessage("Tag"), NewMessage("OriginalBody"), 1, virtualdirectoy)
                Else
                    ResultMessage = xEngine4.SendEmail(ModuleInfoDictionary("ModulePOP3"), ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"), ModuleInfoDictionary("ModuleSMTPOut"), NewMessage("UserEmailAddress"), NewMessage("Subject") + " " & NewMessage("Tag"), NewMessage("Body"), 0, virtualdirectoy)
                End If
            Else
                If NewMessage("OriginalBody") <> "" Then
                    ResultMessage = send(ModuleInfoDictionary("ModuleSMTPOut"), NewMessage("UserEmailAddress"), NewMessage("Subject") + " " & NewMessage("Tag"), NewMessage("OriginalBody"), 1)
                Else
                    ResultMessage = send(ModuleInfoDictionary("ModuleSMTPOut"), NewMessage("UserEmailAddress"), NewMessage("Subject") + " " & NewMessage("Tag"), NewMessage("Body"), 0)
                End If

            End If

        Catch
            writelog(2, "Unable to send email " + Err.Description)
        End Try
        ' Only the exact string OK counts as success. If an exception came before a result was
        ' assigned, ResultMessage is still empty and the message is reported as AlertSentError
        ' with an empty ErrorMessage.
        Select Case ResultMessage
            Case "OK"
                NewMessage("ReplayMode") = "AlertSent"
                SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
            Case Else
                NewMessage("ReplayMode") = "AlertSentError"
                NewMessage("ErrorMessage") = ResultMessage
                SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
        End Select

        ResultMessage = Nothing
    End Sub

    ''' <summary>
    ''' Queues one alert per address in slots 1 to userslistAc, so getadministrator must have filled
    ''' the list first; with userslistAc at 0 nothing is queued.
    ''' </summary>
    Public Sub monitor_down()
        Dim X As Integer
        Dim row As Dictionary(Of String, String)
        For X = 1 To userslistAc
            row = New Dictionary(Of String, String)
            row("From") = ModuleInfoDictionary("ModuleSMTPOut")
            row("UserEmailAddress") = userslistA(X)
            row("Subject") = "brilaVik - System Alert"
            ' Empty Tag and OriginalBody make RunEngine4 send this Body as plain text, with the
            ' subject followed by a single space.
            row("Body") = ModuleInfoDictionary("GAASDownMSG")
            row("Tag") = ""
            row("OriginalBody") = ""
            OutgoingMessageQueue.Enqueue(row)
        Next
    End Sub
    ''' <summary>
    ''' Same as monitor_down but with the GAASDownMSGU body.
    ''' </summary>
    Public Sub monitor_up()
        Dim X As Integer
        Dim row As Dictionary(Of String, String)
        For X = 1 To userslistAc
            row = New Dictionary(Of String, String)
            row("From") = ModuleInfoDictionary("ModuleSMTPOut")
            row("UserEmailAddress") = userslistA(X)
            row("Subject") = "brilaVik - System Alert"
            row("Body") = ModuleInfoDictionary("GAASDownMSGU")
            row("Tag") = ""
            row("OriginalBody") = ""
            OutgoingMessageQueue.Enqueue(row)
        Next
    End Sub

    ''' <summary>
    ''' Returns OK on success or the error description on failure, which RunEngine4 copies into
    ''' ErrorMessage.
    ''' </summary>
    Public Function send(ByVal mailfrom As String, ByVal mailto As String, ByVal mailsubject As String, ByVal mailbody As String, ByVal ishtml As Integer) As String

        timer3_monitor = 0
        timer4_monitor = 0
        timer6_monitor = 0
        timer7_monitor = 0
        ' CInt(Val(...)) below turns 587 into 587 and non-numeric text into 0.
        If smtpport = "" Then smtpport = "25"

        Dim smtpcli As System.Net.Mail.SmtpClient
        Dim MailM As System.Net.Mail.MailMessage
        Dim SClient As Independentsoft.Email.Smtp.SmtpClient


        Try
            ' This message is built on every call but only sent on the non-zero authentication
            ' path; the System.Net.Mail path builds its own MailMessage.
            Dim themessage As New Independentsoft.Email.Mime.Message

            themessage.From = New Independentsoft.Email.Mailbox(mailfrom, "brilaVik")
            themessage.To.Add(mailto)
            themessage.Subject = mailsubject

            themessage.ContentType = New Independentsoft.Email.Mime.ContentType(
                                        "multipart",
                                        "alternative")

            If ishtml <> 1 Then themessage.Body = mailbody
            If ishtml = 1 Then themessage.HtmlBody = mailbody

            ' Method 0 sends without SSL, passes the POP3 account as credentials and gives up
            ' after 20000 ms. Both objects are disposed whether the send succeeds or throws.
            If Val(SMTPAuthenticationMethod) = 0 Then
                MailM = New System.Net.Mail.MailMessage(mailfrom, mailto, mailsubject, mailbody)
                smtpcli = New System.Net.Mail.SmtpClient(ModuleInfoDictionary("ModuleSMTP"), CInt(Val(smtpport)))
                With smtpcli
                    .EnableSsl = False
                    .Credentials = New System.Net.NetworkCredential(ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"))
                    .Timeout = 20000
                End With
                If ishtml = 1 Then MailM.IsBodyHtml = True
                Try
                    smtpcli.Send(MailM)
                Finally
                    MailM.Dispose()
                    smtpcli.Dispose()
                End Try
            Else
                SClient = New Independentsoft.Email.Smtp.SmtpClient(ModuleInfoDictionary("ModuleSMTP"), CInt(Val(smtpport)))
                SClient.Connect()
                Try
                    ' Values 1 to 5 map to CramMd5, Login, Plain, None and XOauth2. Disconnect in
                    ' Finally runs even when login or sending throws, and the exception still
                    ' reaches the outer Catch.
                    Select Case Val(SMTPAuthenticationMethod)
                        Case 1
                            SClient.Login(Independentsoft.Email.AuthenticationType.CramMd5, ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"))
                        Case 2
                            SClient.Login(Independentsoft.Email.AuthenticationType.Login, ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"))
                        Case 3
                            SClient.Login(Independentsoft.Email.AuthenticationType.Plain, ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"))
                        Case 4
                            SClient.Login(Independentsoft.Email.AuthenticationType.None, ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"))
                        Case 5
                            SClient.Login(Independentsoft.Email.AuthenticationType.XOauth2, ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"))
                    End Select
                    SClient.Send(themessage)
                Finally
                    SClient.Disconnect()
                End Try
            End If

            send = "OK"
        Catch
            writelog(2, "Error sending message " + Err.Description)
            send = Err.Description
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the administrator alert list from AdminUsersList, whose entries are separated by
    ''' #$#.
    ''' </summary>
    Public Sub getadministrator()
        Try
            Dim row As String
            Dim testsplit As Array
            Dim administratorsplit(1000) As String
            Dim c As Integer
            Dim X As Integer
            Dim zx As Integer = 0
            For X = 1 To 20
                userslistA(X) = ""
            Next
            userslistAc = 0

            ' Empty pieces are dropped and the rest are packed into administratorsplit from index
            ' 1.
            testsplit = Split(ModuleInfoDictionary("AdminUsersList"), "#$#")
            For Each row In testsplit
                If row <> "" Then
                    zx += 1
                    administratorsplit(zx) = row
                End If
            Next
            For c = 1 To zx

                If InStr(administratorsplit(c), "Email:") <> 0 Then

                    userslistAc += 1
                    userslistA(userslistAc) = Mid(administratorsplit(c), 7, 100)

                End If

            Next

            testsplit = Nothing
            row = Nothing
            administratorsplit = Nothing
            zx = 0
            c = 0
        Catch
            writelog(2, "Unable to get administrator users list")
        End Try

    End Sub

    ''' <summary>
    ''' Reads mail through the WebDAV helper and queues each acceptable message via WriteEmail.
    ''' </summary>
    Public Sub RetriveAllEmailsWebDav()

        Try
            Dim xWebDavHelper As New brilaVik_WebDAV.Class1

            Dim emailX As ArrayList
            Dim row As String
            Dim eachrow As Array
            Dim quoteSplit As String
            Dim c As Integer = 0
            Dim quotation1 As String = ""
            Dim quotation2 As String = ""
            Dim trackingq1 As Integer = 0
            Dim trackingq2 As String = ""
            Dim mailresult As New TheMessage
            Dim counter1 As Integer
            ' ReadMail returns one string per message: a string beginning with Error is a failure
            ' report, and any other holds fields separated by <$$$>.
            emailX = xWebDavHelper.ReadMail(ModuleInfoDictionary("ModulePOP3"), ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"), virtualdirectoy)
            row = ""
            quotation1 = ""
            trackingq1 = 0
            trackingq2 = ""
            ispopavailable = 0

            counter1 = 0

            For Each row In emailX
                counter1 = counter1 + 1
                ' Only the first 10 entries are handled; entries after the tenth are skipped on
                ' this call.
                If counter1 > 10 Then
                    Exit For
                End If
                ' Cleared on each pass because mailresult is reused, and a short entry would
                ' otherwise keep values from the previous message.
                mailresult._From = ""
                mailresult._To = ""
                mailresult._OriginalBody = ""
                mailresult._Body = ""
                mailresult._Subject = ""

                If Mid(row, 1, 5) = "Error" Then
                    ispopavailable = 1
                    writelog(2, row)
                Else
                    ispopavailable = 0
                    ' Fields are taken by position as From, To, Subject, Body and OriginalBody,
                    ' and pieces after the fifth are ignored. For example a@x<$$$>b@y<$$$>Hi gives
                    ' Subject Hi with empty bodies.
                    eachrow = Split(row, "<$$$>")
                    c = 0
                    For Each thisquotesplit In eachrow
                        quoteSplit = thisquotesplit
                        quotation1 = ""
                        trackingq1 = 0
                        Select Case c
                            Case 0
                                mailresult._From = quoteSplit
                            Case 1
                                mailresult._To = quoteSplit
                            Case 2
                                mailresult._Subject = quoteSplit
                            Case 3
                                mailresult._Body = quoteSplit
                            Case 4
                                mailresult._OriginalBody = quoteSplit
                        End Select
                        c = c + 1

                    Next
                    ' A message is queued only when it has both addresses and at least one of
                    ' subject, body or original body, and only if no restricted address matches.
                    If Not (mailresult._From = "") And Not (mailresult._To = "") And ((Not (mailresult._Subject = "")) Or (Not (mailresult._Body = "") Or Not (mailresult._OriginalBody = ""))) Then
                        If RestrictedEmailAddress(mailresult._From, mailresult._To) = False Then

                            WriteEmail(mailresult._From, mailresult._To, mailresult._Subject, mailresult._Body, trackingq1, trackingq2, mailresult._OriginalBody)
                        End If


                    End If
                End If

            Next


        Catch
            ' Any exception, including one from ReadMail, ends the whole poll.
            ispopavailable = 1
            writelog(2, "Error WebDAV " + Err.Description)
        End Try


    End Sub

    ''' <summary>
    ''' Polls the POP3 mailbox, handling at most 10 messages per call.
    ''' </summary>
    Public Sub RetriveAllEmailsPOP()
        Dim client As Independentsoft.Email.Pop3.Pop3Client = Nothing
        Try
            If popport = "" Then popport = "110"
            client = New Independentsoft.Email.Pop3.Pop3Client(ModuleInfoDictionary("ModulePOP3"), popport)
            client.Connect()
            client.Login(ModuleInfoDictionary("ModulePOP3User"), ModuleInfoDictionary("ModulePOP3Pass"))
            Dim list() As Independentsoft.Email.Pop3.MessageInfo
            list = client.List()
            Dim messages(list.Length) As Independentsoft.Email.Mime.Message
            ispopavailable = 0
            Dim trackingq1 As Integer = 0
            Dim trackingq2 As String = ""
            Dim mailresult As New TheMessage
            writelog(2, "Number of message in Queue " + list.Length.ToString)
            Dim counter1 As Integer
            counter1 = 0
            For i As Integer = 0 To list.Length - 1
                Dim regId As Integer = list(i).Index
                counter1 = counter1 + 1
                If counter1 > 10 Then
                    Exit For
                End If

                ' Each fetched message is deleted right after its fields are copied and before the
                ' restriction check, so restricted mail is removed from the mailbox as well and
                ' never queued.
                messages(i) = client.GetMessage(regId)
                ' HtmlBody goes to OriginalBody and the plain Body to Body; only the first To
                ' address is kept, or an empty string when there is none.
                mailresult._OriginalBody = messages(i).HtmlBody
                mailresult._Body = messages(i).Body
                mailresult._From = messages(i).From.EmailAddress
                mailresult._To = If(messages(i).To.Count > 0, messages(i).To(0).EmailAddress, "")
                mailresult._Subject = messages(i).Subject

                client.Delete(regId)

                If RestrictedEmailAddress(mailresult._From, mailresult._To) = False Then
                    WriteEmail(mailresult._From, mailresult._To, mailresult._Subject, mailresult._Body, trackingq1, trackingq2, mailresult._OriginalBody)
                End If
            Next


            client.Disconnect()
        Catch
            ' Any failure ends this poll and marks POP3 unavailable. The connection is still closed
            ' through Disconnect on this path when possible.
            ispopavailable = 1
            writelog(2, "Unable to communicate with POP3")
            If client IsNot Nothing Then
                Try
                    client.Disconnect()
                Catch
                End Try
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Logs the message as type 1 and enqueues it on IncomingMessageQueue as a dictionary keyed
    ''' From, To, Subject, Body, Date and OriginalBody.
    ''' </summary>
    Public Sub WriteEmail(ByVal From1 As String, ByVal to1 As String, ByVal subject1 As String, ByVal body1 As String, ByVal state As Integer, ByVal remark As String, ByVal OriginalBody As String)
        Try
            writelog(1, "")
            writelog(1, "Incoming email -------------------------------------------------------------")
            writelog(1, "From:    " + From1)
            writelog(1, "To:      " + to1)
            writelog(1, "Subject: " + subject1)
            writelog(1, "Message: " + body1)
            writelog(1, "End Incoming email -------------------------------------------------------------")
            writelog(1, "")
            Dim row As New Dictionary(Of String, String)
            row("From") = From1
            row("To") = to1
            row("Subject") = subject1
            row("Body") = body1
            ' Now is stored as text in the current culture's date format.
            row("Date") = Now
            row("OriginalBody") = OriginalBody
            IncomingMessageQueue.Enqueue(row)
        Catch
            writelog(2, "Unable to save incoming email " + Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' True when the sender or any comma-separated recipient equals the column 1 address of a
    ''' restricted row, compared after trimming and lowercasing. With no rows, or no match, the
    ''' function ends with its default False.
    ''' </summary>
    Public Function RestrictedEmailAddress(ByVal FromEmailAddress As String, ByVal ToEmailAddress As String) As Boolean
        Dim IsRestricted As Integer
        Dim toemail As String = ""
        Dim Y As Integer
        Dim z() As String

        For Y = 1 To restrict_emailc
            If Trim(LCase(FromEmailAddress)) = Trim(LCase(restrict_email(Y, 1))) Then
                writelog(2, "Source: " & Trim(LCase(restrict_email(Y, 1))) & " Restricted")
                IsRestricted = 1
                Exit For
            End If
            z = Split(ToEmailAddress, ",")
            For Each toemail In z
                If Trim(LCase(restrict_email(Y, 1))) = Trim(LCase(toemail)) Then
                    writelog(2, "Destination: " & Trim(LCase(restrict_email(Y, 1))) & " Restricted")
                    IsRestricted = 1
                    Exit For

                End If
            Next
            If IsRestricted = 1 Then
                Exit For

            End If
        Next
        If IsRestricted = 1 Then
            Return True
        End If

    End Function


    ''' <summary>
    ''' In this module every log line goes through here, and any exception from the logger is
    ''' swallowed so logging never breaks the caller. Type 1 carries message transcripts and type 2
    ''' carries errors and notices.
    ''' </summary>
    Public Sub writelog(ByVal LogType As Integer, ByVal LogMessage As String)
        Try
            brilaVik.Logger.TextLogger.Append(LogType, LogMessage)
        Catch

        End Try
    End Sub

End Module
