Imports System.IO
Imports System.Threading
Imports System.Xml

''' <summary>
''' Each public entry point takes a message dictionary whose "Subject" entry is a serialized
''' parameter set, which Helpers.ConvertStringToDictionary turns into a key/value dictionary.
''' Workers answer by writing a schema-bearing DataTable XML into the message's "ExecutionResult"
''' entry. They then enqueue the same dictionary onto BrilaVikExecuteServer.IncomingMessageQueue, so
''' results travel back on the message object rather than through return values.
''' </summary>
Module Windows_Files
    ''' <summary>
    ''' Picks the worker by asking Helpers.ISRunnningLocal whether the Subject's HostName names this
    ''' machine, hands the message to the thread pool and returns at once. The caller learns the
    ''' outcome only when the worker enqueues the message. A Subject without HostName raises
    ''' KeyNotFoundException here, on the caller's thread, before anything is queued, so no reply is
    ''' produced.
    ''' </summary>
    Public Function WriteFile(ByVal NewMessage As Dictionary(Of String, String)) As String
        Dim _c As Dictionary(Of String, String) = DirectCast(Helpers.ConvertStringToDictionary(NewMessage.Item("Subject")), Dictionary(Of String, String))
        If Helpers.ISRunnningLocal(_c.Item("HostName")) Then
            ThreadPool.QueueUserWorkItem(AddressOf WriteFileLocal, NewMessage)
        Else
            ThreadPool.QueueUserWorkItem(AddressOf WriteFileRemote, NewMessage)
        End If
    End Function
    ''' <summary>
    ''' Same local/remote dispatch as WriteFile, for building a spreadsheet from DataTable XML
    ''' carried in the Subject's Value.
    ''' </summary>
    Public Function WriteXLS(ByVal NewMessage As Dictionary(Of String, String)) As String
        Dim _c As Dictionary(Of String, String) = DirectCast(Helpers.ConvertStringToDictionary(NewMessage.Item("Subject")), Dictionary(Of String, String))
        If Helpers.ISRunnningLocal(_c.Item("HostName")) Then
            ThreadPool.QueueUserWorkItem(AddressOf WriteXLSLocal, NewMessage)
        Else
            ThreadPool.QueueUserWorkItem(AddressOf WriteXLSRemote, NewMessage)
        End If
    End Function

    ''' <summary>
    ''' Same dispatch for the incremental reader, which resumes from the LastPosition and HashString
    ''' that a previous read returned.
    ''' </summary>
    Public Function ReadContinueFile(ByVal NewMessage As Dictionary(Of String, String)) As String
        Dim _c As Dictionary(Of String, String) = DirectCast(Helpers.ConvertStringToDictionary(NewMessage.Item("Subject")), Dictionary(Of String, String))
        If Helpers.ISRunnningLocal(_c.Item("HostName")) Then
            ThreadPool.QueueUserWorkItem(AddressOf ReadContinueFileLocal, NewMessage)
        Else
            ThreadPool.QueueUserWorkItem(AddressOf ReadContinueFileRemote, NewMessage)
        End If
    End Function
    ''' <summary>
    ''' Same dispatch for the whole-file reader, which treats spreadsheet, CSV and plain text files
    ''' differently by extension.
    ''' </summary>
    Public Function ReadFile(ByVal NewMessage As Dictionary(Of String, String)) As String
        Dim _c As Dictionary(Of String, String) = DirectCast(Helpers.ConvertStringToDictionary(NewMessage.Item("Subject")), Dictionary(Of String, String))
        If Helpers.ISRunnningLocal(_c.Item("HostName")) Then
            ThreadPool.QueueUserWorkItem(AddressOf ReadFileLocal, NewMessage)
        Else
            ThreadPool.QueueUserWorkItem(AddressOf ReadFileRemote, NewMessage)
        End If
    End Function
    ''' <summary>
    ''' Writes Value to Path on this machine, either replacing the file or appending to it, and
    ''' reports Success or the error text.
    ''' </summary>
    Public Sub WriteFileLocal(ByVal newMessage As Dictionary(Of String, String))
        Dim paramHash As Dictionary(Of String, String)
        Dim Path As String
        Dim ErrDescription As String = ""
        Dim sr As StringWriter = New StringWriter
        Dim dt As DataTable = New DataTable("resultSet")
        Try
            ' Cleared first so that a message failing part-way never carries a result left over
            ' from an earlier pass.
            newMessage.Item("ExecutionResult") = ""
            paramHash = Helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
            ' Missing keys get defaults here. A missing Path becomes empty, which makes the file
            ' call below fail and produces an Error result. Value has no default, so a missing
            ' Value also ends in the Catch.
            If Not paramHash.ContainsKey("Path") Then paramHash.Item("Path") = ""
            If Not paramHash.ContainsKey("IsAppend") Then paramHash.Item("IsAppend") = "False"

            Path = paramHash.Item("Path")
            ' Passing False keeps a last segment that contains a dot from being created as a
            ' folder. For "C:\out\log.txt" this creates C:\ and C:\out\ and leaves log.txt for the
            ' write below.
            windows_files.CreateLocalDirectory(Path, False)

            ' The test is an exact string match, so only "False" overwrites; any other value,
            ' including "false", appends. Appending here adds Value as is, with no line break in
            ' front of it.
            If paramHash.Item("IsAppend") = "False" Then IO.File.WriteAllText(Path, paramHash.Item("Value")) Else IO.File.AppendAllText(Path, paramHash.Item("Value"))
            ' The result table has one column and one row. Its name "resultSet" and the inline
            ' schema let the receiver rebuild it with DataTable.ReadXml.
            dt.Columns.Add("Result", GetType(String))
            dt.Rows.Add("Success")
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.writelog(2, "Result Success")
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        Catch
            dt.Columns.Add("Error", GetType(String))
            ErrDescription = Err.Description
            dt.Rows.Add(ErrDescription)
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            BrilaVikExecuteServer.writelog(2, String.Format("Result {0}", ErrDescription))
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Writes Value to the same path on another host. The drive letter is turned into that drive's
    ''' administrative share, which is connected with the supplied UserName and Password.
    ''' </summary>
    Public Sub WriteFileRemote(ByVal newMessage As Dictionary(Of String, String))
        Dim paramHash As Dictionary(Of String, String)
        Dim LocalFolder As String
        Dim Path As String
        Dim Remote_Path As String
        Dim ErrDescription As String = ""
        Dim sr As StringWriter = New StringWriter
        Dim dt As DataTable = New DataTable("resultSet")
        Try
            newMessage.Item("ExecutionResult") = ""
            paramHash = Helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
            If Not paramHash.ContainsKey("Path") Then paramHash.Item("Path") = ""
            If Not paramHash.ContainsKey("IsAppend") Then paramHash.Item("IsAppend") = "False"

            Path = paramHash.Item("Path")

            ' GetVolume yields the drive part of Path. An empty result means the path has no
            ' recognised drive, and the write is refused before any network work.
            Dim Volume As String = Helpers.GetVolume(paramHash.Item("Path"))
            If Volume = "" Then Throw New Exception("Unknown path")

            Remote_Path = ""
            ' Worked example: if Path is "D:\data\x.txt" and GetVolume gives "D:", Remote_Path is
            ' "D$" and LocalFolder is "D$\data\x.txt". The file below is then reached as
            ' "\\host\D$\data\x.txt".
            Remote_Path = Volume.Replace(":", "$")
            LocalFolder = paramHash.Item("Path").Replace(Volume, Remote_Path)

            ' The share is connected with an empty local name, so no drive letter is taken; the
            ' file calls afterwards use the UNC path built from HostName and LocalFolder.
            Dim WshNetwork As IWshRuntimeLibrary.WshNetwork = New IWshRuntimeLibrary.WshNetworkClass
            Try
                CType(WshNetwork, IWshRuntimeLibrary.WshNetwork).MapNetworkDrive("", "\\" + paramHash.Item("HostName") + "\" + Remote_Path, 0, paramHash.Item("UserName"), paramHash.Item("Password"))
                WshNetwork = Nothing
            Catch ex As Exception
                BrilaVikExecuteServer.writelog(2, "Unable to map network drive " & Err.Description)
                Throw New Exception("Unable to access file")
            End Try

            ' No folders are created on the remote side, so the target's parent directory must
            ' already exist there or the write throws.
            If paramHash.Item("IsAppend") = "False" Then
                IO.File.WriteAllText("\\" + paramHash.Item("HostName") + "\" + LocalFolder, paramHash.Item("Value"))
            Else
                ' Unlike the local writer, appending to an existing remote file first adds a CRLF
                ' so that Value starts on a new line. A missing file is created holding Value
                ' alone.
                If IO.File.Exists("\\" + paramHash.Item("HostName") + "\" + LocalFolder) Then
                    IO.File.AppendAllText("\\" + paramHash.Item("HostName") + "\" + LocalFolder, vbCrLf + paramHash.Item("Value"))
                Else
                    IO.File.AppendAllText("\\" + paramHash.Item("HostName") + "\" + LocalFolder, paramHash.Item("Value"))
                End If
            End If
            dt.Columns.Add("Result", GetType(String))
            dt.Rows.Add("Success")
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.writelog(2, "Result Success")
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        Catch
            dt.Columns.Add("Error", GetType(String))
            ErrDescription = Err.Description
            dt.Rows.Add(ErrDescription)
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            BrilaVikExecuteServer.writelog(2, String.Format("Result {0}", ErrDescription))
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Creates each folder along a backslash-separated path, one cumulative prefix at a time.
    ''' Example: with OverrideComa False, "C:\a\b\f.txt" creates "C:\", "C:\a\" and "C:\a\b\" and
    ''' skips "f.txt". With OverrideComa True it also creates a folder named "f.txt".
    ''' </summary>
    Public Sub CreateLocalDirectory(ByVal Path As String, ByVal OverrideComa As Boolean)
        Dim PathSplit() As String = Split(Path, "\")
        Dim _c As String
        _c = ""
        For i = 0 To PathSplit.Length - 1
            ' The walk stops at the first empty segment. A path starting with "\\" therefore
            ' creates nothing, and a doubled or trailing backslash ends the walk at that point.
            If PathSplit(i).Trim = "" Then Exit For
            If i = PathSplit.Length - 1 Then
                ' Only the final segment is tested, and only for a dot anywhere in it. A last
                ' folder name such as "v1.2" is therefore treated as a file name unless
                ' OverrideComa is True.
                If Not OverrideComa Then
                    If PathSplit(i).ToString.Contains(".") Then
                        Continue For
                    End If
                End If
            End If
            _c += PathSplit(i) + "\"
            ' Directory.CreateDirectory does not fail for a folder that already exists, so
            ' existing levels are simply passed over.
            IO.Directory.CreateDirectory(_c)
        Next
    End Sub
    ''' <summary>
    ''' Makes a folder on HostName by starting "cmd /c mkdir" there through WMI's
    ''' Win32_Process.Create, after connecting to root\cimv2 with the Subject's UserName and
    ''' Password. It runs on the calling thread, enqueues nothing and returns no result.
    ''' </summary>
    Public Sub CreateRemoteDirectory(ByVal Path As String, ByVal newMessage As Dictionary(Of String, String))
        Dim objWMIService = CreateObject("WbemScripting.SWbemLocator")
        Dim paramHash As Dictionary(Of String, String) = Helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
        If Not paramHash.ContainsKey("Arguments") Then paramHash.Item("Arguments") = ""
        If Not paramHash.ContainsKey("Command") Then paramHash.Item("Command") = ""
        Dim objSWbemServices
        Dim objItem
        Dim objStartup
        Dim objConfig

        Dim strComputer As String = "c:\"
        Dim strCommand As String = ""
        Dim objProcess
        Dim ErrorCode

        ' ConnectServer and the calls after it are late-bound COM calls, so member names are
        ' resolved only at run time.
        objSWbemServices = objWMIService.ConnectServer(paramHash.Item("HostName"), "root\cimv2", paramHash.Item("UserName"), paramHash.Item("Password"))
        objSWbemServices.Security_.AuthenticationLevel = 6
        ' A Win32_ProcessStartup instance carries window settings for the new process and is
        ' passed as the third argument to Create.
        objConfig = objSWbemServices.Get("Win32_ProcessStartup")
        objStartup = objConfig.SpawnInstance_
        objStartup.ShowWindow = 1
        ' Double quotes are removed from Path before it is wrapped in one pair of quotes, so a
        ' path with spaces stays a single argument. Example: C:\My Data becomes cmd /c mkdir
        ' "C:\My Data".
        strCommand = "cmd /c mkdir """ + Replace(Path, """", "") + """"
        objProcess = objSWbemServices.Get("Win32_Process")
        ' Win32_Process.Create takes the command line, the working directory on the remote host
        ' (here "c:\"), the startup settings and an output for the new process id.
        ErrorCode = objProcess.Create(strCommand, strComputer, objStartup, objItem)

    End Sub

    ''' <summary>
    ''' Builds a workbook on this machine from a DataTable serialized as XML in the Subject's Value
    ''' and saves it to Path, replacing any existing file.
    ''' </summary>
    Public Sub WriteXLSLocal(ByVal newMessage As Dictionary(Of String, String))
        Dim paramHash As Dictionary(Of String, String)
        Dim FullExcelPath As String
        Dim ErrDescription As String = ""
        Dim sr As StringWriter = New StringWriter
        Dim dt As DataTable = New DataTable("resultSet")

        Try
            newMessage.Item("ExecutionResult") = ""
            paramHash = helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
            If Not paramHash.ContainsKey("Path") Then paramHash.Item("Path") = ""
            FullExcelPath = paramHash.Item("Path")
            ' DataTable.ReadXml needs the schema inside the XML, so Value must carry an inline
            ' schema, as this module's own results do. XML holding rows only makes it throw, and
            ' the call ends with an Error result.
            Dim stringReader As New StringReader(paramHash.Item("Value"))
            Dim DtResults As New DataTable
            ' The reader settings prohibit DTDs and set no resolver, so a document type
            ' declaration in Value makes the read fail instead of being processed.
            DtResults.ReadXml(XmlReader.Create(stringReader, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}))
            ' The old file is deleted only after Value has parsed, so a malformed Value leaves an
            ' existing workbook untouched.
            If File.Exists(FullExcelPath) Then File.Delete(FullExcelPath)

            ' The workbook and engine are released in Finally, so a failed import or save still
            ' frees them before the exception reaches the outer Catch.
            Dim engine As New Syncfusion.XlsIO.ExcelEngine
            Dim workbook As Syncfusion.XlsIO.IWorkbook = Nothing
            Try
                Dim application As Syncfusion.XlsIO.IApplication = engine.Excel
                workbook = application.Workbooks.Create(1)
                Dim sheet As Syncfusion.XlsIO.IWorksheet = workbook.Worksheets(0)
                ' The single worksheet gets the column names as its first row, with the data
                ' below, starting at the top-left cell. Autofit then sizes the rows and columns to
                ' that content.
                sheet.ImportDataTable(DtResults, True, 1, 1, -1, -1)
                sheet.UsedRange.AutofitRows()
                sheet.UsedRange.AutofitColumns()
                workbook.SaveAs(FullExcelPath)
            Finally
                If workbook IsNot Nothing Then workbook.Close()
                ' ThrowNotSavedOnDestroy is cleared before Dispose so that disposing the engine
                ' does not raise an error of its own about an unsaved workbook.
                engine.ThrowNotSavedOnDestroy = False
                engine.Dispose()
            End Try
            dt.Columns.Add("Result", GetType(String))
            dt.Rows.Add("Success")
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.writelog(2, "Result Success")
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        Catch
            dt.Columns.Add("Error", GetType(String))
            ErrDescription = Err.Description
            dt.Rows.Add(ErrDescription)
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            BrilaVikExecuteServer.writelog(2, String.Format("Result {0}", ErrDescription))
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Same workbook build as WriteXLSLocal, but saved on HostName through its administrative share
    ''' after connecting with UserName and Password. The UNC path is formed as in WriteFileRemote.
    ''' </summary>
    Public Sub WriteXLSRemote(ByVal newMessage As Dictionary(Of String, String))
        Dim paramHash As Dictionary(Of String, String)
        Dim FullExcelPath As String
        Dim LocalFolder As String
        Dim ErrDescription As String = ""
        Dim sr As StringWriter = New StringWriter
        Dim dt As DataTable = New DataTable("resultSet")

        Try
            newMessage.Item("ExecutionResult") = ""
            paramHash = helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
            If Not paramHash.ContainsKey("Path") Then paramHash.Item("Path") = ""
            FullExcelPath = paramHash.Item("Path")
            Dim stringReader As New StringReader(paramHash.Item("Value"))
            Dim DtResults As New DataTable
            ' Value is parsed before the share is connected, so bad XML fails without any network
            ' access.
            DtResults.ReadXml(XmlReader.Create(stringReader, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}))
            Dim Volume As String = Helpers.GetVolume(paramHash.Item("Path"))
            If Volume = "" Then Throw New Exception("Unknown path")

            Dim Remote_Path As String = ""
            Remote_Path = Volume.Replace(":", "$")
            LocalFolder = paramHash.Item("Path").Replace(Volume, Remote_Path)

            Dim WshNetwork As IWshRuntimeLibrary.WshNetwork = New IWshRuntimeLibrary.WshNetworkClass
            Try
                CType(WshNetwork, IWshRuntimeLibrary.WshNetwork).MapNetworkDrive("", "\\" + paramHash.Item("HostName") + "\" + Remote_Path, 0, paramHash.Item("UserName"), paramHash.Item("Password"))
                WshNetwork = Nothing
            Catch ex As Exception
                BrilaVikExecuteServer.writelog(2, "Unable to map network drive " & Err.Description)
                Throw New Exception("Unable to access file")
            End Try

            ' The old remote file is removed before the new workbook is saved. Nothing creates the
            ' remote folder, so it must already exist.
            If File.Exists("\\" + paramHash.Item("HostName") + "\" + LocalFolder) Then File.Delete("\\" + paramHash.Item("HostName") + "\" + LocalFolder)

            Dim engine As New Syncfusion.XlsIO.ExcelEngine
            Dim workbook As Syncfusion.XlsIO.IWorkbook = Nothing
            Try
                Dim application As Syncfusion.XlsIO.IApplication = engine.Excel
                workbook = application.Workbooks.Create(1)
                Dim sheet As Syncfusion.XlsIO.IWorksheet = workbook.Worksheets(0)
                sheet.ImportDataTable(DtResults, True, 1, 1, -1, -1)
                sheet.UsedRange.AutofitRows()
                sheet.UsedRange.AutofitColumns()
                workbook.SaveAs("\\" + paramHash.Item("HostName") + "\" + LocalFolder)
            Finally
                If workbook IsNot Nothing Then workbook.Close()
                engine.ThrowNotSavedOnDestroy = False
                engine.Dispose()
            End Try
            dt.Columns.Add("Result", GetType(String))
            dt.Rows.Add("Success")
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.writelog(2, "Result Success")
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        Catch
            dt.Columns.Add("Error", GetType(String))
            ErrDescription = Err.Description
            dt.Rows.Add(ErrDescription)
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            BrilaVikExecuteServer.writelog(2, String.Format("Result {0}", ErrDescription))
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the part of a file added since the last call, using
    ''' brilaVik.Utilities.PersistentTextReader and a position/hash pair that each reply hands back
    ''' for the next request. CSV files come back with their header fields as column names; other
    ''' files come back as one Result row per line.
    ''' </summary>
    Public Sub ReadContinueFileLocal(ByVal newMessage As Dictionary(Of String, String))
        Dim paramHash As Dictionary(Of String, String)
        Dim ErrDescription As String = ""
        Dim sr As StringWriter = New StringWriter
        Dim dt As DataTable = New DataTable("resultSet")
        Try
            newMessage.Item("ExecutionResult") = ""
            paramHash = Helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
            ' On a first call there is no LastPosition or HashString, so the read starts from
            ' position 0 with no stored hash.
            If Not paramHash.ContainsKey("LastPosition") Then paramHash.Item("LastPosition") = 0
            If Not paramHash.ContainsKey("HashString") Then paramHash.Item("HashString") = Nothing
            Dim _ln As Long
            Dim Ln As String
            Dim CurrentHash As String = ""

            ' The extension test uses the last four characters after lower-casing, so "DATA.CSV"
            ' also takes the CSV path.
            If Microsoft.VisualBasic.Right(LCase(paramHash.Item("Path")), 4) = ".csv" Then
                ' A first reader, opened at the file's start, supplies the header line, and its
                ' fields become the table's columns. This runs on every call, including resumed
                ' ones, so the columns always come from the file's current first line.
                Using PTR As New brilaVik.Utilities.PersistentTextReader(paramHash.Item("Path"))
                    Ln = PTR.ReadLine(CurrentHash, _ln)
                    Dim _fields() As String = DecodeCSV(Ln)
                    For Each oneField As String In _fields
                        dt.Columns.Add(oneField, GetType(String))
                    Next
                    ' On a first call, the position and hash that ReadLine wrote after the header
                    ' become the starting point, so the header is not read again as a data row. A
                    ' position supplied by the caller is kept as is.
                    If paramHash.Item("LastPosition") = 0 Then paramHash.Item("LastPosition") = _ln
                    If paramHash.Item("HashString") = Nothing Then paramHash.Item("HashString") = CurrentHash
                End Using


                ' The second reader resumes at LastPosition with HashString. Each line is split by
                ' DecodeCSV, and its fields fill the row's columns in order. A line with more
                ' fields than the header raises an error on the first extra field, which sends the
                ' whole call to the Catch.
                Using PTR As New brilaVik.Utilities.PersistentTextReader(paramHash.Item("Path"), paramHash.Item("LastPosition"), paramHash.Item("HashString"))
                    Ln = PTR.ReadLine(CurrentHash, _ln)
                    While Ln IsNot Nothing
                        Dim _fields() As String = DecodeCSV(Ln)
                        Dim drNew As DataRow = Nothing
                        Dim counter As Integer = 0
                        drNew = dt.NewRow
                        For Each oneField As String In _fields
                            drNew.Item(counter) = oneField.ToString
                            counter += 1
                        Next

                        If Not drNew Is Nothing Then dt.Rows.Add(drNew)
                        Ln = PTR.ReadLine(CurrentHash, _ln)
                    End While
                End Using
            Else
                ' Non-CSV files have no header pass. The read starts at the caller's LastPosition
                ' (0 on a first call), and each line becomes one row of the single Result column.
                Using PTR As New brilaVik.Utilities.PersistentTextReader(paramHash.Item("Path"), paramHash.Item("LastPosition"), paramHash.Item("HashString"))
                    Ln = PTR.ReadLine(CurrentHash, _ln)
                    dt.Columns.Add("Result", GetType(String))
                    While Ln IsNot Nothing
                        dt.Rows.Add(Ln)
                        Ln = PTR.ReadLine(CurrentHash, _ln)
                    End While
                End Using
            End If
            ' Whatever ReadLine last wrote into _ln and CurrentHash is put on the message itself,
            ' not into Subject, as the point from which the next call continues.
            newMessage.Item("LastPosition") = _ln
            newMessage.Item("HashString") = CurrentHash


            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        Catch
            dt.Columns.Add("Error", GetType(String))
            ErrDescription = Err.Description
            dt.Rows.Add(ErrDescription)
            newMessage.Item("ExecutionResultPlain") = ErrDescription
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Same incremental read as ReadContinueFileLocal, but against a file on HostName, reached
    ''' through its administrative share after connecting with the Subject's credentials.
    ''' </summary>
    Public Sub ReadContinueFileRemote(ByVal newMessage As Dictionary(Of String, String))
        Dim paramHash As Dictionary(Of String, String)
        Dim LocalFolder As String
        Dim ErrDescription As String = ""
        Dim sr As StringWriter = New StringWriter
        Dim dt As DataTable = New DataTable("resultSet")
        Try
            newMessage.Item("ExecutionResult") = ""
            paramHash = helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
            If Not paramHash.ContainsKey("LinesToRead") OrElse paramHash.Item("LinesToRead") = 0 Then paramHash.Item("LinesToRead") = 100000
            If Not paramHash.ContainsKey("LineFilter") Then paramHash.Item("LineFilter") = ""
            If Not paramHash.ContainsKey("ReadingDirection") Then paramHash.Item("ReadingDirection") = "Top"
            ' As in the local version, a missing LastPosition means reading from the start and a
            ' missing HashString means no stored hash.
            If Not paramHash.ContainsKey("LastPosition") Then paramHash.Item("LastPosition") = 0
            If Not paramHash.ContainsKey("HashString") Then paramHash.Item("HashString") = Nothing

            Dim Volume As String = Helpers.GetVolume(paramHash.Item("Path"))
            ' A path without a recognised drive fails with "Unknown file" before any connection is
            ' tried.
            If Volume = "" Then Throw New Exception("Unknown file")

            Dim Remote_Path As String = ""
            Remote_Path = Volume.Replace(":", "$")
            ' Example: Path "C:\logs\a.csv" with volume "C:" gives LocalFolder "C$\logs\a.csv",
            ' which is opened below as "\\HostName\C$\logs\a.csv".
            LocalFolder = paramHash.Item("Path").Replace(Volume, Remote_Path)

            Dim WshNetwork As IWshRuntimeLibrary.WshNetwork = New IWshRuntimeLibrary.WshNetworkClass
            Try
                CType(WshNetwork, IWshRuntimeLibrary.WshNetwork).MapNetworkDrive("", "\\" + paramHash.Item("HostName") + "\" + Remote_Path, 0, paramHash.Item("UserName"), paramHash.Item("Password"))
                WshNetwork = Nothing
            Catch ex As Exception
                BrilaVikExecuteServer.writelog(2, "Unable to map network drive " & Err.Description)
                Throw New Exception("Unable to access file")
            End Try

            Dim _ln As Long
            Dim Ln As String
            Dim CurrentHash As String = ""
            If Microsoft.VisualBasic.Right(LCase(paramHash.Item("Path")), 4) = ".csv" Then
                ' Header pass as in the local reader: the first line names the columns and, on a
                ' first call, supplies the start position and hash.
                Using PTR As New brilaVik.Utilities.PersistentTextReader("\\" + paramHash.Item("HostName") + "\" + LocalFolder)
                    Ln = PTR.ReadLine(CurrentHash, _ln)
                    Dim _fields() As String = DecodeCSV(Ln)
                    For Each oneField As String In _fields
                        dt.Columns.Add(oneField, GetType(String))
                    Next
                    If paramHash.Item("LastPosition") = 0 Then paramHash.Item("LastPosition") = _ln
                    If paramHash.Item("HashString") = Nothing Then paramHash.Item("HashString") = CurrentHash
                End Using
                Using PTR As New brilaVik.Utilities.PersistentTextReader("\\" + paramHash.Item("HostName") + "\" + LocalFolder, paramHash.Item("LastPosition"), paramHash.Item("HashString"))
                    Ln = PTR.ReadLine(CurrentHash, _ln)
                    While Ln IsNot Nothing
                        Dim _fields() As String = DecodeCSV(Ln)
                        Dim drNew As DataRow = Nothing
                        Dim counter As Integer = 0
                        drNew = dt.NewRow
                        For Each oneField As String In _fields
                            drNew.Item(counter) = oneField.ToString
                            counter += 1
                        Next

                        If Not drNew Is Nothing Then dt.Rows.Add(drNew)
                        Ln = PTR.ReadLine(CurrentHash, _ln)
                    End While
                End Using
            Else
                Using PTR As New brilaVik.Utilities.PersistentTextReader("\\" + paramHash.Item("HostName") + "\" + LocalFolder, paramHash.Item("LastPosition"), paramHash.Item("HashString"))
                    Ln = PTR.ReadLine(CurrentHash, _ln)
                    dt.Columns.Add("Result", GetType(String))
                    While Ln IsNot Nothing
                        dt.Rows.Add(Ln)
                        Ln = PTR.ReadLine(CurrentHash, _ln)
                    End While
                End Using
            End If
            ' The position and hash left by the last ReadLine go back on the message for the next
            ' call.
            newMessage.Item("LastPosition") = _ln
            newMessage.Item("HashString") = CurrentHash

            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        Catch
            dt.Columns.Add("Error", GetType(String))
            ErrDescription = Err.Description
            dt.Rows.Add(ErrDescription)
            newMessage.Item("ExecutionResultPlain") = ErrDescription
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Reads a whole file on HostName through its administrative share and returns it as a table.
    ''' Spreadsheets come from their first worksheet, CSV files use the header line as columns, and
    ''' other files come back as filtered lines.
    ''' </summary>
    Public Sub ReadFileRemote(ByVal newMessage As Dictionary(Of String, String))
        Dim paramHash As Dictionary(Of String, String)
        Dim content As String
        Dim LocalFolder As String
        Dim ErrDescription As String = ""
        Dim sr As StringWriter = New StringWriter
        Dim dt As DataTable = New DataTable("resultSet")
        Try
            newMessage.Item("ExecutionResult") = ""
            paramHash = helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
            ' A missing or zero LinesToRead becomes 100000, which ParseFileContent then clamps to
            ' the file's actual line count.
            If Not paramHash.ContainsKey("LinesToRead") OrElse paramHash.Item("LinesToRead") = 0 Then paramHash.Item("LinesToRead") = 100000
            If Not paramHash.ContainsKey("LineFilter") Then paramHash.Item("LineFilter") = ""
            If Not paramHash.ContainsKey("ReadingDirection") Then paramHash.Item("ReadingDirection") = "Top"

            Dim Volume As String = Helpers.GetVolume(paramHash.Item("Path"))
            If Volume = "" Then Throw New Exception("Unknown file")

            Dim Remote_Path As String = ""
            Remote_Path = Volume.Replace(":", "$")
            LocalFolder = paramHash.Item("Path").Replace(Volume, Remote_Path)

            Dim WshNetwork As IWshRuntimeLibrary.WshNetwork = New IWshRuntimeLibrary.WshNetworkClass
            Try
                CType(WshNetwork, IWshRuntimeLibrary.WshNetwork).MapNetworkDrive("", "\\" + paramHash.Item("HostName") + "\" + Remote_Path, 0, paramHash.Item("UserName"), paramHash.Item("Password"))
                WshNetwork = Nothing
            Catch ex As Exception
                BrilaVikExecuteServer.writelog(2, "Unable to map network drive " & Err.Description)
                Throw New Exception("Unable to access file")
            End Try
            content = ""

            ' Both ".xls" and ".xlsx" take the spreadsheet branch, whatever their case, because
            ' the path is lower-cased before the test.
            If Microsoft.VisualBasic.Right(LCase(paramHash.Item("Path")), 4) = ".xls" Or Microsoft.VisualBasic.Right(LCase(paramHash.Item("Path")), 5) = ".xlsx" Then
                Dim engine As New Syncfusion.XlsIO.ExcelEngine
                Try
                    Dim application As Syncfusion.XlsIO.IApplication = engine.Excel
                    Dim Workbook As Syncfusion.XlsIO.IWorkbook
                    ' The file is first opened as an Excel 2007 workbook; if that throws, it is
                    ' opened again as Excel 97-2003. The format is found by trial rather than by
                    ' extension.
                    Try
                        Workbook = application.Workbooks.Open(("\\" + paramHash.Item("HostName") + "\" + LocalFolder), Syncfusion.XlsIO.ExcelVersion.Excel2007)
                    Catch ex As Exception
                        Workbook = application.Workbooks.Open(("\\" + paramHash.Item("HostName") + "\" + LocalFolder), Syncfusion.XlsIO.ExcelVersion.Excel97to2003)
                    End Try
                    Dim sheet As Syncfusion.XlsIO.IWorksheet = Workbook.Worksheets(0)
                    Workbook.Worksheets(0).Name = "resultSet"
                    ' Only the first worksheet is read. ExportDataTable takes its used range with
                    ' the first row as column names, and the resulting table replaces dt.
                    dt = sheet.ExportDataTable(sheet.UsedRange, Syncfusion.XlsIO.ExcelExportDataTableOptions.ColumnNames)

                    Workbook.Close()
                Finally
                    ' Dispose runs even when opening or exporting fails, and the error then
                    ' reaches the outer Catch.
                    engine.ThrowNotSavedOnDestroy = False
                    engine.Dispose()
                End Try
            ElseIf Microsoft.VisualBasic.Right(LCase(paramHash.Item("Path")), 4) = ".csv" Then
                content = GetFileContents("\\" + paramHash.Item("HostName") + "\" + LocalFolder)
                Dim counter As Integer = 0
                ' Carriage returns are removed and the text is split on line feeds, so CRLF and LF
                ' files give the same lines. Split always returns at least one element, so the
                ' header step runs even for an empty file.
                Dim ListOfLine() As String = Split(Replace(content, vbCr, ""), Chr(10))
                If ListOfLine.Length > 0 Then
                    ' Header fields become column names. A repeated header name makes Columns.Add
                    ' throw, which ends the call with an Error result.
                    Dim _fields() As String = DecodeCSV(ListOfLine(0))
                    For Each oneField As String In _fields
                        dt.Columns.Add(oneField, GetType(String))
                    Next
                    ' Each later line fills a new row field by field. A file ending in a line feed
                    ' leaves an empty last line, which DecodeCSV turns into one empty field, so a
                    ' row with an empty first value is added.
                    For i = 1 To ListOfLine.Length - 1
                        Dim _fields2() As String = DecodeCSV(ListOfLine(i))
                        Dim drNew As DataRow = Nothing
                        Dim counter2 As Integer = 0
                        drNew = dt.NewRow
                        For Each oneField As String In _fields2
                            drNew.Item(counter2) = oneField.ToString
                            counter2 += 1
                        Next
                        If Not drNew Is Nothing Then dt.Rows.Add(drNew)
                    Next
                End If
            Else
                ' Text files are read whole, then ParseFileContent applies LinesToRead, LineFilter
                ' and ReadingDirection before the lines become rows.
                content = GetFileContents("\\" + paramHash.Item("HostName") + "\" + LocalFolder)
                content = ParseFileContent(content, paramHash.Item("LinesToRead"), paramHash.Item("LineFilter"), paramHash.Item("ReadingDirection"))
                dt.Columns.Add("Result", GetType(String))
                ErrDescription = content
                ' ExecutionResultPlain gets the filtered text itself, alongside the table form in
                ' ExecutionResult.
                newMessage.Item("ExecutionResultPlain") = content


                Dim _countLn As Integer = 0

                ' The text is split on CRLF and each piece becomes a row, except a blank last
                ' piece. For "x\r\ny\r\n" the split gives "x", "y" and "", so two rows are added.
                For Each _ln In Split(content, vbCrLf)
                    _countLn += 1
                    If _countLn = Split(content, vbCrLf).Length And Trim(_ln) = "" Then Continue For
                    dt.Rows.Add(_ln)
                Next

            End If


            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            ' The log line carries the whole content for CSV and text files, and an empty string
            ' for spreadsheets, where content is never set.
            BrilaVikExecuteServer.writelog(2, String.Format("Result {0}", content))
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        Catch
            dt.Columns.Add("Error", GetType(String))
            ErrDescription = Err.Description
            dt.Rows.Add(ErrDescription)
            newMessage.Item("ExecutionResultPlain") = ErrDescription
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            BrilaVikExecuteServer.writelog(2, String.Format("Result {0}", ErrDescription))
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Local counterpart of ReadFileRemote. It reads Path directly on this machine, with the same
    ''' spreadsheet, CSV and text branches.
    ''' </summary>
    Public Sub ReadFileLocal(ByVal newMessage As Dictionary(Of String, String))
        Dim paramHash As Dictionary(Of String, String)
        Dim content As String
        Dim ErrDescription As String = ""
        Dim sr As StringWriter = New StringWriter
        Dim dt As DataTable = New DataTable("resultSet")
        Try
            newMessage.Item("ExecutionResult") = ""
            paramHash = Helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
            ' Unlike the remote reader, a missing or zero LinesToRead is stored as Nothing instead
            ' of 100000, so the text branch passes no positive line count to ParseFileContent.
            If Not paramHash.ContainsKey("LinesToRead") OrElse paramHash.Item("LinesToRead") = 0 Then paramHash.Item("LinesToRead") = Nothing
            If Not paramHash.ContainsKey("LineFilter") Then paramHash.Item("LineFilter") = ""
            If Not paramHash.ContainsKey("ReadingDirection") Then paramHash.Item("ReadingDirection") = "Top"

            content = ""

            If Microsoft.VisualBasic.Right(LCase(paramHash.Item("Path")), 4) = ".xls" Or Microsoft.VisualBasic.Right(LCase(paramHash.Item("Path")), 5) = ".xlsx" Then
                Dim engine As New Syncfusion.XlsIO.ExcelEngine
                Try
                    Dim application As Syncfusion.XlsIO.IApplication = engine.Excel
                    Dim Workbook As Syncfusion.XlsIO.IWorkbook
                    Try

                        ' Same format probing as the remote reader: Excel 2007 first, then Excel
                        ' 97-2003 if that open throws.
                        Workbook = application.Workbooks.Open(paramHash.Item("Path"), Syncfusion.XlsIO.ExcelVersion.Excel2007)
                    Catch ex As Exception
                        Workbook = application.Workbooks.Open(paramHash.Item("Path"), Syncfusion.XlsIO.ExcelVersion.Excel97to2003)
                    End Try
                    Dim sheet As Syncfusion.XlsIO.IWorksheet = Workbook.Worksheets(0)
                    Workbook.Worksheets(0).Name = "resultSet"
                    dt = sheet.ExportDataTable(sheet.UsedRange, Syncfusion.XlsIO.ExcelExportDataTableOptions.ColumnNames)

                    Workbook.Close()
                Finally
                    engine.ThrowNotSavedOnDestroy = False
                    engine.Dispose()
                End Try
            ElseIf Microsoft.VisualBasic.Right(LCase(paramHash.Item("Path")), 4) = ".csv" Then
                ' CSV handling matches the remote reader: the header line becomes columns and each
                ' later line becomes a row.
                content = GetFileContents(paramHash.Item("Path"))
                Dim counter As Integer = 0
                Dim ListOfLine() As String = Split(Replace(content, vbCr, ""), Chr(10))
                If ListOfLine.Length > 0 Then
                    Dim _fields() As String = DecodeCSV(ListOfLine(0))
                    For Each oneField As String In _fields
                        dt.Columns.Add(oneField, GetType(String))
                    Next
                    For i = 1 To ListOfLine.Length - 1
                        Dim _fields2() As String = DecodeCSV(ListOfLine(i))
                        Dim drNew As DataRow = Nothing
                        Dim counter2 As Integer = 0
                        drNew = dt.NewRow
                        For Each oneField As String In _fields2
                            drNew.Item(counter2) = oneField.ToString
                            counter2 += 1
                        Next
                        If Not drNew Is Nothing Then dt.Rows.Add(drNew)
                    Next
                End If
            Else
                ' With no line count, ParseFileContent returns the whole text when LineFilter is
                ' empty, or otherwise only the lines containing the filter.
                content = GetFileContents(paramHash.Item("Path"))
                content = ParseFileContent(content, paramHash.Item("LinesToRead"), paramHash.Item("LineFilter"), paramHash.Item("ReadingDirection"))
                dt.Columns.Add("Result", GetType(String))
                ErrDescription = content
                newMessage.Item("ExecutionResultPlain") = content


                Dim _countLn As Integer = 0

                ' A blank last piece after the CRLF split is skipped, so a trailing line break
                ' does not add an empty row.
                For Each _ln In Split(content, vbCrLf)
                    _countLn += 1
                    If _countLn = Split(content, vbCrLf).Length And Trim(_ln) = "" Then Continue For
                    dt.Rows.Add(_ln)
                Next

            End If


            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.writelog(2, String.Format("Result {0}", content))
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        Catch
            dt.Columns.Add("Error", GetType(String))
            ErrDescription = Err.Description
            dt.Rows.Add(ErrDescription)
            newMessage.Item("ExecutionResultPlain") = ErrDescription
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            BrilaVikExecuteServer.writelog(2, String.Format("Result {0}", ErrDescription))
            newMessage.Item("ExecutionResult") = sr.ToString
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the file to its end with a StreamReader and returns the text. Any failure is rethrown
    ''' as a plain Exception holding only the message, which the callers' Catch blocks read through
    ''' Err.Description.
    ''' </summary>
    Public Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String
        Try
            Dim strContents As String
            Dim objReader As System.IO.StreamReader
            objReader = New System.IO.StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch ex As Exception
            Throw New Exception(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Cuts file text down to a window of lines, to the lines containing a phrase, or both.
    ''' LinesToRead picks the first lines (ReadFrom "Top") or the last ones ("Bottom"), and
    ''' SearchPhrase keeps lines that contain it, ignoring case. With both limits off the text comes
    ''' back unchanged; otherwise a ReadFrom other than Top or Bottom yields an empty result.
    ''' </summary>
    Public Function ParseFileContent(ByVal Content As String, ByVal LinesToRead As Integer, ByVal SearchPhrase As String, ByVal ReadFrom As String) As String
        Dim _aArrayOfLine() As String
        Dim ReturnContent As String = ""
        SearchPhrase = LCase(SearchPhrase)
        Try
            ' The count is clamped to the number of CRLF-separated lines. With three lines, a
            ' request for 5 becomes 3, so the copies below stay inside the array.
            If LinesToRead > 0 Then LinesToRead = Math.Min(LinesToRead, Split(Content, vbCrLf).Length)

            ' For an Integer, Nothing equals 0, so both tests here mean "no line limit". A
            ' negative count fits none of the four modes, and the result is empty.
            If (LinesToRead = Nothing Or LinesToRead = 0) And SearchPhrase = "" Then
                ReturnContent = Content
            End If

            ' Filter-only mode keeps each line containing the phrase, followed by CRLF. Top and
            ' Bottom give the same result here because there is no window.
            If (LinesToRead = Nothing Or LinesToRead = 0) And SearchPhrase <> "" Then
                Select Case ReadFrom
                    Case "Top"
                        Dim _regex As New System.Text.RegularExpressions.Regex(System.Text.RegularExpressions.Regex.Escape(SearchPhrase))
                        _aArrayOfLine = Split(Content, vbCrLf)
                        For Each oneLn As String In _aArrayOfLine
                            Dim m As System.Text.RegularExpressions.Match = _regex.Match(oneLn)
                            Dim tmp As String = LCase(oneLn)
                            If tmp.Contains(LCase(SearchPhrase)) Then ReturnContent += oneLn + vbCrLf
                        Next
                    Case "Bottom"
                        Dim _regex As New System.Text.RegularExpressions.Regex(System.Text.RegularExpressions.Regex.Escape(SearchPhrase))
                        _aArrayOfLine = Split(Content, vbCrLf)
                        For Each oneLn As String In _aArrayOfLine
                            Dim m As System.Text.RegularExpressions.Match = _regex.Match(oneLn)
                            Dim tmp As String = LCase(oneLn)
                            If tmp.Contains(LCase(SearchPhrase)) Then ReturnContent += oneLn + vbCrLf
                        Next
                End Select

            End If
            If LinesToRead > 0 And SearchPhrase = "" Then
                Select Case ReadFrom
                    Case "Top"
                        Dim _breturnResult(LinesToRead - 1) As String
                        _aArrayOfLine = Split(Content, vbCrLf)
                        Array.Copy(_aArrayOfLine, _breturnResult, LinesToRead)
                        ReturnContent = Join(_breturnResult, vbCrLf)
                    Case "Bottom"
                        Dim _breturnResult(LinesToRead - 1) As String
                        _aArrayOfLine = Split(Content, vbCrLf)
                        Array.Copy(_aArrayOfLine, _aArrayOfLine.Length - LinesToRead, _breturnResult, 0, LinesToRead)
                        ReturnContent = Join(_breturnResult, vbCrLf)
                End Select
            End If
            ' Window then filter: the window is taken first and only its lines are tested. With
            ' Bottom and 100 lines, a match on the 101st line from the end is not returned.
            If LinesToRead > 0 And SearchPhrase <> "" Then
                Select Case ReadFrom
                    Case "Top"
                        Dim _breturnResult(LinesToRead - 1) As String
                        Dim _regex As New System.Text.RegularExpressions.Regex(System.Text.RegularExpressions.Regex.Escape(SearchPhrase))
                        _aArrayOfLine = Split(Content, vbCrLf)
                        Array.Copy(_aArrayOfLine, _breturnResult, LinesToRead)
                        For Each oneLn As String In _breturnResult
                            Dim m As System.Text.RegularExpressions.Match = _regex.Match(oneLn)
                            Dim tmp As String = LCase(oneLn)
                            If tmp.Contains(LCase(SearchPhrase)) Then ReturnContent += oneLn + vbCrLf
                        Next
                    Case "Bottom"
                        Dim _breturnResult(LinesToRead - 1) As String
                        Dim _regex As New System.Text.RegularExpressions.Regex(System.Text.RegularExpressions.Regex.Escape(SearchPhrase))
                        _aArrayOfLine = Split(Content, vbCrLf)
                        Array.Copy(_aArrayOfLine, _aArrayOfLine.Length - LinesToRead, _breturnResult, 0, LinesToRead)
                        For Each oneLn As String In _breturnResult
                            Dim m As System.Text.RegularExpressions.Match = _regex.Match(oneLn)
                            Dim tmp As String = LCase(oneLn)
                            If tmp.Contains(LCase(SearchPhrase)) Then ReturnContent += oneLn + vbCrLf
                        Next
                End Select
            End If

            ' Failures below are rethrown as a plain Exception holding just the message.
            Return ReturnContent
        Catch ex As Exception
            Throw New Exception(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Splits one CSV line into field values with a single anchored regular expression. A field is
    ''' either quoted, where commas are allowed and a doubled quote stands for one quote, or
    ''' unquoted, with no comma or quote. Example: a,"b,c","d""e" gives a, then b,c, then d"e.
    ''' </summary>
    Public Function DecodeCSV(ByVal strLine As String) As String()
        Dim strPattern As String = "^"
        strPattern += "(?:""(?<value>(?:""""|[^""\f\r])*)""|"
        strPattern += "(?<value>[^,\f\r""]*))"
        ' After each comma, spaces or tabs are skipped only before a quoted field; unquoted fields
        ' keep their leading spaces.
        strPattern += "(?:,(?:[ \t]*""(?<value>(?:""""|[^""\f\r])*)""|"
        strPattern += "(?<value>[^,\f\r""]*)))*$"

        Dim objMatch As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strLine, strPattern)
        ' A line that fits neither form, such as one with a quote inside an unquoted field, fails
        ' the match and raises "Bad CSV line".
        If objMatch.Success Then
            Dim values As System.Text.RegularExpressions.Group = _
                   objMatch.Groups("value")
            ' Each field adds one capture to the shared "value" group, in order. The first field
            ' always matches, even as an empty string, so an empty line gives one empty field and
            ' the array size is never negative.
            Dim cnt As Integer = values.Captures.Count
            Dim adicCnt As String()
            ReDim adicCnt(cnt - 1)
            For i As Integer = 0 To cnt - 1
                Dim aCapture As System.Text.RegularExpressions.Capture = _
                    values.Captures.Item(i)
                adicCnt(i) = aCapture.Value
                ' The regex captures doubled quotes as written, so they are collapsed to single
                ' quotes here.
                adicCnt(i) = adicCnt(i).Replace("""""", """")
            Next
            Return adicCnt
        Else
            Throw New System.ApplicationException( _
                "Bad CSV line: " + strLine)
        End If
    End Function
    ''' <summary>
    ''' Copies SrcPath to DstPath, overwriting any existing target, after
    ''' Executions.SharebrilaVikFolder succeeds for the source host and then for the destination
    ''' host, each with its own credentials. It works on the calling thread, not the thread pool.
    ''' </summary>
    Public Sub FileCopy(ByVal newMessage As Dictionary(Of String, String))
        Dim paramHash As Dictionary(Of String, String)
        Dim ErrDescription As String = ""
        Dim sr As StringWriter = New StringWriter
        Dim dt As DataTable = New DataTable("resultSet")
        Dim test As String = ""
        Try
            newMessage.Item("ExecutionResult") = ""
            paramHash = helpers.ConvertStringToDictionary(newMessage.Item("Subject"))
            ' The destination host is tried only when the source call returns True, and the copy
            ' runs only when both do. Each refusal gives its own message in an Error column.
            If Executions.SharebrilaVikFolder(paramHash.Item("SrcHostName"), paramHash.Item("SrcUserName"), paramHash.Item("SrcPassword")) Then
                If Executions.SharebrilaVikFolder(paramHash.Item("DstHostName"), paramHash.Item("DstUserName"), paramHash.Item("DstPassword")) Then
                    ' The paths from the Subject are passed to File.Copy exactly as given.
                    File.Copy(paramHash.Item("SrcPath"), paramHash.Item("DstPath"), True)
                    dt.Columns.Add("Result", GetType(String))
                    ErrDescription = "Success"
                Else
                    dt.Columns.Add("Error", GetType(String))
                    ErrDescription = "Access denied to target host"
                End If

            Else
                dt.Columns.Add("Error", GetType(String))
                ErrDescription = "Access denied to source host"
            End If

        Catch
            ErrDescription = Err.Description
            dt.Columns.Add("Error", GetType(String))
        Finally
            dt.Rows.Add(ErrDescription)
            dt.WriteXml(sr, XmlWriteMode.WriteSchema, False)
            newMessage.Item("ExecutionResult") = sr.ToString
            newMessage.Item("ExecutionResultPlain") = ErrDescription
            BrilaVikExecuteServer.writelog(2, String.Format("Result {0}", ErrDescription))
            BrilaVikExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try
    End Sub

End Module
