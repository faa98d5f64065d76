' Holds the service's shared state as module-level variables and queues, and provides the helpers
' that the timers and engines call. Settings are read from the registry during module_post_load,
' and administrator cell numbers come from the module info dictionary. External commands are
' launched to send or to receive SMS. Messages move between these helpers and the engines as
' string dictionaries on untyped Queue objects: outgoing, incoming and acknowledgement. Received
' text is parsed into the incoming queue, and all logging here goes through writelog.
Imports System.Globalization.CultureInfo
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.Win32

Module torleRio
    Public BuildNumber As String = "3.6"

    Public SSPPCounter As Int32 = 0
    ''' <summary>
    ''' Read from the registry on every call to regis; it falls back to 10 when the value is missing
    ''' or zero.
    ''' </summary>
    Public SSPPInterval As Int32

    ''' <summary>
    ''' Each row holds up to three comma-separated fields from one RestrictedSMS registry entry, in
    ''' columns 1 to 3. Row 0 and column 0 stay unused because restrict_smsc is incremented before a
    ''' row is written, and restrict_smsc ends up as the count of filled rows.
    ''' </summary>
    Public restrict_sms(100, 3) As String
    Public restrict_smsc As Int32 = 0
    ''' <summary>
    ''' Guards the RestrictedSMS and Tag part of regis so it runs only on the first call, which
    ''' keeps repeated calls from appending duplicate rows.
    ''' </summary>
    Private reg_read As Int32 = 0

    Public readtype As String
    ''' <summary>
    ''' A value of 0 places the tag after the message and 1 places it before, as arrangemsg does.
    ''' </summary>
    Public Tag_Side As Int32 = 0
    Public sockettimeout As Int32 = 5
    Public recordnumber As Int32

    Public Ignore_Address As String


    Public iscomavailable As Int32 = 1
    Public isspeechavailable As Int32

    Public list(2000, 6) As String
    Public listc As Int32
    Public vlist(100) As String
    Public vlistc As Int32

    Public txtfile As Object
    Public fso As Object

    ''' <summary>
    ''' Slots 1 to 20 are used, and userslistAc holds how many of them getadministrator filled.
    ''' </summary>
    Public userslistA(20) As String
    Public userslistAc As Int32

    Public timealreted As Int32
    Public monitorc As Int32


    ' Shared variables for storing module info to dictionary
    Public ModuleInfoDictionary As New Dictionary(Of String, String)

    Public ChannelLock As New Object
    ''' <summary>
    ''' Each item on these queues is a Dictionary(Of String, String) describing one message; because
    ''' Queue is non-generic, readers must cast what they dequeue.
    ''' </summary>
    Public OutgoingMessageQueue As New Queue
    Public IncomingMessageQueue As New Queue
    Public SendServerAcknowledgeMessageQueue As New Queue

    ' Installation path used by the engines to locate files.
    Public InstallationPath As String = ""


    ''' <summary>
    ''' The path is read before the settings. Form1 calls this before it enables the engine timers.
    ''' </summary>
    Public Sub module_post_load()
        GetInstallationPath()
        regis()
    End Sub

    ' GetInstallationPath - Get the installation path for the engines to be used to locate files.
    Public Sub GetInstallationPath()
        Try
            ' If the key or value is missing, the exception is swallowed and InstallationPath
            ' stays empty. Otherwise the stored path gets a fixed product subfolder and a trailing
            ' backslash appended.
            Dim sk1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik", True)
            InstallationPath = sk1.GetValue("InstallationPath") + "\brilaVik SMS Server\"
        Catch
            ' Could not retrieve path
        End Try
    End Sub

    ' Regis - Load settings from registry
    Public Sub regis()
        Dim restrict_sms_ay As Array
        Dim restrict_sms_ok As String = ""
        Dim restrict_sms_s As String = ""
        Dim restrict_sms_tempa As Array
        Dim sk1 As RegistryKey
        Dim restrict_sms_available As Object = 0
        Dim restrict_sms_c As Int32
        Try
            ' Ignore_Address and SSPPInterval are reread on every call. Val returns 0 for a
            ' missing or non-numeric value, which the next line turns into 10.
            sk1 = Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik\brilaVik SMS Server\", True)
            Ignore_Address = sk1.GetValue("IgnoreAddr")
            SSPPInterval = Val(sk1.GetValue("SSPPInterval"))
            If SSPPInterval = 0 Then SSPPInterval = 10
            If reg_read = 0 Then
                reg_read = 1
                Try
                    ' RestrictedSMS is expected to be a multi-string value. If the cast fails,
                    ' restrict_sms_available stays 0 and the parsing loop below is skipped.
                    restrict_sms_tempa = CType(sk1.GetValue("RestrictedSMS"), Array)
                    restrict_sms_available = 1
                Catch
                End Try
                Try
                    ' A missing Tag value converts to 0, and a value that cannot be converted is
                    ' caught and also yields 0.
                    Tag_Side = sk1.GetValue("Tag")
                Catch
                    Tag_Side = 0
                End Try
                Try
                    If restrict_sms_available = 1 Then
                        ' For example, the entry "a,b,c" fills the next row with a, b and c in
                        ' columns 1 to 3. Fields after the third are counted but dropped, and a
                        ' shorter entry leaves its remaining columns unset. Any exception here,
                        ' such as a row past index 100, ends parsing and keeps the rows stored so
                        ' far.
                        For Each restrict_sms_s In restrict_sms_tempa
                            restrict_smsc = restrict_smsc + 1
                            restrict_sms_ay = Split(restrict_sms_s, ",")
                            restrict_sms_c = 0
                            For Each restrict_sms_ok In restrict_sms_ay
                                If restrict_sms_c = 0 Then restrict_sms(restrict_smsc, 1) = restrict_sms_ok
                                If restrict_sms_c = 1 Then restrict_sms(restrict_smsc, 2) = restrict_sms_ok
                                If restrict_sms_c = 2 Then restrict_sms(restrict_smsc, 3) = restrict_sms_ok
                                restrict_sms_c = restrict_sms_c + 1
                            Next
                        Next
                    End If
                Catch
                End Try

            End If
            sk1 = Nothing
        Catch
            ' Any failure in the outer block, such as a missing settings key, is logged at level
            ' 2.
            writelog(2, "Unable to resolve log")
        End Try
    End Sub

    ' runthis - Run a shell command for message transportation
    Public Function runthis(ByVal runcmd As String, ByVal ar As String, ByVal NewMessage As Dictionary(Of String, String)) As Int32
        Try
            Dim P As Process = System.Diagnostics.Process.GetCurrentProcess()
            Dim P2 As Process
            Dim psi As ProcessStartInfo
            Dim listp As Process()
            Dim rs As Int32 = 0
            listp = System.Diagnostics.Process.GetProcesses()
            For Each p In listp
                ' If either of these processes is running, the command is not started and the
                ' message goes back on the queue for a later pass.
                If LCase(p.ProcessName) = "brilaviksspp" Or LCase(p.ProcessName) = "normemex" Then
                    rs = 1
                    Exit For
                End If
            Next
            If rs = 0 Then
                psi = New ProcessStartInfo(runcmd, ar)
                P2 = New Process
                With P2
                    .EnableRaisingEvents = True
                    With .StartInfo
                        .FileName = runcmd
                        .Arguments = ar
                        .WindowStyle = ProcessWindowStyle.Hidden
                    End With
                    .Start()
                    ' The wait lasts at most 70 seconds. If the command is still running, reading
                    ' ExitCode throws, and the catch marks the message AlertSentError.
                    .WaitForExit(1000 * 70)
                End With
                If P2.ExitCode = 1 Then
                    NewMessage("ReplayMode") = "AlertSent"
                Else
                    NewMessage("ReplayMode") = "AlertSentError"
                End If
            Else
                OutgoingMessageQueue.Enqueue(NewMessage)
                Return rs
            End If
            P = Nothing
            rs = 0

        Catch
            NewMessage("ReplayMode") = "AlertSentError"
            writelog(2, "Unable to run command")
        End Try
        SendServerAcknowledgeMessageQueue.Enqueue(NewMessage)
    End Function

    ' GetSMS - Gets the return values of an SMS receiving command passed into module
    '          enables other modules to receive SMS messages
    Public Function GetSMS(ByVal runcmd As String, ByVal ar As String) As String
        Try
            Dim P As Process = System.Diagnostics.Process.GetCurrentProcess()
            Dim P2 As Process
            Dim listp As Process()
            Dim rs As Int32 = 0
            Dim st As String
            listp = System.Diagnostics.Process.GetProcesses()
            For Each p In listp
                If LCase(p.ProcessName) = "brilaviksspp" Or LCase(p.ProcessName) = "normemex" Then
                    rs = 1
                    Exit For
                End If
            Next
            If rs = 0 Then
                st = ""

                P2 = New Process
                P2.StartInfo.FileName = runcmd
                P2.StartInfo.Arguments = ar
                P2.StartInfo.UseShellExecute = False
                P2.StartInfo.CreateNoWindow = True
                P2.StartInfo.RedirectStandardInput = True
                P2.StartInfo.RedirectStandardOutput = True
                P2.StartInfo.RedirectStandardError = True
                P2.Start()

                Dim inputWriter As System.IO.StreamWriter = P2.StandardInput
                Dim outputReader As System.IO.StreamReader = P2.StandardOutput
                ' Optionally, in this case, capture the error stream too as we do not need it 
                ' further.
                Dim errorReader As System.IO.StreamReader = P2.StandardError

                Dim inputText As String = ""
                Dim result As String
                inputWriter.AutoFlush = True
                ' Both streams are read while the child runs, so neither pipe fills up and the
                ' 70-second wait below bounds the command.
                Dim output = outputReader.ReadToEndAsync()
                errorReader.ReadToEndAsync()

                ' That's it; now we just need to clean up by ensuring that we have finished
                ' the child application, then closing all the connections to it.
                P2.WaitForExit((1000 * 70))
                ' Kill ends a command that outlasts the 70-second wait.
                If Not P2.HasExited Then
                    P2.Kill()
                    st = "Command timeout"
                Else
                    st = P2.ExitCode
                    result = output.Result
                End If
                ' The streams and the process handle are closed before the result is chosen,
                ' because every branch of the Select returns.
                inputWriter.Close()
                outputReader.Close()
                errorReader.Close()
                P2.Close()
                Select Case st
                    Case 9
                        Return "9" ' invalid address
                    Case 10
                        Return "10" ' no support for ucs2
                    Case Else
                        Return result
                End Select

            End If
            P = Nothing
            rs = 0

        Catch
            writelog(2, "Unable to run command")
        End Try


    End Function


    ''' <summary>
    ''' Queues one alert for each administrator number that getadministrator collected, with
    ''' ModuleSMTPOut as the sender and GAASDownMSG as the body. The same number fills both the
    ''' e-mail and the cell field. When userslistAc is 0, nothing is queued. A missing dictionary
    ''' key throws to the caller, since there is no catch here.
    ''' </summary>
    Public Sub monitor_down()
        Dim NewMessage As Dictionary(Of String, String)

        For i = 1 To userslistAc
            NewMessage = New Dictionary(Of String, String)
            NewMessage("From") = ModuleInfoDictionary("ModuleSMTPOut")
            NewMessage("UserEmailAddress") = userslistA(i)
            NewMessage("UserCellNumber") = userslistA(i)
            NewMessage("Subject") = "brilaVik - System Alert"
            NewMessage("Body") = ModuleInfoDictionary("GAASDownMSG")
            ' The number 160 is stored as the string "160"; it is the same kind of value that
            ' arrangemsg takes as smslength.
            NewMessage("SMSLength") = 160
            NewMessage("Tag") = ""
            NewMessage("OriginalBody") = ""

            OutgoingMessageQueue.Enqueue(NewMessage)
        Next


    End Sub

    ''' <summary>
    ''' Works like monitor_down, but uses the GAASDownMSGU text as the body.
    ''' </summary>
    Public Sub monitor_up()
        Dim NewMessage As Dictionary(Of String, String)
        For i = 1 To userslistAc
            NewMessage = New Dictionary(Of String, String)
            NewMessage("From") = ModuleInfoDictionary("ModuleSMTPOut")
            NewMessage("UserEmailAddress") = userslistA(i)
            NewMessage("UserCellNumber") = userslistA(i)
            NewMessage("Subject") = "brilaVik - System Alert"
            NewMessage("Body") = ModuleInfoDictionary("GAASDownMSGU")
            NewMessage("SMSLength") = 160
            NewMessage("Tag") = ""
            NewMessage("OriginalBody") = ""
            OutgoingMessageQueue.Enqueue(NewMessage)
        Next
    End Sub


    ''' <summary>
    ''' AdminUsersList is split on "#$#" and empty pieces are skipped. Each piece that contains
    ''' "Cell:" adds the text from its sixth character onward, up to 100 characters. For example,
    ''' "Cell:123#$#Email:x" yields the single entry 123, so userslistAc becomes 1.
    ''' </summary>
    Public Sub getadministrator()
        Dim tempa As Array
        Dim adminuserlist As String
        Dim ar(1000) As String
        Dim aritemc As Int32 = 0
        Dim j As Int32
        Try
            ' Clearing the slots first keeps a reload from leaving stale numbers behind.
            For j = 1 To 20
                userslistA(j) = ""
            Next
            userslistAc = 0
            tempa = Split(ModuleInfoDictionary("AdminUsersList"), "#$#")

            For Each adminuserlist In tempa
                If adminuserlist <> "" Then
                    aritemc = aritemc + 1
                    ar(aritemc) = adminuserlist
                End If
            Next
            For j = 1 To aritemc
                If InStr(ar(j), "Cell:") <> 0 Then
                    userslistAc = userslistAc + 1
                    userslistA(userslistAc) = Mid(ar(j), 6, 100)
                End If
            Next
            tempa = Nothing
            adminuserlist = Nothing
            ar = Nothing
            aritemc = 0
            j = 0
        Catch
            writelog(2, "Unable to get administrator users list")
        End Try

    End Sub


    ' arrangemsg - Sanitizes messages before sending by trimming them and placing
    '              the user's tag on the configured side (right or left).
    Public Function arrangemsg(ByVal msg As String, ByVal tag As String, ByVal smslength As String)
        msg = Mid(msg, 1, Val(smslength))
        If Len(msg) > 160 Then
            msg = Mid(msg, 1, 160)
        End If
        If Tag_Side = 0 Then
            If Len(msg) < smslength - 8 Then
                arrangemsg = msg & " " & tag
            Else
                arrangemsg = Mid(msg, 1, Len(msg) - 9) & " " & tag
            End If
        End If
        If Tag_Side = 1 Then
            arrangemsg = tag & " " & msg
            arrangemsg = Mid(arrangemsg, 1, 160)
        End If
    End Function


    ' WriteSMS - log received messages in the server text log
    '
    Public Sub WriteSMS(ByVal Messages As String)
        Dim tempa As Array
        Dim SMS As String
        Dim Securetemps As Array
        If InStr(Messages, "<Value>") <> 0 Then
            ' The helper ends its lines with CR LF on Windows and with LF under Mono.
            tempa = Split(Replace(Messages, vbCrLf, vbLf), vbLf)
            For Each SMS In tempa
                If InStr(SMS, "<Value>") <> 0 Then

                    Securetemps = Split(SMS, "<Value>")
                    Try
                        writelog(1, "")
                        writelog(1, "Incoming SMS -------------------------------------------------------------")
                        writelog(1, "From:    " + Securetemps(0))
                        writelog(1, "Message: " + Securetemps(1))
                        writelog(1, "End Incoming SMS -------------------------------------------------------------")
                        writelog(1, "")

                        Dim NewMessage As New Dictionary(Of String, String)
                        NewMessage("From") = Securetemps(0)
                        NewMessage("Body") = Securetemps(1)
                        NewMessage("Date") = Now

                        ' Add the received message to the incoming message queue
                        IncomingMessageQueue.Enqueue(NewMessage)
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

    End Sub

    ' writelog - Callback (or alias) function to call logger module objects writment functions
    Public Sub writelog(ByVal LogType As Integer, ByVal LogMessage As String)
        ' Exceptions from the logger are swallowed, so a logging failure never stops the caller.
        Try
            brilaVik.Logger.TextLogger.Append(LogType, LogMessage)
        Catch
        End Try
    End Sub
End Module
