' Sends one SMS through a modem on a serial port, using settings from the command line and a mode
' value from the registry. Main parses the port settings, phone number and quoted message, opens
' the port, starts a one-second timer and then polls errcode until it is set or the time runs out.
' The first timer tick that finds the port open sends the mode's opening AT command.
' SerialPort_DataReceived then moves pstatus forward on each modem reply, sending the number or
' length and then the body, and exits with code 1 after the final reply. The failure exit codes
' are 4 for missing input, 9 for a timeout and 10 for a port failure, and the module-level fields
' carry this state between the main thread, the timer thread and the serial event thread.
Imports System
Imports System.Text
Imports System.Threading
Imports System.IO.Ports
Imports System.Math
Imports System.Timers


Module Module1
    ''' <summary>
    ''' WithEvents keeps SerialPort_DataReceived attached when Main assigns a new SerialPort object
    ''' to this field.
    ''' </summary>
    Public WithEvents SerialPort As SerialPort
    Private arrayl As Array
    Private i As String
    Private BuildNumber As String = "3.6"
    Private aa As New clsPDUEncode
    Public rununicode As New clsPDUEncode
    Private o As Integer
    Private comport As String
    Private pnumber As String
    ''' <summary>
    ''' 0 selects the PDU path and 1 selects the CDMA path; only regis changes it.
    ''' </summary>
    Public SMSMode As Integer = 0
    Private msg As String
    Private txt As String
    Public pdmsg As String
    Public pdn As Integer
    Private q As Integer
    ''' <summary>
    ''' Collects modem output across several DataReceived calls, because a reply can arrive in
    ''' pieces; each state step clears it so the same OK is not matched twice.
    ''' </summary>
    Private strBigMessage As String
    Private x As Integer
    Public InstallationPath As String = ""
    ''' <summary>
    ''' Send step: 0 not started, 1 mode command written, 2 AT+CMGS written, 3 body or CDMA send
    ''' written.
    ''' </summary>
    Private pstatus As Integer
    Private tm As Integer
    Private tmrMain As System.Timers.Timer
    Private arrayl1 As Array
    Public Const cstCR = vbCr
    Public Const cstLF = vbLf
    ''' <summary>
    ''' Main exits the process with this value as soon as it becomes nonzero.
    ''' </summary>
    Private errcode As Integer
    Public CDMAMessage As String = ""

    Sub Main()
        tmrMain = New System.Timers.Timer()
        AddHandler tmrMain.Elapsed, AddressOf tmrMain_Elapsed
        ' Ticks once per second, but the timer stays disabled until Main has checked the inputs
        ' and tried to open the port.
        tmrMain.Interval = 1000
        GetInstallationPath()
        regis()
        Try

            If LCase(Command()) = "version" Then
                Console.WriteLine("brilaVik SSTP Version " & BuildNumber)
                End
            End If
            SerialPort = New SerialPort
            ' For arguments 3,9600,8,None,1 -p 12345 "Hi there", token 0 gives COM3 at 9600 baud
            ' with 8 data bits, no parity and one stop bit, and tokens 1 and 2 give the number.
            arrayl1 = Split(Command(), " ")
            Dim sizeSet As Boolean = False
            Try
                arrayl = Split(arrayl1(0), ",")
                SerialPort.PortName = "COM" + arrayl(0)
                comport = "COM" + arrayl(0)
                SerialPort.BaudRate = arrayl(1)
                SerialPort.DataBits = arrayl(2)
                ' Once port, baud and data bits are set, a missing parity or stop-bit field is
                ' ignored and the SerialPort defaults stay; a failure before this point is
                ' rethrown to the outer handler.
                sizeSet = True
                Select Case arrayl(3)
                    Case "Even"
                        SerialPort.Parity = Parity.Even
                    Case "Odd"
                        SerialPort.Parity = Parity.Odd
                    Case "None"
                        SerialPort.Parity = Parity.None
                    Case "Mark"
                        SerialPort.Parity = Parity.Mark
                    Case "Space"
                        SerialPort.Parity = Parity.Space
                End Select

                Select Case arrayl(4)
                    Case "1"
                        SerialPort.StopBits = StopBits.One
                    Case "1.5"
                        SerialPort.StopBits = StopBits.OnePointFive
                    Case "2"
                        SerialPort.StopBits = StopBits.Two
                    Case "None"
                        SerialPort.StopBits = StopBits.None
                End Select

            Catch
                If Not sizeSet Then Throw
            End Try
            SerialPort.DtrEnable = True
            SerialPort.RtsEnable = True

            ' With fewer than two tokens this index throws, and the outer handler exits with code
            ' 10.
            If arrayl1(1) = "-p" Then
                pnumber = arrayl1(2)
            End If

            q = 0
            ' The opening quote sets q to 1, so it and every following character are copied into
            ' msg; the closing quote sets q to 2, so the copying stops there. "Hi there" therefore
            ' yields a quote followed by Hi there.
            For x = 1 To Len(Command())
                If Mid(Command(), x, 1) = Chr(34) Then
                    q = q + 1
                End If
                If q = 1 Then
                    msg = msg + Mid(Command(), x, 1)
                End If
            Next
            ' Removes the copied opening quote; the length 10000 only bounds how much text Mid
            ' takes.
            If Mid(msg, 1, 1) = Chr(34) Then
                msg = Mid(msg, 2, 10000)
            End If

        Catch
            writelog(2, "Unable to configure serial port")
            If (SerialPort.IsOpen) Then
                Try
                    Thread.Sleep(1000)
                    SerialPort.Close()
                    SerialPort.Dispose()
                Catch
                End Try
            End If
            Console.WriteLine(10)
            System.Environment.Exit(10)
        End Try

        If (SerialPort.IsOpen) Then
            Try
                Thread.Sleep(1000)
                SerialPort.Close()
                SerialPort.Dispose()
            Catch
            End Try
        End If


        ' Each check runs on its own, so several missing inputs are all logged before the exit
        ' with code 4.
        If pnumber = "" Or pnumber = " " Then
            writelog(2, "Missing cell phone number")
            errcode = 4
        End If

        If comport = "" Or comport = " " Then
            writelog(2, "Missing com port")
            errcode = 4
        End If

        If msg = "" Or msg = " " Then
            writelog(2, "Missing message")
            errcode = 4
        End If

        writelog(2, msg & " " & Len(msg).ToString)
        ' The port is opened only when all inputs are present; a failure to open sets code 10,
        ' which the loop below reports.
        If errcode = 0 Then
            Try
                SerialPort.PortName = comport
                SerialPort.Open()
            Catch
                writelog(2, "Unable to open comm port " & comport)
                errcode = 10
            End Try
        End If

        tm = 0
        pstatus = 0
        tmrMain.Enabled = True
        ' The timer sets code 9 at tm = 30, so in most runs the loop exits through that code
        ' before tm reaches 33; the 1 ms sleep keeps the polling from spinning the CPU.
        While tm < 33
            If errcode <> 0 Then
                GC.Collect()
                If (SerialPort.IsOpen) Then
                    Try
                        Thread.Sleep(1000)
                        SerialPort.Close()
                        SerialPort.Dispose()
                    Catch
                    End Try
                End If
                Console.WriteLine(errcode)
                System.Environment.Exit(errcode)
            End If
            Thread.Sleep(1)
        End While
        GC.Collect()
        If (SerialPort.IsOpen) Then
            Try
                Thread.Sleep(1000)
                SerialPort.Close()
                SerialPort.Dispose()
            Catch
            End Try
        End If


    End Sub
    Public Sub GetInstallationPath()
        Try

            Dim brilaVikRegistryKey As Microsoft.Win32.RegistryKey

            brilaVikRegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik", True)
            InstallationPath = brilaVikRegistryKey.GetValue("InstallationPath") + "brilaVik SMS Server\"
        Catch

        End Try
    End Sub
    Public Sub regis()
        Try
            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik\brilaVik SMS Server\")
            Try
                If key.GetValue("SMSMode") = 1 Then SMSMode = 1
            Catch ex As Exception

            End Try
            key = Nothing
        Catch
        End Try
    End Sub


    Public Sub tmrMain_Elapsed(ByVal source As Object, ByVal e As ElapsedEventArgs)
        tm = tm + 1

        ' Thirty ticks give about thirty seconds for the whole exchange with the modem.
        If tm = 30 Then
            writelog(2, "Time out SSTP")
            errcode = 9
        End If




        ' pstatus moves to 1 at once, so this starting block runs only on one tick, and it also
        ' clears any error code set before it.
        If SerialPort.IsOpen And pstatus = 0 Then
            errcode = 0
            pstatus = 1
            Select Case SMSMode
                Case 0
                    rununicode.EncodeOutgoingSMS(pnumber, msg, clsPDUEncode.enumDestination.National)
                    writecom("AT+CMGF=0")
                    Exit Select
                Case 1 'CDMA

                    ' The CDMA payload is the number twice, the fixed fields, and then the message
                    ' as hex bytes in the windows-1255 encoding.
                    CDMAMessage = pnumber & "," & pnumber & ",4098,0,7," & ReformatHebrewOnly(msg)

                    writecom("AT$$HDR_MODE=0")
                    Exit Select
                Case Else
            End Select

        End If
    End Sub


    Private Sub SerialPort_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort.DataReceived
        Dim strNew As String = SerialPort.ReadExisting

        strBigMessage += strNew

        ' InStr returns the match position, so the condition is true when either text appears
        ' anywhere in the buffer.
        If InStr(strBigMessage, "OK" & vbCrLf) Or InStr(strBigMessage, "AT+CMGS=") Then
            Select Case SMSMode
                Case 0
                    Select Case pstatus
                        Case 1
                            ' The OK to the mode command leads to AT+CMGS with pdn as its
                            ' argument.
                            pstatus = 2
                            strBigMessage = ""
                            writelog(2, "")
                            writelog(2, "Sending PDU Number " & pdn.ToString)
                            writecom("AT+CMGS=" & pdn)
                        Case 2
                            ' The modem's reply to AT+CMGS leads to the PDU body, which writecom2
                            ' ends with Ctrl-Z.
                            pstatus = 3
                            strBigMessage = ""
                            writelog(2, "Sending PDUE Message " & pdmsg.ToString)
                            writelog(2, "")
                            writecom2(pdmsg)
                        Case 3
                            ' The reply after the body marks success, and the process ends with
                            ' exit code 1.
                            Try
                                SerialPort.Close()
                            Catch
                            End Try
                            writelog(2, "Message Sent")

                            If (SerialPort.IsOpen) Then
                                Try
                                    Thread.Sleep(1000)
                                    SerialPort.Close()
                                    SerialPort.Dispose()
                                Catch
                                End Try
                            End If
                            GC.Collect()
                            Console.WriteLine(1)
                            System.Environment.Exit(1)
                    End Select
                Case 1 'CDMA
                    Select Case pstatus
                        Case 1
                            ' CDMA has no separate length step, so the whole send goes out in one
                            ' command and the state moves from 1 directly to 3.
                            pstatus = 3
                            strBigMessage = ""
                            writelog(2, "")
                            writelog(2, "Sending Number " & pnumber)
                            writecom("AT$$MOSEND=" & CDMAMessage)

                            writelog(2, "Sending  Message " & msg)
                            writelog(2, "")

                        Case 3
                            Try
                                SerialPort.Close()
                            Catch
                            End Try
                            writelog(2, "Message Sent")

                            If (SerialPort.IsOpen) Then
                                Try
                                    Thread.Sleep(1000)
                                    SerialPort.Close()
                                    SerialPort.Dispose()
                                Catch
                                End Try
                            End If
                            GC.Collect()
                            Console.WriteLine(1)
                            System.Environment.Exit(1)
                    End Select

            End Select


        End If
    End Sub

    Public Sub writecom(ByVal msg As String)
        Try
            With SerialPort
                ' Adds the CR that ends an AT command, then waits one second so the modem can
                ' respond; write errors are swallowed.
                If .IsOpen Then .Write(msg & cstCR) : Thread.Sleep(1000)
            End With
        Catch
        End Try
    End Sub
    Public Sub writecom2(ByVal msg As String)
        ' Chr(26) is Ctrl-Z, which ends the message text entered after AT+CMGS.
        Dim cr As String = Chr(26)
        Try

            With SerialPort
                If .IsOpen Then .Write(msg & cr) : Thread.Sleep(1000)
            End With
        Catch
        End Try
    End Sub
    Public Sub writelog(ByVal LogType As Integer, ByVal LogMessage As String)
        Try
            ' Logging failures are ignored so that they never stop the send.
            brilaVik.Logger.TextLogger.Append(LogType, LogMessage)
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Applies the Hebrew character fix, converts the result to windows-1255 bytes and returns them
    ''' as uppercase hex; for example, bytes 41 and 42 give "41-42", which becomes "4142".
    ''' </summary>
    Private Function ReformatHebrew(ByVal sText As String) As String

        Dim acTemp() As Char
        acTemp = sText.ToCharArray()
        System.Array.Reverse(acTemp)

        Dim sTemp As String = BidiTextHelper.HebrewHelper.FixHebrewChars(sText)

        Dim bTemp() As Byte

        Dim encTemp7 = System.Text.Encoding.GetEncoding("windows-1255")

        bTemp = System.Text.Encoding.Convert(
         System.Text.Encoding.Unicode, encTemp7,
         System.Text.Encoding.Unicode.GetBytes(sTemp))

        Return BitConverter.ToString(bTemp).Replace("-", "")

    End Function

    ''' <summary>
    ''' Works like ReformatHebrew but uses FixHebrewOnly; the CDMA path uses this form to build its
    ''' payload.
    ''' </summary>
    Private Function ReformatHebrewOnly(ByVal sText As String) As String

        Dim acTemp
        acTemp = sText.ToCharArray()
        System.Array.Reverse(acTemp)

        Dim sTemp As String = BidiTextHelper.HebrewHelper.FixHebrewOnly(sText)

        Dim bTemp() As Byte

        Dim encTemp7 = System.Text.Encoding.GetEncoding("windows-1255")
        bTemp = System.Text.Encoding.Convert(
         System.Text.Encoding.Unicode, encTemp7,
         System.Text.Encoding.Unicode.GetBytes(sTemp))

        Return BitConverter.ToString(bTemp).Replace("-", "")

    End Function

    ''' <summary>
    ''' Returns the characters in reverse order, so "abc" becomes "cba".
    ''' </summary>
    Public Function ReverseString(ByVal targetString As String) As String
        Dim targetChar() As Char = targetString.ToCharArray()
        Array.Reverse(targetChar)
        Return New String(targetChar)
    End Function
End Module
