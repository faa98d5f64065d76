' Reads or deletes one named registry value on a Windows host through WMI's StdRegProv class,
' driven by request dictionaries. RegistryQuery and RegistryDelete parse the request's Subject
' text into settings, split Path into a key path and a final value name, map the RegistryKey hive
' name to a RegistryHive, and call RegistryQueryFunction or RegistryDeleteFunction. Each worker
' function opens its own management scope on root\default, with explicit credentials only when a
' user name is given. Every request ends with the same dictionary enqueued on
' EyeShareExecuteServer.IncomingMessageQueue: ExecutionResult holds DataTable XML after a query
' and an empty string after a deletion.
Imports System.ServiceModel
Imports System.ServiceProcess
Imports eyeShareCommons
Imports System.Text
Imports System.Data
Imports System.Data.OleDb
Imports System.Management
Imports System.IO
Imports System.Xml.XPath
Imports Microsoft.Win32

Module Windows_Registry

    ''' <summary>
    ''' Builds a one-row table. It has a Result column holding the value text, or an Error column
    ''' holding the exception message. The Finally block serialises, logs and enqueues that table on
    ''' every path, so a failed query still produces a reply.
    ''' </summary>
    Public Sub RegistryQuery(ByVal newMessage As Dictionary(Of String, String))
        Dim result As String = ""
		Dim dtResult as New DataTable("resultSet")
        Dim xmlRes As New StringWriter

		Try
            newMessage("ExecutionResult") = ""


            Dim parentKeyName As String = ""
            Dim strValue as string = ""
            'expected Subject - "HostName="HostName,

            Dim Subject As Dictionary(Of String, String) = Helpers.ConvertStringToDictionary(newMessage("Subject"))

            ' A non-empty IPAddress takes precedence over HostName as the WMI server. HostName,
            ' Path and RegistryKey get no defaults, so a missing one raises KeyNotFoundException
            ' and ends in the Error row.
            If Subject.ContainsKey("IPAddress") AndAlso Subject("IPAddress") <> "" Then
                Subject("HostName") = Subject("IPAddress")
            End If

            ' Missing credentials default to empty so the lookups below cannot throw. An empty
            ' user name makes the worker connect as the current process identity.
            If Not Subject.ContainsKey("UserName") Then
                Subject("UserName") = ""
            End If

            If Not Subject.ContainsKey("Password") Then
                Subject("Password") = ""
            End If

            ' For example, "Software\Vendor\Setting" splits into three parts. Path becomes
            ' "Software\Vendor" and "Setting" is used as the value name, not as a subkey.
            Dim splitPath() As String = Split(Subject("Path"), "\")
            If splitPath.Length > 0 then
                ' With no backslash in Path, LastIndexOf returns -1 and Remove throws. That
                ' exception is reported through the Error column.
                Subject("Path") = Subject("Path").Remove(Subject("Path").LastIndexOf("\"))
                parentKeyName = splitPath(splitPath.Length - 1)
                ' The hive name must match exactly. Any other text leaves strValue empty, which
                ' the check below turns into "No such key".
                Select Case Subject("RegistryKey")
                    Case "HKEY_CLASSES_ROOT"
                        strValue = RegistryQueryFunction(Subject("HostName"), RegistryHive.ClassesRoot, Subject("Path"), parentKeyName, Subject("UserName"), Subject("Password"))
                    Case "HKEY_LOCAL_MACHINE"
                        strValue = RegistryQueryFunction(Subject("HostName"), RegistryHive.LocalMachine, Subject("Path"), parentKeyName, Subject("UserName"), Subject("Password"))
                    Case "HKEY_CURRENT_USER"
                        strValue = RegistryQueryFunction(Subject("HostName"), RegistryHive.CurrentUser, Subject("Path"), parentKeyName, Subject("UserName"), Subject("Password"))
                    Case "HKEY_USERS"
                        strValue = RegistryQueryFunction(Subject("HostName"), RegistryHive.Users, Subject("Path"), parentKeyName, Subject("UserName"), Subject("Password"))
                    Case "HKEY_CURRENT_CONFIG"
                        strValue = RegistryQueryFunction(Subject("HostName"), RegistryHive.CurrentConfig, Subject("Path"), parentKeyName, Subject("UserName"), Subject("Password"))
                End Select
                ' An empty string is also what the worker returns for a value that exists but
                ' holds empty text, so that case is reported as a missing key too.
                If strValue = "" Then
                    Throw New Exception("No such key")
                End If
                dtResult.Columns.Add("Result",GetType(String))
                result = strValue

                dtResult.Rows.Add(result)
            End If
		Catch ex As Exception
			' Err.Description carries the message of the exception just caught.
			result = Err.Description
            dtResult.Columns.Add("Error",GetType(String))
            dtResult.Rows.Add(result)
        Finally
            ' The schema is written with the data so the receiver can rebuild the typed table,
            ' whether its column is Result or Error.
            dtResult.WriteXml(xmlRes, XmlWriteMode.WriteSchema, False)
            Dim res As String = xmlRes.ToString
            EyeShareExecuteServer.writelog(2, String.Format("Result {0}",result))
            newMessage("ExecutionResult") = res
            ' ExecutionResult is set before enqueueing so the queued message already carries the
            ' serialised table.
            EyeShareExecuteServer.IncomingMessageQueue.Enqueue(newMessage)
        End Try

    End Sub

    ''' <summary>
    ''' Parses the Subject exactly as RegistryQuery does, then deletes the named value. Every
    ''' exception, including connection failures, is swallowed, and the message is always
    ''' re-enqueued with an empty ExecutionResult.
    ''' </summary>
    Public Sub RegistryDelete(ByVal newMessage As Dictionary(Of String, String))
		Try
            newMessage("ExecutionResult") = ""

            Dim parentKeyName As String = ""


            'expected Subject - "HostName="HostName,
            Dim xSubject As Dictionary(Of String, String) = Helpers.ConvertStringToDictionary(newMessage("Subject"))

            If xSubject.ContainsKey("IPAddress") AndAlso xSubject("IPAddress") <> "" Then
                xSubject("HostName") = xSubject("IPAddress")
            End If

            If Not xSubject.ContainsKey("UserName") Then
                xSubject("UserName") = ""
            End If

            If Not xSubject.ContainsKey("Password") Then
                xSubject("Password") = ""
            End If

            Dim splitPath() As String = Split(xSubject("Path"), "\")
            If splitPath.Length > 0 then
                ' As in RegistryQuery, the last path segment is treated as a value name, so a key
                ' itself is never deleted here.
                xSubject("Path") = xSubject("Path").Remove(xSubject("Path").LastIndexOf("\"))
                parentKeyName = splitPath(splitPath.Length - 1)
                ' An unrecognised hive name matches no case, so nothing is deleted and no error is
                ' raised.
                Select Case xSubject("RegistryKey")
                    Case "HKEY_CLASSES_ROOT"
                        RegistryDeleteFunction(xSubject("HostName"), RegistryHive.ClassesRoot, xSubject("Path"), parentKeyName, xSubject("UserName"), xSubject("Password"))
                    Case "HKEY_LOCAL_MACHINE"
                        RegistryDeleteFunction(xSubject("HostName"), RegistryHive.LocalMachine, xSubject("Path"), parentKeyName, xSubject("UserName"), xSubject("Password"))
                    Case "HKEY_CURRENT_USER"
                        RegistryDeleteFunction(xSubject("HostName"), RegistryHive.CurrentUser, xSubject("Path"), parentKeyName, xSubject("UserName"), xSubject("Password"))
                    Case "HKEY_USERS"
                        RegistryDeleteFunction(xSubject("HostName"), RegistryHive.Users, xSubject("Path"), parentKeyName, xSubject("UserName"), xSubject("Password"))
                    Case "HKEY_CURRENT_CONFIG"
                        RegistryDeleteFunction(xSubject("HostName"), RegistryHive.CurrentConfig, xSubject("Path"), parentKeyName, xSubject("UserName"), xSubject("Password"))
                End Select
            End If
        Catch
        End Try
        ' Neither success nor failure is reported back; the reply is always empty.
        newMessage("ExecutionResult") = ""
        EyeShareExecuteServer.IncomingMessageQueue.Enqueue(newMessage)

    End Sub

	''' <summary>
	''' Deletes one value through StdRegProv.DeleteValue on the given host. It does nothing when the
	''' trimmed subkey is empty or the scope fails to connect.
	''' </summary>
	Public Sub RegistryDeleteFunction(ByVal strComputerName As String, ByVal intRegistryHive As RegistryHive, ByVal strSubKeyName As String, ByVal strValueName As String, ByVal UserName as string, ByVal Password as string)

		Dim objMS As ManagementScope
		Dim objMC As ManagementClass
		Dim objMethodParameters As ManagementBaseObject


		strSubKeyName = strSubKeyName.Trim()
		strValueName = strValueName.Trim()

		' A blank subkey skips all WMI work, so no connection is attempted.
		If strSubKeyName.Length > 0 Then

			objMS = New ManagementScope
			With objMS
				.Path.Server = strComputerName
				' StdRegProv lives in the root\default namespace.
				.Path.NamespacePath = "root\default"
				With .Options
					.EnablePrivileges = True
					.Impersonation = ImpersonationLevel.Impersonate
					' Explicit credentials are sent only with a user name, together with
					' packet-privacy encryption. Otherwise the caller's own identity is used.
					If UserName <> "" Then
						.Username = UserName
						.Password = Password
						.Authentication = AuthenticationLevel.PacketPrivacy
					End If
				End With
				' Connect throws when the host is unreachable or access is refused. Nothing here
				' catches that, so the exception reaches RegistryDelete.
				.Connect()
			End With

			If objMS.IsConnected = True Then
				objMC = New ManagementClass("StdRegProv")
				Try
					With objMC
						.Scope = objMS
						' The in-parameter object comes from GetStringValue's signature. Its
						' hDefKey, sSubKeyName and sValueName fields are what the DeleteValue call
						' below receives.
						objMethodParameters = .GetMethodParameters("GetStringValue")

						With objMethodParameters
							' The hive goes through hex text to get an unsigned handle. For
							' example, LocalMachine is 0x80000002 as a negative Int32; Hex gives
							' "80000002", and CLng of "&H80000002" gives 2147483650.
							.SetPropertyValue("hDefKey", CLng("&H" & Hex(intRegistryHive)))
							.SetPropertyValue("sSubKeyName", strSubKeyName)
							.SetPropertyValue("sValueName", strValueName)
						End With

						Try
							' The out-parameters are only disposed, and ReturnValue is not read. A
							' deletion that fails and one that succeeds therefore look the same to
							' the caller.
							Using objOutParameters As ManagementBaseObject = .InvokeMethod("DeleteValue", objMethodParameters, Nothing)
							End Using
						Catch
					End Try
				End With
				Finally
					If objMethodParameters IsNot Nothing Then objMethodParameters.Dispose()
					objMC.Dispose()
				End Try
			End If

		End If

	End Sub

    ''' <summary>
    ''' Returns the value's data as text by trying StdRegProv getters in a fixed order: string,
    ''' binary, DWORD, QWORD, multi-string, expanded string. The first getter that yields non-empty
    ''' text wins, and an empty string means none did.
    ''' </summary>
    Public Function RegistryQueryFunction(ByVal strComputerName As String, ByVal intRegistryHive As RegistryHive, ByVal strSubKeyName As String,
                                          ByVal strValueName As String, ByVal UserName as string, ByVal Password as string) As String

        Dim strReturnValue As String
        Dim blnObjectExists As Boolean

        Dim objMS As ManagementScope
        Dim objMC As ManagementClass
        Dim objMBO As ManagementBaseObject
        Dim objMethodParameters As ManagementBaseObject

        ' Stays empty when the subkey is blank, the scope does not connect, or every getter fails.
        strReturnValue = ""

        strSubKeyName = strSubKeyName.Trim()
        strValueName = strValueName.Trim()

        If strSubKeyName.Length > 0 Then

            objMS = New ManagementScope
            With objMS
                .Path.Server = strComputerName
                .Path.NamespacePath = "root\default"
                With .Options
                    .EnablePrivileges = True
                    .Impersonation = ImpersonationLevel.Impersonate
                    If UserName <> "" Then
                        .Username = UserName
                        .Password = Password
                        .Authentication = AuthenticationLevel.PacketPrivacy
                    End If
                End With
                ' As in RegistryDeleteFunction, a failed Connect propagates to the caller, where
                ' RegistryQuery reports it in the Error column.
                .Connect()
            End With

            If objMS.IsConnected = True Then
                objMC = New ManagementClass("StdRegProv")
                Try
                    With objMC
                        .Scope = objMS
                        objMethodParameters = .GetMethodParameters("GetStringValue")

                        With objMethodParameters
                            ' Same hex conversion as in RegistryDeleteFunction, so that hive
                            ' handles above 0x7FFFFFFF reach WMI as positive numbers.
                            .SetPropertyValue("hDefKey", CLng("&H" & Hex(intRegistryHive)))
                            .SetPropertyValue("sSubKeyName", strSubKeyName)
                            .SetPropertyValue("sValueName", strValueName)
                        End With

                        blnObjectExists = False
                        Try
                            ' The same parameter object is reused for each getter, since all of
                            ' them take hDefKey, sSubKeyName and sValueName.
                            objMBO = .InvokeMethod("GetStringValue", objMethodParameters, Nothing)
                            ' StdRegProv returns 0 on success. Any other code leaves the string
                            ' attempt unmatched, so the next type is tried.
                            If CInt(CUInt(objMBO.Properties("ReturnValue").Value).ToString) = 0 Then
                                strReturnValue = CStr(objMBO.Properties("sValue").Value)
                                If strReturnValue <> "" Then
                                    blnObjectExists = True
                                End If
                            End If
                        Catch
                        End Try

                        Try
                            If blnObjectExists = False Then

                                ' The previous attempt's result object is disposed before each new
                                ' call, so at most one out-parameter object is alive at a time.
                                If objMBO IsNot Nothing Then objMBO.Dispose() : objMBO = Nothing
                                objMBO = .InvokeMethod("GetBinaryValue", objMethodParameters, Nothing)
                                If System.Convert.ToUInt32(objMBO.Properties("ReturnValue").Value) = 0 Then
                                    Dim bytVals() As Byte
                                    bytVals = CType(objMBO.Properties("uValue").Value, Byte())
                                    Dim encoding As New System.Text.ASCIIEncoding()

                                    ' ASCII decoding gives one character per byte and turns bytes
                                    ' above 127 into "?".
                                    strReturnValue = encoding.GetString(bytVals)

                                    If strReturnValue <> "" Then
                                        blnObjectExists = True
                                    End If
                                End If
                            End If
                        Catch
                        End Try

                        Try
                            If blnObjectExists = False Then
                                If objMBO IsNot Nothing Then objMBO.Dispose() : objMBO = Nothing
                                objMBO = .InvokeMethod("GetDWORDValue", objMethodParameters, Nothing)
                                ' uValue is rendered as decimal text. A DWORD of 0 becomes "0",
                                ' which is non-empty and so counts as found. ReturnValue is not
                                ' checked here, so a failed read surfaces as an exception that is
                                ' swallowed.
                                strReturnValue = CStr(objMBO.Properties("uValue").Value.ToString)
                                If strReturnValue <> "" Then
                                    blnObjectExists = True
                                End If
                            End If
                        Catch
                        End Try

                        Try
                            If blnObjectExists = False Then
                                If objMBO IsNot Nothing Then objMBO.Dispose() : objMBO = Nothing
                                objMBO = .InvokeMethod("GetQWORDValue", objMethodParameters, Nothing)
                                ' The unsigned 64-bit uValue is converted implicitly to its
                                ' decimal text.
                                strReturnValue = objMBO.Properties("uValue").Value
                                If strReturnValue <> "" Then
                                    blnObjectExists = True
                                End If
                            End If
                        Catch
                        End Try

                        Try
                            If blnObjectExists = False Then
                                If objMBO IsNot Nothing Then objMBO.Dispose() : objMBO = Nothing
                                objMBO = .InvokeMethod("GetMultiStringValue", objMethodParameters, Nothing)
                                Dim strArray() As String = objMBO.Properties("sValue").Value
                                Dim strValue As String
                                For Each strValue In strArray
                                    ' Each entry is followed by a line break, so {"a","b"} becomes
                                    ' "a" CRLF "b" CRLF, including a trailing break.
                                    strReturnValue += strValue + vbNewLine
                                Next
                                If strReturnValue <> "" Then
                                    blnObjectExists = True
                                End If
                            End If
                        Catch
                        End Try

                        Try
                            If blnObjectExists = False Then
                                If objMBO IsNot Nothing Then objMBO.Dispose() : objMBO = Nothing
                                ' This is the last attempt. If it also yields nothing, the
                                ' function returns an empty string.
                                objMBO = .InvokeMethod("GetExpandedStringValue", objMethodParameters, Nothing)
                                strReturnValue = objMBO.Properties("sValue").Value
                                If strReturnValue <> "" Then
                                    blnObjectExists = True
                                End If
                            End If
                        Catch
                        End Try

                    End With
                Finally
                    ' The last result object, the parameters and the class object are all
                    ' released, even when a getter threw.
                    If objMBO IsNot Nothing Then objMBO.Dispose()
                    If objMethodParameters IsNot Nothing Then objMethodParameters.Dispose()
                    objMC.Dispose()
                End Try
            End If

        End If

        ' The result is handed back through the function name.
        RegistryQueryFunction = strReturnValue

    End Function


End Module
