' Reads the SMS messages stored on a GSM or CDMA modem attached to a serial port, prints each one
' to the console as "sender<Value>text", and exits with a status code. Main takes the port
' settings from the comma-separated command line and the mode flags from the registry, opens the
' port, starts a one-second timer, and then spins until errcode becomes nonzero or the tick count
' reaches 63. The timer sends the first AT command. After that, SerialPort_DataReceived moves the
' pstatus state machine forward on each "OK" reply. EvaluateReceivedText and con parse the
' listing, dec fills the shared list array, and con deletes each printed message and sets errcode
' so that Main exits. The module-level state is shared by the main, timer and serial-event
' threads.
Imports System.IO.Ports
Imports eyeshare.smsserver.clsPDUEncode
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Module Module1
    ''' <summary>
    ''' Printed when the program is run with the single argument "version".
    ''' </summary>
    Dim BuildNumber As String = "3.6"
    Public rununicode As New clsPDUEncode
    Dim aa As New clsPDUEncode
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on SerialPort_DataReceived attaches to
    ''' whichever port object is assigned here.
    ''' </summary>
    Public WithEvents SerialPort As SerialPort
    ''' <summary>
    ''' Holds the command-line fields in this order: port number, baud rate, data bits, parity name
    ''' and stop-bit text.
    ''' </summary>
    Dim arrayl As Array
    Dim i As String
    Dim o As Integer
    Dim comport As String
    Dim txt As String
    ''' <summary>
    ''' Set from the registry. When True, an AT+CSQ signal-quality query is sent after the messages
    ''' are read.
    ''' </summary>
    Dim Signal As Boolean = False
    Public pdmsg As String
    Public pdn As Integer
    Dim q As Integer
    ''' <summary>
    ''' Rows are indexed from 1 by listc. Column 1 holds the sender, 2 the date, 3 the time, 4 the
    ''' decoded text, 5 the modem storage index and 6 the raw PDU line.
    ''' </summary>
    Dim list(2000, 6) As String
    ''' <summary>
    ''' Collects serial text across DataReceived events until a complete reply ending in "OK" plus
    ''' CRLF has arrived. It is cleared before each new command so the next check only sees the new
    ''' reply.
    ''' </summary>
    Dim strBigMessage As String
    Dim x As Integer
    ''' <summary>
    ''' State of the command exchange: 0 nothing sent, -1 storage selected, 1 message format set, 2
    ''' listing requested, 3 listing evaluated or signal query sent, 10 deleting.
    ''' </summary>
    Dim pstatus As Integer
    ''' <summary>
    ''' 0 selects the GSM PDU path and 1 selects the CDMA path, both in the timer and in the reply
    ''' handler.
    ''' </summary>
    Public SMSMode As Integer = 0
    ''' <summary>
    ''' Counts timer ticks, which come one per second.
    ''' </summary>
    Dim tm As Integer
    Dim tmrMain As System.Timers.Timer
    Public InstallationPath As String = ""
    ''' <summary>
    ''' When 1, the modem storage is selected before PDU mode is set.
    ''' </summary>
    Dim memorymode As Integer = 0

    Public Const cstCR As String = ChrW(13)
    Public Const cstLF As String = ChrW(10)
    ''' <summary>
    ''' Any nonzero value ends Main's wait loop, and the process exits with that value: 1 read done,
    ''' 6 or 7 processing error, 9 timeout, 10 port error, 13 no messages or a bad CDMA reply.
    ''' </summary>
    Private errcode As Integer
    Private listc As Integer
    ''' <summary>
    ''' Configures and opens the port, then waits while the timer and serial events do the work. The
    ''' process exits through Environment.Exit, or returns with code 0 after about 63 ticks.
    ''' </summary>
    Sub Main()

        Try
            tmrMain = New System.Timers.Timer()
            AddHandler tmrMain.Elapsed, AddressOf tmrMain_Elapsed
            tmrMain.Interval = 1000
            GetInstallationPath()
            regis()
            Try
                If LCase(Command()) = "version" Then
                    Console.WriteLine("eyeShare SSPP Version " & BuildNumber)
                    End
                End If
                SerialPort = New SerialPort
                ' For example, "3,9600,8,None,1" gives COM3, 9600 baud, 8 data bits, no parity and
                ' one stop bit. The numeric fields are converted implicitly from strings.
                arrayl = Split(Command(), ",")
                Try
                    ' A missing or invalid field throws, and the inner Catch swallows it, leaving
                    ' the remaining settings at the SerialPort defaults.
                    SerialPort.PortName = "COM" + arrayl(0)
                    comport = "COM" + arrayl(0)
                    SerialPort.BaudRate = arrayl(1)
                    SerialPort.DataBits = arrayl(2)
                    ' Parity or stop-bit text that matches no Case leaves the default in place.
                    Select Case arrayl(3)
                        Case "Even"
                            SerialPort.Parity = System.IO.Ports.Parity.Even
                        Case "Odd"
                            SerialPort.Parity = System.IO.Ports.Parity.Odd
                        Case "None"
                            SerialPort.Parity = System.IO.Ports.Parity.None
                        Case "Mark"
                            SerialPort.Parity = System.IO.Ports.Parity.Mark
                        Case "Space"
                            SerialPort.Parity = System.IO.Ports.Parity.Space
                    End Select
                    Select Case arrayl(4)
                        Case "1"
                            SerialPort.StopBits = System.IO.Ports.StopBits.One
                        Case "1.5"
                            SerialPort.StopBits = System.IO.Ports.StopBits.OnePointFive
                        Case "2"
                            SerialPort.StopBits = System.IO.Ports.StopBits.Two
                        Case "None"
                            SerialPort.StopBits = System.IO.Ports.StopBits.None
                    End Select
                Catch
                    '' Unable to configure serial port
                End Try

                ' DTR and RTS are raised before opening so that the modem sees the control lines
                ' as soon as the port opens.
                SerialPort.DtrEnable = True
                SerialPort.RtsEnable = True
            Catch
                ''Serial Port Error
                If SerialPort.IsOpen Then
                    Try
                        Threading.Thread.Sleep(1000)
                        SerialPort.Close()
                        SerialPort.Dispose()
                    Catch

                    End Try
                End If
                writelog(2, "Unable to configure serial port")
                Console.WriteLine("Serial Port Error")
                errcode = 10
                Environment.Exit(10)
            End Try

            If SerialPort.IsOpen Then
                Try
                    Threading.Thread.Sleep(1000)
                    SerialPort.Close()
                    SerialPort.Dispose()
                Catch

                End Try
            End If
            ' Only 0 can reach this point, because every earlier failure path ends the process.
            If errcode = 0 Then
                Try
                    SerialPort.PortName = comport
                    SerialPort.Open()
                Catch
                    writelog(2, "Unable to open comm port " & comport)
                    Console.WriteLine("Unable to open comm port")
                    errcode = 10
                    Environment.Exit(10)
                End Try

            End If
            tm = 0
            pstatus = 0

            ' From here on the timer thread sends the first command and the DataReceived thread
            ' drives the rest. This thread only watches errcode.
            tmrMain.Enabled = True
            ' A nonzero errcode (1 after a read, 9 after the tick-60 timeout, and so on) closes
            ' the port and exits with that code. Otherwise the loop ends after 63 ticks.
            While tm < 63
                If errcode Then
                    If SerialPort.IsOpen Then
                        Try
                            Threading.Thread.Sleep(3000)
                            SerialPort.Close()
                            SerialPort.Dispose()
                        Catch

                        End Try
                    End If
                    GC.Collect()
                    Console.WriteLine(errcode)
                    Environment.Exit(errcode)

                End If

                ' The one-millisecond sleep yields so that the busy-wait does not hold a core.
                System.Threading.Thread.Sleep(1)
            End While
            GC.Collect()
            If SerialPort.IsOpen Then

                Try
                    Threading.Thread.Sleep(3000)
                    SerialPort.Close()
                    SerialPort.Dispose()
                Catch

                End Try
            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Appends a fixed subfolder to the InstallationPath value under HKLM. If the key or value is
    ''' missing, or opening it writable is refused, the exception is caught and the path stays
    ''' empty.
    ''' </summary>
    Public Sub GetInstallationPath()
        Try
            Dim key As RegistryKey
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\eyeShare", True)
            InstallationPath = key.GetValue("InstallationPath") + "\eyeShare SMS Server\"
        Catch 'Registery path not found
            '' Installation path not found
        End Try
    End Sub
    ''' <summary>
    ''' Each flag is read in its own Try. A missing value, or a missing key that leaves key as
    ''' Nothing, keeps that flag at its default. The late-bound comparison lets either a string or a
    ''' numeric registry value of 1 match.
    ''' </summary>
    Public Sub regis()
        Dim key As RegistryKey
        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\eyeShare\eyeShare SMS Server\", False)
        Try
            If key.GetValue("MemoryMode") = "1" Then
                memorymode = 1
            End If

        Catch
        End Try
        Try
            If key.GetValue("SMSMode") = 1 Then
                SMSMode = 1
            End If

        Catch ex As Exception
        End Try
        Try
            If key.GetValue("Signal") = 1 Then
                Signal = True
            End If

        Catch ex As Exception
        End Try
        key = Nothing

    End Sub
   
    ''' <summary>
    ''' Runs once per second on a thread-pool thread. Apart from the tick count, it acts only while
    ''' pstatus is 0, so the first command is sent only once.
    ''' </summary>
    Public Sub tmrMain_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try
            tm = tm + 1
            If tm = 60 Then
                '' Time out SSPP
                writelog(2, "Time out SSPP")
                ' The timeout is flagged at tick 60, which is before Main's 63-tick bound ends the
                ' loop.
                errcode = 9
            End If
            If SerialPort.IsOpen And pstatus = 0 Then
                ' Clearing errcode while still idle means the tick-60 timeout only takes effect
                ' once the first command has gone out.
                errcode = 0

                Select Case SMSMode
                    Case 0
                        If memorymode = 0 Then
                            ' pstatus is changed before writecom because writecom blocks for a
                            ' second. The modem's OK can arrive during that second, and the
                            ' handler must already see the new state.
                            pstatus = 1
                            ' AT+CMGF=0 selects PDU message format.
                            writecom("AT+CMGF=0")
                        Else
                            pstatus = -1
                            ' AT+CPMS selects the modem's own memory as message storage. The
                            ' handler turns the resulting OK (state -1) into the AT+CMGF=0 step.
                            writecom("AT+CPMS = ""ME""")
                        End If


                    Case 1 'CDMA
                        pstatus = 1
                        writecom("AT$$HDR_MODE=0")
                    Case Else
                        '' unknow mode
                End Select
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a serial-port thread. Nothing happens until the accumulated text contains "OK" plus
    ''' CRLF, so a reply split across several events is handled once, when it is complete.
    ''' </summary>
    Private Sub SerialPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort.DataReceived
        Try
            Dim strMessage As String = SerialPort.ReadExisting
            strBigMessage = strBigMessage & strMessage
            If InStr(strBigMessage, "OK" & vbCrLf) Then
                Select Case SMSMode
                    Case 0 'PDU
                        Select Case pstatus
                            Case -1
                                pstatus = 1
                                strBigMessage = ""
                                writecom("AT+CMGF=0")
                            Case 1
                                pstatus = 2
                                strBigMessage = ""
                                '' Sending read all 
                                writelog(2, "Sending read all ")
                                ' AT+CMGL=4 lists all stored messages in PDU mode. Each message is
                                ' a "+CMGL:" header line followed by one PDU line.
                                writecom("AT+CMGL=4")
                            Case 2
                                pstatus = 3
                                '' Read all
                                writelog(2, "Sending Evaluation")
                                ' The buffer is not cleared first, so the whole listing up to the
                                ' final OK is passed on. The evaluation can end the process with
                                ' code 13 when nothing usable is found.
                                EvaluateReceivedText(strBigMessage)
                                If Signal Then
                                    ' The buffer is cleared so that the next OK, the AT+CSQ reply,
                                    ' falls into Case 3 and is logged as the signal reading.
                                    pstatus = 3
                                    strBigMessage = ""
                                    writecom("AT+CSQ")
                                End If
                                '' Signal

                            Case 3
                                '' Signal '''
                                writelog(2, "Signal " & strBigMessage)
                            Case Else
                                '' end

                        End Select
                    Case 1 'CDMA message
                        Select Case pstatus
                            Case 1
                                pstatus = 2
                                strBigMessage = ""
                                '' Sending read all 
                                writelog(2, "Sending read all ")
                                ' Requests the listing in CDMA mode. The next OK passes the whole
                                ' buffer to EvaluateReceivedText.
                                writecom("AT$$READMTH=0")
                            Case 2
                                pstatus = 3
                                '' Read all
                                writelog(2, "Sending Evaluation")
                                EvaluateReceivedText(strBigMessage)
                                If Signal Then
                                    writecom("AT+CSQ")
                                End If
                                '' Signal

                            Case 3
                                '' Signal '''
                                writelog(2, "Signal " & strBigMessage)

                        End Select
                End Select

            Else

            End If
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Appends CR as the AT command terminator and then blocks for one second so the modem can
    ''' answer. Nothing is sent if the port is closed, and write errors are swallowed.
    ''' </summary>
    Public Sub writecom(ByVal msg As String)
        Try
            With SerialPort
                If .IsOpen Then
                    '' Sending messages
                    .Write(msg & cstCR)
                    System.Threading.Thread.Sleep(1000)
                End If
            End With
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Ends the text with Ctrl-Z (0x1A), the character that terminates a message body after
    ''' AT+CMGS, rather than with CR.
    ''' </summary>
    Public Sub writecom2(ByVal msg As String)
        Try
            With SerialPort
                If .IsOpen Then
                    '' Sending messages
                    .Write(msg & ChrW(&H1A))
                    System.Threading.Thread.Sleep(1000)
                End If
            End With
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Returns False (the Boolean default) when FileInfo throws, for example on an invalid path.
    ''' </summary>
    Public Function FileExists(ByVal FileFullPath As String) As Boolean
        Dim FileObj As FileInfo
        Try

            FileObj = New FileInfo(FileFullPath)
            FileExists = FileObj.Exists

        Catch

        End Try
    End Function
    Public Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim FolderInfo As DirectoryInfo
        Try
            FolderInfo = New DirectoryInfo(FolderPath)
            FolderExists = FolderInfo.Exists
        Catch

        End Try

    End Function
    ''' <summary>
    ''' A logging failure is swallowed so that it can never stop the read.
    ''' </summary>
    Public Sub writelog(ByVal LogType As Integer, ByVal LogMessage As String)
        Try
            brilaVik.Logger.TextLogger.Append(LogType, LogMessage)
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Builds the last Length characters one by one. For "xxOK" plus CRLF and Length 4, the indexes
    ''' 3 to 6 give "OK" plus CRLF. If Length exceeds the string length, the first Mid gets a start
    ''' below 1 and throws, and the Catch returns what was collected, here an empty string.
    ''' </summary>
    Public Function Right(ByVal Str As String, ByVal Length As Integer) As String
        Dim Indx As Integer
        Dim RVal As String = ""
        Try
            For Indx = 1 To Length
                RVal = RVal & Mid(Str, Len(Str) - Length + Indx, 1)
            Next
        Catch

        End Try
        Right = RVal

    End Function
    ''' <summary>
    ''' In PDU mode, a reply ending in OK and longer than 20 characters goes straight to con. A bare
    ''' "OK" means no messages. Otherwise the method tries to salvage the reply by trimming a
    ''' partial last entry.
    ''' </summary>
    Private Sub EvaluateReceivedText(ByVal strMessage As String)
        Dim y, j As Integer
        Select Case SMSMode
            Case 0 'PDU mode
                Try
                    If Right(strMessage, 4) = "OK" & vbCr & vbLf And Len(strMessage) > 20 Then
                        con(strMessage)
                        ' '' Read messages
                        Return
                    End If
                Catch

                End Try
            Case 1 'CDMA mode
                ' '' Read message
                con(strMessage)
                Return
            Case Else


        End Select

        '' Received error
        Try
            ' Records the position of the last "+CMGL: " header, so that the cut below drops that
            ' entry, which may be incomplete.
            For i As Integer = 1 To Len(strMessage)
                If Mid(strMessage, i, 7) = "+CMGL: " Then
                    j = i
                End If
            Next '' Messages check
            ' With no header found, j is 0, Mid gets length -1 and throws. The string is then left
            ' unchanged, fails the test below, and the process exits with code 13.
            strMessage = Mid(strMessage, 1, j - 1)
            strMessage = strMessage + "OK" & vbCr & vbLf
            j = 0
            y = 0
        Catch

        End Try
        Try
            If Right(strMessage, 4) = "OK" & vbCr & vbLf And Len(strMessage) > 20 Then
                con(strMessage)
                Return
            Else
                Console.WriteLine("No Messages")
                Environment.Exit(13)
                errcode = 13
            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Parses the reply that was read, prints each message and deletes it from the modem. Any
    ''' outcome is reported through errcode, which Main's loop picks up.
    ''' </summary>
    Private Sub con(ByVal msg As String)
        Dim i, j, y, q, numm As Integer
        Dim getit As Array
        Dim txt As String
        Select Case SMSMode
            Case 0 'PDU mode 
                '' read
                Try
                    '' Messages Count
                    j = 0
                    listc = 0
                    ' Only rows 1 to 200 are cleared before refilling.
                    For q = 1 To 200
                        list(q, 1) = ""
                        list(q, 2) = ""
                        list(q, 3) = ""
                        list(q, 4) = ""
                        list(q, 5) = ""
                        list(q, 6) = ""
                    Next
                    For i = 1 To Len(msg)
                        If Mid(msg, i, 7) = "+CMGL: " Then

                            listc = listc + 1
                            y = 0
                            j = i + 10
                            ' Scans an 11-character window from the header start and counts ':',
                            ' ',' and ' '. The characters that follow the second separator form
                            ' the storage index. For "+CMGL: 3,1,,24", ':' and ' ' are counted,
                            ' '3' is taken, and ',' ends the take, so column 5 holds "3".
                            For newI As Integer = i To j
                                If Mid(msg, newI, 1) = ":" Or Mid(msg, newI, 1) = "," Or Mid(msg, newI, 1) = " " Then
                                    y = y + 1
                                End If
                                If y = 2 And Mid(msg, newI, 1) <> ":" And Mid(msg, newI, 1) <> "," And Mid(msg, newI, 1) <> " " Then
                                    list(listc, 5) = list(listc, 5) + Mid(msg, newI, 1)

                                End If
                                '' Messages check
                            Next
                            y = 0
                            ' Counts CR and LF characters from the header. After the header's CR
                            ' and LF (count 2), the characters up to the next CR form the PDU
                            ' line. Setting i to that CR lets the outer scan resume after the PDU.
                            For newI As Integer = i To Len(msg)
                                If Mid(msg, newI, 1) = cstCR Or Mid(msg, newI, 1) = cstLF Then
                                    y = y + 1
                                End If
                                If y = 3 Then
                                    i = newI
                                    Exit For
                                    '' Messages Count
                                End If
                                If Mid(msg, newI, 1) <> cstCR And Mid(msg, newI, 1) <> cstLF And y = 2 Then

                                    list(listc, 6) = list(listc, 6) + Mid(msg, newI, 1)
                                End If
                                '' Messages header
                            Next
                        End If
                    Next
                    numm = listc
                    ' listc is counted up again from zero because dec writes into row listc. Row i
                    ' and the row that dec fills therefore stay in step.
                    listc = 0
                    For i = 1 To numm
                        listc = listc + 1
                        '' Messages Data
                        dec(list(i, 6))
                    Next
                    Try
                        For i = 1 To listc

                            Try
                                j = 0
                                Console.WriteLine(list(i, 1) & "<Value>" & list(i, 4))
                                ' A state outside the handler's cases makes the OK replies to the
                                ' deletions fall through without effect.
                                pstatus = 10
                                ' Val turns the stored index text into the AT+CMGD argument, and
                                ' empty text becomes 0. Each deletion waits one second inside
                                ' writecom.
                                writecom("AT+CMGD=" & Val(list(i, 5)))
                            Catch
                                writelog(2, "Unable to insert new sms to database")
                            End Try

                        Next
                        ' Setting errcode to 1 ends Main's wait loop with exit code 1 once every
                        ' row has been printed and deleted.
                        errcode = 1
                    Catch
                        errcode = 6
                        Exit Sub
                        '' Database error
                    End Try


                Catch
                    errcode = 7
                    ' '' Error deleting sms
                End Try
            Case 1 'CDMA mode
                '' read
                Try
                    i = 0
                    j = 0
                    ' The CDMA reply is split on commas. Field 2 is printed as the sender and
                    ' field 6 carries the hex-encoded text. A reply with fewer than seven fields
                    ' throws, and the Catch records code 13.
                    getit = Split(msg, ",")
                    If getit.Length > 1 Then
                        If InStr(getit(6), "OK") Then
                            ' Keeps field 6 only up to the first "OK", CR or LF, so that the
                            ' trailing status text is not decoded as hex.
                            For i = 1 To Len(getit(6))
                                If Mid(getit(6), i, 2) = "OK" Or Mid(getit(6), i, 1) = "" Or Mid(getit(6), i, 1) = vbCr Or Mid(getit(6), i, 1) = vbLf Then
                                    Exit For
                                End If
                                txt = txt & Mid(getit(6), i, 1)
                            Next

                            getit(6) = txt
                        End If
                        
                        getit(6) = confromhex(getit(6))
                        ' '' Sends message received
                        Console.WriteLine(Trim(getit(2)) & "<Value>" & Trim(getit(6)))
                        errcode = 1
                    Else
                        errcode = 13
                    End If
                Catch
                    writelog(2, "error evaluating CDMA message " & Err.Description)
                    errcode = 13
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Decodes one PDU line into the list row selected by listc. Only a received-message PDU
    ''' creates ND. For any other type, the late-bound ND.tp_DCS access throws, is caught, and
    ''' leaves the row's cleared fields empty.
    ''' </summary>
    Public Sub dec(ByVal ls As String)
        Dim rText As String
        Dim sData As String = ""
        Dim ND As Object
		Dim pdut As clsPDUDecode.SMSType

        Try
			rText = ls.Replace(vbCrLf, "")
			pdut = clsPDUDecode.GetSMSType(rText)

            sData = sData & pdut.ToString & vbCrLf

            Select Case pdut
                Case clsPDUDecode.SMSType.SMS_RECEIVED
                    ND = New SMS_RECEIVED(rText)
                    list(listc, 1) = ND.SrcAddressValue
                    ' The "/" in the chosen format is replaced by the current culture's date
                    ' separator.
                    list(listc, 2) = Format(ND.TP_SCTS, dateformat)
                    list(listc, 3) = format(ND.TP_SCTS, "HH:mm")
            End Select

            ' A data coding scheme of 0 is the GSM 7-bit default alphabet, where TP_UDL counts
            ' septets. Any other value is decoded as Unicode.
            If ND.tp_DCS = 0 Then
				Select Case pdut
					Case clsPDUDecode.SMSType.SMS_RECEIVED, clsPDUDecode.SMSType.SMS_STATUS_REPORT, clsPDUDecode.SMSType.SMS_SUBMIT
						list(listc, 4) = list(listc, 4) & ND.decode7bit(ND.tp_UD, ND.TP_UDL)
				End Select
            Else 'Unicode
                list(listc, 4) = list(listc, 4) & ND.DecodeUnicode(ND.TP_UD)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Doubles single quotes so the text can sit inside a quoted SQL literal. For example, "it's"
    ''' becomes "it''s". On failure it logs and returns Nothing.
    ''' </summary>
    Public Function cont(ByVal getit As String) As String
		Try
			cont = getit.Replace("'", "''")
		Catch
			writelog(2, "Unable to replace ' chr")
		End Try
	End Function
	''' <summary>
	''' Chooses the format from the first letter of the current culture's short date pattern.
	''' "M/d/yyyy" gives "MM/dd/yyyy" and "dd.MM.yyyy" gives "dd/MM/yyyy". A pattern starting with
	''' any other letter, such as "y", returns Nothing.
	''' </summary>
	Function dateformat() As String
        Dim ssByPattern1 As New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.ToString)
        If LCase(Mid(ssByPattern1.DateTimeFormat.ShortDatePattern.ToString, 1, 1)) = "m" Then
            dateformat = "MM/dd/yyyy"
        End If
        If LCase(Mid(ssByPattern1.DateTimeFormat.ShortDatePattern.ToString, 1, 1)) = "d" Then
            dateformat = "dd/MM/yyyy"
        End If
    End Function

    ''' <summary>
    ''' Decodes space-separated tokens of hex byte pairs and concatenates the results. A first pass
    ''' flags a token that contains any of the listed bytes. A second pass maps the listed bytes to
    ''' the fixed letters shown and all other bytes through Chr. A flagged token's characters are
    ''' then reversed.
    ''' </summary>
    Private Function confromhex(ByVal sText As String) As String
        Dim SS As Long
        Dim CC As String
        Dim i As Integer = 0
        Dim cntx As String
        Dim getarray As Array = Split(sText, " ")
        Dim items As String
        Dim sx As String
        Dim rx As String
        Dim lc As Long
        Dim revchr As String = ""
        For Each items In getarray
            sx = ""
            rx = ""
            i = 0
            For SS = 1 To Len(items) Step 2
                cntx = Mid(items, SS, 2)
                Select Case cntx

                    Case "E0", "E1", "E2", "E3", "E4", "E5", "E6", "E7", "E8", "E9", "EA", "EB", "EC", "EE", "F0", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "FA", "ED", "EF"
                        i = 1
                        Exit For
                End Select

            Next
            For SS = 1 To Len(items) Step 2
                CC = Mid(items, SS, 2)
                Select Case CC
                    Case "E0"
                        rx = "א"
                    Case "E1"
                        rx = "ב"
                    Case "E2"
                        rx = "ג"
                    Case "E3"
                        rx = "ד"
                    Case "E4"
                        rx = "ה"
                    Case "E5"
                        rx = "ו"
                    Case "E6"
                        rx = "ז"
                    Case "E7"
                        rx = "ח"
                    Case "E8"
                        rx = "ט"
                    Case "E9"
                        rx = "י"
                    Case "EB"
                        rx = "כ"
                    Case "EC"
                        rx = "ל"
                    Case "EE"
                        rx = "מ"
                    Case "F0"
                        rx = "נ"
                    Case "F1"
                        rx = "ס"
                    Case "F2"
                        rx = "ע"

                    Case "F4"
                        rx = "פ"
                    Case "F6"
                        rx = "צ"
                    Case "F7"
                        rx = "ק"
                    Case "F8"
                        rx = "ר"
                    Case "F9"
                        rx = "ש"
                    Case "FA"
                        rx = "ת"

                    Case "F5"
                        rx = "ץ"
                    Case "F3"
                        rx = "ף"
                    Case "ED"
                        rx = "ם"
                    Case "EF"
                        rx = "ן"
                    Case "EA"
                        rx = "ך"

                    Case Else
                        ' Chr receives the text "&H41", which converts to 65 and gives "A". Values
                        ' above 127 go through the system ANSI code page.
                        rx = Chr("&H" & Mid(items, SS, 2))
                End Select
                sx = sx & rx
            Next
            ' For the token "41E0", the pass above yields "A" followed by the letter listed for
            ' E0. Because the token is flagged, it is reversed so that the letter comes first.
            If i = 1 Then
                revchr = ""
                For lc = Len(sx) To 1 Step -1
                    revchr = revchr + Mid(sx, lc, 1)

                Next
                sx = revchr
            End If
            confromhex = confromhex & sx
        Next
    End Function
End Module
