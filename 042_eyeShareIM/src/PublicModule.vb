' Process-wide state shared by the forms: reply fields, settings read from Conf.ini,
' install-relative paths and untyped queues. module_post_load must run first, because it resolves
' InstallationPath and derives WavePath, DataFilePath and ConfFilePath from it. LoadConfFile then
' reads ConfFilePath or creates it with defaults. SaveFile decodes base64 payloads into the Waves
' folder, and the two dictionary converters encode key/value maps as one delimited string. Most
' helpers swallow their own exceptions, so a failure shows up as defaults or a missing file rather
' than an error.
Imports brilaVik.Logger
Imports System.IO
Imports Microsoft.Win32


Module PublicModule

    ''' <summary>
    ''' Written by the Messages form: 0 when ButtonAdv1 closes it, 1 when ButtonAdv2 does; closing
    ''' it any other way leaves the previous value.
    ''' </summary>
    Public questionvalue As Integer = 0
    Public Result As String
    Public BuildNumber As String = "3.6"
    Public port1 As Integer = 11008
    Public sockettimeout As Integer = 5
    ''' <summary>
    ''' Cleared on every load of that form, so it stays empty unless ButtonAdv1 closed it.
    ''' </summary>
    Public MyMessage As String = "" 'Used to post message from Message form
    Public fso As Object
    Public txtfile As Object


    'Configuration file variables
    Public popup As Integer = 0
    Public soundalert As Integer = 0
    Public alertfile As String
    Public alertvolume As Integer
    Public speechmessage As Integer
    Public messagerepeat As Integer
    Public messagetimeout As Integer
    Public historyrecords As Integer
    Public eyeShareServerIP As String
    Public acceptpopup As Integer = 0
    Public declinepopup As Integer = 0
    Public ModuleInfoDictionary As New Dictionary(Of String, String)

    Public ChannelLock As New Object

    Public OutgoingMessageQueue As New Queue

    Public IncomingMessageQueue As New Queue

    Public SendServerAcknowledgeMessageQueue As New Queue

    Public PlayList As New Queue

    Public InstallationPath As String = ""

    Public WavePath As String = ""

    Public DataFilePath As String = ""


    Public ConfFilePath As String = ""


    ''' <summary>
    ''' Each path below is built from InstallationPath, so GetInstallationPath has to run before any
    ''' of them.
    ''' </summary>
    Public Sub module_post_load()

        GetInstallationPath()
        WavePath = Path.Combine(InstallationPath, "Waves")
        ' The Waves folder is wiped and recreated on every call, so sound files saved by SaveFile
        ' in an earlier run are gone afterwards.
        If Directory.Exists(WavePath) Then
            Directory.Delete(WavePath, True)
        End If
        If Directory.Exists(WavePath) = False Then
            Directory.CreateDirectory(WavePath)
        End If
        ' Makes relative file names used elsewhere resolve against the install folder rather than
        ' the launch folder.
        System.IO.Directory.SetCurrentDirectory(InstallationPath)
        DataFilePath = Path.Combine(InstallationPath, "Data.dat")
        ConfFilePath = Path.Combine(InstallationPath, "Conf.ini")


    End Sub

    ''' <summary>
    ''' An absent registry key falls back to the default folder; any other failure leaves InstallationPath as it was.
    ''' </summary>
    Public Sub GetInstallationPath()
        Try
            'Test if InstallationPath is specified in the registry,If -It is- then link it.
            Dim regKey As RegistryKey
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\eyeShare", False)
            ' A missing value gives Nothing, which VB's string comparison treats as equal to "",
            ' so the default folder is used.
            If regKey IsNot Nothing Then InstallationPath = regKey.GetValue("InstallationPath")
            If InstallationPath = "" Then
                InstallationPath = "C:\Program Files\eyeShare\"

            End If
            InstallationPath = Path.Combine(InstallationPath, "eyeShare IM")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Needs ConfFilePath set by module_post_load. With no file, defaults are written and applied;
    ''' with an unreadable or empty file, the same defaults are applied without writing; otherwise
    ''' each recognised line overrides its field, and fields with no line keep their current values.
    ''' </summary>
    Public Sub LoadConfFile()
        Try
            Dim ReadData As String = ""
            If System.IO.File.Exists(ConfFilePath) = False Then
                ReadData += "PopUP = 1" & vbCrLf
                ReadData += "SoundAlert = 1" & vbCrLf
                ReadData += "Alertfile = " & Path.Combine(InstallationPath, "alarm.wav").ToString & vbCrLf
                ReadData += "AlertVolume = 50" & vbCrLf
                ReadData += "SpeechMessage = 0" & vbCrLf
                ' The Speech lines are written for completeness but the reader below has no case
                ' for them, so they never reach a field.
                ReadData += "SpeechType = " & vbCrLf
                ReadData += "SpeechVolume = 50" & vbCrLf
                ReadData += "SpeechSpeed = 0" & vbCrLf
                ReadData += "MessageRepeat = 1" & vbCrLf
                ReadData += "MessageTimeout = 120" & vbCrLf
                ReadData += "HistoryRecords = 100" & vbCrLf
                ReadData += "AcceptPopUP = 1" & vbCrLf
                ReadData += "DeclinePopUP = 1" & vbCrLf
                Try
                    ' A failed write is ignored; the defaults below are still applied for this
                    ' run.
                    IO.File.AppendAllText(ConfFilePath, ReadData)
                Catch
                End Try
                popup = 1
                soundalert = 1
                alertfile = Path.Combine(InstallationPath, "alarm.wav")
                alertvolume = 50
                speechmessage = 0
                messagerepeat = 1
                messagetimeout = 120
                historyrecords = 100
                acceptpopup = 1
                declinepopup = 1
            Else
                Try
                    Dim sr As StreamReader = New StreamReader(ConfFilePath)
                    ' If reading fails, ReadData stays empty and the else branch falls back to
                    ' defaults.
                    ReadData = sr.ReadToEnd()
                    sr.Close()
                Catch ex As Exception
                End Try

                If ReadData <> "" Then
                    Dim TheArray As Array
                    Dim TheArray2 As Array
                    TheArray = Split(ReadData, vbCrLf)
                    For Each data_row In TheArray
                        Try
                            ' Keys must match exactly, case included, and be separated by " = "
                            ' with one space each side; "PopUP=1" matches no case and is skipped.
                            ' A matched key with no " = " throws on index 1, and only that row is
                            ' dropped.
                            TheArray2 = Split(data_row, " = ")
                            Select Case TheArray2(0)
                                Case "PopUP"
                                    ' Val reads leading digits and ignores the rest: "50%" gives
                                    ' 50 and "off" gives 0.
                                    popup = Val(TheArray2(1))
                                Case "SoundAlert"
                                    soundalert = Val(TheArray2(1))
                                Case "Alertfile"
                                    alertfile = TheArray2(1)
                                Case "AlertVolume"
                                    alertvolume = Val(TheArray2(1))
                                Case "SpeechMessage"
                                    speechmessage = Val(TheArray2(1))
                                Case "MessageRepeat"
                                    messagerepeat = Val(TheArray2(1))
                                Case "MessageTimeout"
                                    messagetimeout = Val(TheArray2(1))
                                Case "HistoryRecords"
                                    historyrecords = Val(TheArray2(1))
                                Case "AcceptPopUP"
                                    acceptpopup = Val(TheArray2(1))
                                Case "DeclinePopUP"
                                    declinepopup = Val(TheArray2(1))
                            End Select
                        Catch
                        End Try
                    Next

                Else
                    popup = 1
                    soundalert = 1
                    alertfile = Path.Combine(InstallationPath, "alarm.wav")
                    alertvolume = 50
                    speechmessage = 0
                    messagerepeat = 1
                    messagetimeout = 120
                    historyrecords = 100
                    acceptpopup = 1
                    declinepopup = 1
                End If
            End If
        Catch
        End Try
    End Sub


    Public Sub writelog(ByVal LogType As Integer, ByVal LogMessage As String)
        Try
            ' Logger failures are swallowed so logging can never stop the caller.
            TextLogger.Append(LogType, LogMessage)
        Catch
        End Try
    End Sub
    Public Sub SaveFile(ByVal filename As String, ByVal filedata As String)
        Try
            ' Both paths are normalised with GetFullPath so ".." segments are resolved before the
            ' check.
            Dim WaveFolder As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(InstallationPath, "Waves"))
            Dim TheFilePath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(WaveFolder, filename))
            ' The trailing separator keeps a sibling such as "WavesOld" from passing the prefix
            ' test.
            Dim FolderPrefix As String = WaveFolder.TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
            ' A name like "..\x.wav" resolves to the install folder itself, fails this test and is
            ' silently not written.
            If Not TheFilePath.StartsWith(FolderPrefix, StringComparison.OrdinalIgnoreCase) Then
                Exit Sub
            End If
            ' The old file is removed before decoding, so a payload that is not valid base64
            ' leaves no file at all.
            If (System.IO.File.Exists(TheFilePath)) Then
                System.IO.File.Delete(TheFilePath)
            End If
            Dim fileBytes As Byte() = FromBase64(filedata)
            System.IO.File.WriteAllBytes(TheFilePath, fileBytes)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Produces "key&lt;Value&gt;value&lt;CBCRLF&gt;" per entry; {"A":"1","B":""} becomes
    ''' "A&lt;Value&gt;1&lt;CBCRLF&gt;", since empty values are dropped. A Nothing value throws on
    ''' ToString and that entry alone is skipped.
    ''' </summary>
    Public Function ConvertDictionaryToString(ByVal TheDictionary As Dictionary(Of String, String)) As String
        Dim TheString As String = ""
        Try
            For Each key As Object In TheDictionary.Keys
                Try
                    If TheDictionary.Item(key).ToString <> "" Then
                        TheString = TheString + key + "<Value>" + TheDictionary.Item(key).ToString + "<CBCRLF>"
                    End If
                Catch
                End Try
            Next
        Catch
        End Try
        Return TheString
    End Function
    ''' <summary>
    ''' Inverse of ConvertDictionaryToString. A line without "&lt;Value&gt;" or a repeated key
    ''' throws, and the outer Catch then returns the entries added up to that point.
    ''' </summary>
    Public Function ConvertStringToDictionary(ByVal TheString As String) As Dictionary(Of String, String)
        Dim TheDictionary As New Dictionary(Of String, String)
        Try
            Dim TheStringArray1 As Array
            Dim TheStringArray2 As Array
            TheStringArray1 = Split(TheString, "<CBCRLF>")
            For Each StringLine As String In TheStringArray1
                TheStringArray2 = Split(StringLine, "<Value>")
                ' The trailing "<CBCRLF>" leaves an empty last piece; this test skips it, along
                ' with a lone line break.
                If TheStringArray2(0) <> "" And TheStringArray2(0) <> vbCrLf Then
                    ' Any text after a second "<Value>" in the same line is discarded, because
                    ' only index 1 is stored.
                    TheDictionary.Add(TheStringArray2(0), TheStringArray2(1))
                End If
            Next
        Catch
        End Try
        Return TheDictionary
    End Function
    Public Function ToBase64(ByVal data As Byte()) As String
        If data Is Nothing Then
            Throw New ArgumentNullException("data")
        End If

        Dim encoded As String = Convert.ToBase64String(data)
        Return encoded
    End Function
    ''' <summary>
    ''' Unlike the other helpers this one throws on bad input, a FormatException for malformed text,
    ''' which SaveFile catches.
    ''' </summary>
    Public Function FromBase64(ByVal base64 As String) As Byte()
        If base64 Is Nothing Then
            Throw New ArgumentNullException("base64")
        End If

        Dim data As Byte() = Convert.FromBase64String(base64)
        Return data
    End Function
End Module
