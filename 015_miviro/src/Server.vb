Imports eyeshare_ActivityLibrary.EngineProxy
Imports eyeShareCommServiceDevice
Imports eyeShareDAL.General

Partial Public Class Server

    ''' <summary>
    ''' this function is to get engine service (web service) instance
    ''' </summary>
    Public Shared Function ServerCommunicateion(ByVal Owner As System.Windows.Forms.Form, Optional ByVal ErrorMessage As Boolean = True) As Boolean
        ' Returns True only when a usable proxy is cached in engineInstance. The function's
        ' default return is False, so it also gives False when ServerKeepAlive is off, when
        ' GetEngineService yields Nothing, or when opening throws. Once engineInstance is set, it
        ' is reused with no further Open. Only a Catch that clears it, here or in a wrapper, makes
        ' the next call build a new proxy.
        Try
            ' With keep-alive off, nothing is attempted and the caller gets False with no message.
            ' Every wrapper below then does nothing.
            If ServerKeepAlive Then
                ' An existing proxy is reused as is and its channel state is not checked. A broken
                ' proxy is replaced only after some Catch sets engineInstance to Nothing.
                If engineInstance Is Nothing Then
                    engineInstance = EngineProxy.EngineProxy.GetEngineService(eyeShareServerIP, eyeShareServerPort)
                    If engineInstance IsNot Nothing Then
                        engineInstance.Open()
                        ServerCommunicateion = True
                    Else
                        ' The dialog appears only when the factory returns Nothing, and only if
                        ' ErrorMessage is True. Silent callers pass False here.
                        Dim Notify As New Notification
                        If ErrorMessage Then Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "eyeShare server is unavailable", Notification.DialogModeEnum.ShowDialog, Owner)
                    End If
                Else
                    ServerCommunicateion = True
                End If
            End If
        Catch
            ' An exception while creating or opening is logged and never shown. The cleared cache
            ' makes the next call rebuild the proxy from eyeShareServerIP and eyeShareServerPort.
            engineInstance = Nothing
            writelog(writeLogEnum.Error, "Error opening connection to eyeshare server " & Err.Description)
        End Try
    End Function
    Public Shared Sub ServerCommunicateionClose()
        Try
            ' Only the close is attempted. If it throws, the reference is dropped so that a later
            ' ServerCommunicateion builds a new proxy.
            If engineInstance IsNot Nothing Then
                engineInstance.Close()
            End If
        Catch
            engineInstance = Nothing
            writelog(writeLogEnum.Error, "Error opening connection to eyeshare server " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' This Function is to Install a New License on the server
    ''' </summary>
    ''' <returns>String as Output</returns>
    Public Shared Function InstallLicense(ByVal License As String, ByVal Owner As System.Windows.Forms.Form) As String
        ' Returns the engine's licence reply, or Nothing when the server cannot be reached or the
        ' call fails. An empty reply is treated like a connection failure: it is thrown into the
        ' Catch, which drops the proxy and shows the unavailable text rather than a licence
        ' message.
        Dim LicenseResult As String
        Dim Notify As New Notification
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then

                LicenseResult = engineInstance.ValidateLicense(License)
                If LicenseResult = "" Then
                    Throw New Exception("")
                End If
                Return LicenseResult
            End If
        Catch
            ' This is reached both for real exceptions and for the empty-reply throw above, and
            ' the operator sees the same text for both.
            engineInstance = Nothing
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "eyeShare server is unavailable", Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' No result is read from the engine call, so only an exception reaches the operator, as the
    ''' unavailable message.
    ''' </summary>
    Public Shared Sub ResetLicense(ByVal Owner As System.Windows.Forms.Form)
        Dim Notify As New Notification
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                engineInstance.ResetLicense()
            End If
        Catch
            engineInstance = Nothing
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "eyeShare server is unavailable", Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' A refusal from the engine is shown as a licensing error but not thrown. Unlike the load and
    ''' delete wrappers, it keeps the cached proxy. Returns False when the server is unreachable,
    ''' refuses or fails.
    ''' </summary>
    Public Shared Function LicenseAWorkflow(ByVal WorkflowID As Integer, ByVal Owner As System.Windows.Forms.Form) As Boolean
        Dim Notify As New Notification
        Dim IsOkToLicenseIt As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLicenseIt = engineInstance.LicenseWorkflow(WorkflowID)
                If Not IsOkToLicenseIt Then
                    Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Error licensing workflow", Notification.DialogModeEnum.ShowDialog, Owner)
                End If
                Return IsOkToLicenseIt
            Else
                Return False
            End If
        Catch
            engineInstance = Nothing
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "eyeShare server is unavailable", Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' ErrorMessage doubles as a flag. It is set only just before a deliberate throw, so an empty
    ''' value in the Catch means the exception came from the engine call itself, and the operator
    ''' sees the unavailable text instead. Both paths drop the cached proxy. Most action wrappers
    ''' below repeat this shape with their own failure text.
    ''' </summary>
    Public Shared Sub LoadWorkflow(ByVal WorkflowID As Integer, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadWF As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadWF = engineInstance.LoadWorkflow(WorkflowID)
                If Not IsOkToLoadWF Then
                    ErrorMessage = "Unable to load workflow"
                    ' The throw exists only to reach the shared Catch that shows the dialog. Its
                    ' exception text is never read.
                    Throw New Exception("")
                End If
            End If
        Catch
            ' This also runs after a plain False reply, so the next request reconnects even though
            ' the server answered.
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' This follows the LoadWorkflow pattern. A False reply gives the delete message, and anything
    ''' thrown gives the unavailable text.
    ''' </summary>
    Public Shared Sub DeleteWorkflowRequest(ByVal WorkflowID As Integer, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToDeleteWF As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToDeleteWF = engineInstance.DeleteWorkflow(WorkflowID)
                If Not IsOkToDeleteWF Then
                    ErrorMessage = "Unable to delete workflow"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the toolbox text from the engine, or Nothing when the server is unreachable or the
    ''' call fails. Two replies are turned into errors: an empty string and the literal
    ''' "OutOfLicense". The empty check runs first. Both go through the Catch and drop the proxy.
    ''' </summary>
    Public Shared Function GetToolBox(ByVal Update As Boolean, ByVal WorkflowID As Integer, ByVal Owner As System.Windows.Forms.Form) As String
        Dim ToolboxCode As String = ""
        Dim Notify As New Notification
        Dim ErrorMessage As String = ""
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                ToolboxCode = engineInstance.GetToolBox(Update, WorkflowID)
                If ToolboxCode = "" Then
                    ErrorMessage = "Unable to get workflow toolbox"
                    Throw New Exception()
                End If
                ' Only this exact reply is read as a licence limit. Any other non-empty text is
                ' returned to the caller as toolbox content.
                If ToolboxCode = "OutOfLicense" Then
                    ErrorMessage = "This operation exceeds your license"

                    Throw New Exception()
                End If
                Return ToolboxCode
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' It uses the same two error replies and outcomes as GetToolBox and takes no workflow or
    ''' update argument. The failure text still names the workflow toolbox.
    ''' </summary>
    Public Shared Function GetTemplateToolBox(ByVal Owner As System.Windows.Forms.Form) As String
        Dim ToolboxCode As String = ""
        Dim Notify As New Notification
        Dim ErrorMessage As String = ""
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                ToolboxCode = engineInstance.GetTemplateToolBox()
                If ToolboxCode = "" Then
                    ErrorMessage = "Unable to get workflow toolbox"
                    Throw New Exception()
                End If
                If ToolboxCode = "OutOfLicense" Then
                    ErrorMessage = "This operation exceeds your license"

                    Throw New Exception()
                End If
                Return ToolboxCode
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' It uses the same two error replies and outcomes as GetToolBox and GetTemplateToolBox.
    ''' </summary>
    Public Shared Function GetSnippetToolBox(ByVal Owner As System.Windows.Forms.Form) As String
        Dim ToolboxCode As String = ""
        Dim Notify As New Notification
        Dim ErrorMessage As String = ""
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                ToolboxCode = engineInstance.GetSnippetToolBox()
                If ToolboxCode = "" Then
                    ErrorMessage = "Unable to get workflow toolbox"
                    Throw New Exception()
                End If
                If ToolboxCode = "OutOfLicense" Then
                    ErrorMessage = "This operation exceeds your license"

                    Throw New Exception()
                End If
                Return ToolboxCode
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' This is a Boolean gate before a build. It gives False when the server is unreachable,
    ''' refuses or fails. A refusal shows the licence-limit message and keeps the proxy; only an
    ''' exception drops it.
    ''' </summary>
    Public Shared Function CheckXomlLicese(ByVal Xoml As String, ByVal Owner As System.Windows.Forms.Form) As Boolean
        Dim Notify As New Notification
        Dim IsOkToBuild As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToBuild = engineInstance.CheckXomlLicense(Xoml)
                If Not IsOkToBuild Then
                    Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "This operation exceeds your license", Notification.DialogModeEnum.ShowDialog, Owner)
                End If
                Return IsOkToBuild
            Else
                Return False
            End If
        Catch
            engineInstance = Nothing
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "eyeShare server is unavailable", Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' This follows the LoadWorkflow pattern. A False reply from the engine gives "Unable to delete
    ''' module".
    ''' </summary>
    Public Shared Sub ModuleDelete(ByVal ModuleNumber As Integer, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToDeletetModule As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToDeletetModule = engineInstance.ModuleDelete(ModuleNumber)
                If Not IsOkToDeletetModule Then
                    ErrorMessage = "Unable to delete module"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' This follows the LoadWorkflow pattern for a single module number.
    ''' </summary>
    Public Shared Sub LoadModule(ByVal ModuleNumber As Integer, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadModule As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadModule = engineInstance.LoadModule(ModuleNumber)
                If Not IsOkToLoadModule Then
                    ErrorMessage = "Unable to load module"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' The reload wrappers from here through ReLoadAllModules take no argument but the owner form.
    ''' Each maps a False reply to its own message and any exception to the unavailable text, and
    ''' both paths drop the cached proxy.
    ''' </summary>
    Public Shared Sub LoadSites(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadModule As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadModule = engineInstance.LoadSites()
                If Not IsOkToLoadModule Then
                    ErrorMessage = "Unable to load site"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub LoadVariables(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadModule As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadModule = engineInstance.LoadVariables()
                If Not IsOkToLoadModule Then
                    ErrorMessage = "Unable to load variable"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub LoadTags(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadModule As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadModule = engineInstance.LoadTags()
                If Not IsOkToLoadModule Then
                    ErrorMessage = "Unable to load tag"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' A False reply here is reported as a pronunciation load failure.
    ''' </summary>
    Public Shared Sub LoadSpeller(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadModule As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadModule = engineInstance.LoadSpeller()
                If Not IsOkToLoadModule Then
                    ErrorMessage = "Unable to load pronunciation"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub LoadSources(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoad As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoad = engineInstance.LoadSources()
                If Not IsOkToLoad Then
                    ErrorMessage = "Unable to load source"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub LoadConditions(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoad As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoad = engineInstance.LoadConditions()
                If Not IsOkToLoad Then
                    ErrorMessage = "Unable to load condition"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub LoadSchedules(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoad As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoad = engineInstance.LoadSchedules()
                If Not IsOkToLoad Then
                    ErrorMessage = "Unable to load schedule"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub LoadRules(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadRules As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadRules = engineInstance.LoadRules()
                If Not IsOkToLoadRules Then
                    ErrorMessage = "Unable to load rule"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub ReLoadSettings(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadSettings As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadSettings = engineInstance.ReLoadSettings()
                If Not IsOkToLoadSettings Then
                    ErrorMessage = "Unable to load system settings"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' A False reply here is reported as an update failure for all modules.
    ''' </summary>
    Public Shared Sub ReLoadAllModules(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToloadEverything As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToloadEverything = engineInstance.ReLoadAllModules()
                If Not IsOkToloadEverything Then
                    ErrorMessage = "Unable to update modules"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' The engine call is made for its effect only and no reply is checked. ErrorMessage therefore
    ''' stays empty, and the only possible dialog is the unavailable one. EventNumber is passed
    ''' through unchanged.
    ''' </summary>
    Public Shared Sub ADConnection(ByVal EventNumber As String, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                engineInstance.ADConnection(EventNumber)
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' As in ADConnection, no reply is checked, and only an exception produces a message.
    ''' </summary>
    Public Shared Sub SyncActiveDirectory(ByVal EventNumber As String, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                engineInstance.SyncActiveDirectory(EventNumber)
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' ObjectName is used only in the failure text. For example, "devices" gives "Unable to update
    ''' devices". The engine call itself takes no argument.
    ''' </summary>
    Public Shared Sub ReloadDevicesServices(ByVal Owner As System.Windows.Forms.Form, ByVal ObjectName As String)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToloadServices As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToloadServices = engineInstance.ReloadDevicesProcess()
                If Not IsOkToloadServices Then
                    ErrorMessage = "Unable to update " & ObjectName
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub ReloadClassifications(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadModule As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadModule = engineInstance.ReloadClassifications()
                If Not IsOkToLoadModule Then
                    ErrorMessage = "Unable to update classifications"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' A False reply means the engine could not reload incidents. It is shown with the update
    ''' wording.
    ''' </summary>
    Public Shared Sub ReloadIncidents(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOktoloadIncident As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOktoloadIncident = engineInstance.ReloadIncidents()
                If Not IsOktoloadIncident Then
                    ErrorMessage = "Unable to update incidents"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' Adds or refreshes one incident by number. A False reply is shown as an update failure for
    ''' that incident.
    ''' </summary>
    Public Shared Sub AddUpdateIncidents(ByVal Owner As System.Windows.Forms.Form, ByVal IncidentNumber As Integer)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkTofind As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkTofind = engineInstance.AddUpdateIncident(IncidentNumber)
                If Not IsOkTofind Then
                    ErrorMessage = "Unable to update incident"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' The whole list goes to the engine in one call. A single False reply marks the batch as
    ''' failed with one message, and which items were removed is not reported back here.
    ''' </summary>
    Public Shared Sub DeleteIncidents(ByVal IncidentNumberas As List(Of Integer), ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkTofind As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkTofind = engineInstance.DeleteIncident(IncidentNumberas)
                If Not IsOkTofind Then
                    ErrorMessage = "Unable to delete incident"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' Calls ReloadeyeShareServices. A False reply is reported as a services update failure.
    ''' </summary>
    Public Shared Sub ReloadProblems(ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLoadservices As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLoadservices = engineInstance.ReloadeyeShareServices()
                If Not IsOkToLoadservices Then
                    ErrorMessage = "Unable to update services"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' The list and the acting user number go to the engine in one call. One False reply reports
    ''' the whole batch as failed.
    ''' </summary>
    Public Shared Sub ResetIncident(ByVal IncidentNumbers As List(Of Integer), ByVal UserNumber As Integer, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToReset As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToReset = engineInstance.ResetIncident(IncidentNumbers, UserNumber)
                If Not IsOkToReset Then
                    ErrorMessage = "Unable to reset incident"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' Calls ResetService with the same arguments as ResetIncident. A failure is reported as a
    ''' service reset.
    ''' </summary>
    Public Shared Sub ResetProblem(ByVal IncidentNumbers As List(Of Integer), ByVal UserNumber As Integer, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToReset As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToReset = engineInstance.ResetService(IncidentNumbers, UserNumber)
                If Not IsOkToReset Then
                    ErrorMessage = "Unable to reset service"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' This is a batch close in one engine call. UserNumber and EventNumber are passed through
    ''' unchanged.
    ''' </summary>
    Public Shared Sub CloseInident(ByVal IncidentNumbers As List(Of Integer), ByVal UserNumber As Integer, ByVal EventNumber As String, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToReset As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToReset = engineInstance.CloseIncident(IncidentNumbers, UserNumber, EventNumber)
                If Not IsOkToReset Then
                    ErrorMessage = "Unable to close incident"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the scheduler by number for the given user. A False reply gives the scheduler failure
    ''' text.
    ''' </summary>
    Public Shared Sub RunWFScheduler(ByVal SchedulerNumber As Integer, ByVal UserNumber As Integer, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOk As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOk = engineInstance.RunWFScheduler(SchedulerNumber, UserNumber)
                If Not IsOk Then
                    ErrorMessage = "Unable to run scheduler workflow"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' StopWF, PauseWF and ContinueWF take the same arguments. They differ only in the engine call
    ''' and the failure text, and all follow the LoadWorkflow pattern.
    ''' </summary>
    Public Shared Sub StopWF(ByVal IncidentNumber As Integer, ByVal UserNumber As Integer, ByVal EventNumber As String, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOk As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOk = engineInstance.StopWF(IncidentNumber, UserNumber, EventNumber)
                If Not IsOk Then
                    ErrorMessage = "Unable to stop workflow"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub PauseWF(ByVal IncidentNumber As Integer, ByVal UserNumber As Integer, ByVal EventNumber As String, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOk As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOk = engineInstance.PauseWF(IncidentNumber, UserNumber, EventNumber)
                If Not IsOk Then
                    ErrorMessage = "Unable to pause workflow"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    Public Shared Sub ContinueWF(ByVal IncidentNumber As Integer, ByVal UserNumber As Integer, ByVal EventNumber As String, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOk As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOk = engineInstance.ContinueWF(IncidentNumber, UserNumber, EventNumber)
                If Not IsOk Then
                    ErrorMessage = "Unable to continue workflow"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' This is a licence gate that returns True when the engine allows one more item. A False reply
    ''' shows the licence-limit message and keeps the proxy. Unreachable or failing calls also
    ''' return False, so a caller can treat any False as "do not add". LicenseAddTag,
    ''' LicenseAddModule and LicenseAddIM work the same way.
    ''' </summary>
    Public Shared Function LicenseAddUser(ByVal Owner As System.Windows.Forms.Form) As Boolean
        Dim Notify As New Notification
        Dim IsOktoAdd As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOktoAdd = engineInstance.LicenseAddUser()
                If Not IsOktoAdd Then
                    Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "This operation exceeds your license", Notification.DialogModeEnum.ShowDialog, Owner)
                End If
                Return IsOktoAdd
            Else
                Return False
            End If
        Catch
            engineInstance = Nothing
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "eyeShare server is unavailable", Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    Public Shared Function LicenseAddTag(ByVal Owner As System.Windows.Forms.Form) As Boolean
        Dim Notify As New Notification
        Dim IsOktoAdd As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOktoAdd = engineInstance.LicenseAddTag()
                If Not IsOktoAdd Then
                    Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "This operation exceeds your license", Notification.DialogModeEnum.ShowDialog, Owner)
                End If
                Return IsOktoAdd
            Else
                Return False
            End If
        Catch
            engineInstance = Nothing
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "eyeShare server is unavailable", Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' Mtype goes to the engine unchanged.
    ''' </summary>
    Public Shared Function LicenseAddModule(ByVal Mtype As Integer, ByVal Owner As System.Windows.Forms.Form) As Boolean
        Dim Notify As New Notification
        Dim IsOktoAdd As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOktoAdd = engineInstance.LicenseAddModule(Mtype)
                If Not IsOktoAdd Then
                    Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "This operation exceeds your license", Notification.DialogModeEnum.ShowDialog, Owner)
                End If
                Return IsOktoAdd
            Else
                Return False
            End If
        Catch
            engineInstance = Nothing
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "eyeShare server is unavailable", Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    Public Shared Function LicenseAddIM(ByVal Owner As System.Windows.Forms.Form) As Boolean
        Dim Notify As New Notification
        Dim IsOktoAdd As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOktoAdd = engineInstance.LicenseAddIM()
                If Not IsOktoAdd Then
                    Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "This operation exceeds your license", Notification.DialogModeEnum.ShowDialog, Owner)
                End If
                Return IsOktoAdd
            Else
                Return False
            End If
        Catch
            engineInstance = Nothing
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "eyeShare server is unavailable", Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' This runs silently. Passing False suppresses the connect dialog, and the Catch shows
    ''' nothing, so a failed removal never raises a message.
    ''' </summary>
    Public Shared Function DashboardLicenseRemove(ByVal ID As String, ByVal Owner As System.Windows.Forms.Form) As Boolean
        Dim Notify As New Notification
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner, False) Then
                engineInstance.LicenseRemoveDashboard(ID)
            End If
        Catch
            engineInstance = Nothing
        End Try
    End Function
    ''' <summary>
    ''' This is a silent status read with no Try. An exception from the engine call reaches the
    ''' caller and leaves the cached proxy in place. When the server is unreachable, Return Nothing
    ''' in an Integer function yields 0, the same as a reply of 0. GetModuleIncom and
    ''' GetModuleOutcom behave the same way.
    ''' </summary>
    Public Shared Function GetModuleStatus(ByVal ModuleNumber As Integer, ByVal Owner As System.Windows.Forms.Form) As Integer
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        If ServerCommunicateion(Owner, False) Then
            Return engineInstance.GetModuleState(ModuleNumber)
        Else
            Return Nothing
        End If
    End Function
    Public Shared Function GetModuleIncom(ByVal ModuleNumber As Integer, ByVal Owner As System.Windows.Forms.Form) As Integer
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        If ServerCommunicateion(Owner, False) Then
            Return engineInstance.GetModuleIncom(ModuleNumber)
        Else
            Return Nothing
        End If
    End Function
    Public Shared Function GetModuleOutcom(ByVal ModuleNumber As Integer, ByVal Owner As System.Windows.Forms.Form) As Integer
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        If ServerCommunicateion(Owner, False) Then
            Return engineInstance.GetModuleOutcom(ModuleNumber)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' This never shows a dialog and never throws. When the server is unreachable or the read
    ''' fails, the display falls back to this machine's UTC clock, so the shown time can switch
    ''' source without notice. ServerDateTime changes only on a successful read and otherwise keeps
    ''' its last value.
    ''' </summary>
    Public Shared Function GetSystemClock(ByVal Owner As System.Windows.Forms.Form) As String
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                ServerDateTime = engineInstance.GetServerClock
                DisplayServerDateTime = GetInfo.DisplayTime(ServerDateTime, "")
            Else
                DisplayServerDateTime = GetInfo.DisplayTime(Date.UtcNow, "")
            End If
        Catch ex As Exception
            engineInstance = Nothing
            DisplayServerDateTime = GetInfo.DisplayTime(Date.UtcNow, "")
        End Try
        Return DisplayServerDateTime
    End Function
    ''' <summary>
    ''' Returns 0 (Nothing as Integer) when the server is unreachable or the call fails, which
    ''' cannot be told apart from a status of 0. GetSMSModuleStatus and GetCallerModuleStatus differ
    ''' from this only in the fixed argument.
    ''' </summary>
    Public Shared Function GetEmailModuleStatus(ByVal Owner As System.Windows.Forms.Form) As Integer
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.GetModuleStatus(1)
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return Nothing
    End Function
    Public Shared Function GetSMSModuleStatus(ByVal Owner As System.Windows.Forms.Form) As Integer
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.GetModuleStatus(2)
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return Nothing
    End Function
    Public Shared Function GetCallerModuleStatus(ByVal Owner As System.Windows.Forms.Form) As Integer
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.GetModuleStatus(3)
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns Nothing, not an empty list, when the server is unreachable or the call fails.
    ''' Callers must check for Nothing before iterating.
    ''' </summary>
    Public Shared Function GetDashboardRefreshList(ByVal DashboardID As String, ByVal Owner As System.Windows.Forms.Form) As List(Of Integer)
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.GetDashboardRefreshList(DashboardID)
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' The licence text getters below all return "" when the server is unreachable or the call
    ''' fails. An empty value can therefore mean either no data or no server.
    ''' </summary>
    Public Shared Function GetLicensedCompnay(ByVal Owner As System.Windows.Forms.Form) As String
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.LicenseCompany()
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return ""
    End Function
    Public Shared Function GetLicensedExpiration(ByVal Owner As System.Windows.Forms.Form) As String
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.LicenseExpiration()
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return ""
    End Function
    Public Shared Function GetLicensedExpirationDate(ByVal Owner As System.Windows.Forms.Form) As String
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.LicenseExpirationDate()
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return ""
    End Function
    Public Shared Function GetLicensedValidation(ByVal Owner As System.Windows.Forms.Form) As String

        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.LicenseValidation()
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Defaults to True when the server cannot be reached or the call throws. Only an explicit
    ''' False from the engine reads as failure. ADSyncAbort and RecalcLicense use the same default.
    ''' </summary>
    Public Shared Function RefreshIncident(ByVal IncidentNumber As Integer, ByVal Owner As System.Windows.Forms.Form) As Boolean
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.RefreshIncident(IncidentNumber)
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return True
    End Function
    Public Shared Function ADSyncAbort(ByVal Owner As System.Windows.Forms.Form) As Boolean
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.ADSyncAbort()
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return True
    End Function
    Public Shared Function RecalcLicense(ByVal Owner As System.Windows.Forms.Form) As Boolean
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.LicenseCalc()
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return True
    End Function

    ''' <summary>
    ''' All arguments pass to the engine unchanged. A False reply gives "Unable to assign user", and
    ''' an exception gives the unavailable text, as in LoadWorkflow.
    ''' </summary>
    Public Shared Function AssignTo(ByVal IncidentNumber As Integer, ByVal UserNumber As Integer, ByVal CommType As Integer, _
                                    ByVal LogginUser As Integer, ByVal EventNumber As String, ByVal ExpireTime As Integer, ByVal TemplateNumber As Integer, _
                                    ByVal Owner As System.Windows.Forms.Form) As Boolean
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToAssign As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToAssign = engineInstance.AssignTo(IncidentNumber, UserNumber, CommType, LogginUser, EventNumber, ExpireTime, TemplateNumber)
                If Not IsOkToAssign Then
                    ErrorMessage = "Unable to assign user"
                    Throw New Exception()
                End If
                Return IsOkToAssign
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' This follows the LoadWorkflow pattern. A False reply from TakeOwnership gives the ownership
    ''' failure text.
    ''' </summary>
    Public Shared Function TakeOwnerShip(ByVal IncidentNumber As Integer, ByVal CommType As Integer, ByVal LogginUser As Integer, ByVal EventNumber As String, _
                                         ByVal Owner As System.Windows.Forms.Form) As Boolean
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim TookOwnerShip As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                TookOwnerShip = engineInstance.TakeOwnership(IncidentNumber, CommType, LogginUser, EventNumber)
                If Not TookOwnerShip Then
                    ErrorMessage = "Unable to take ownership"
                    Throw New Exception()
                End If
                Return TookOwnerShip
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' This follows the LoadWorkflow pattern for a single command number and event.
    ''' </summary>
    Public Shared Sub RunCommand(ByVal CommandNumber As Integer, ByVal EventNumber As String, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsItOkToRun As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsItOkToRun = engineInstance.RunCommand(CommandNumber, EventNumber)
                If Not IsItOkToRun Then
                    ErrorMessage = "Unable to run command"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' The acting user is LoggedInUserNumber, not a parameter. Returns the engine's run id, or
    ''' Nothing when the server is unreachable or the call fails. An empty id is treated as a
    ''' refusal and shows the run failure message.
    ''' </summary>
    Public Shared Function RunWorkflow(ByVal IncidentNumber As Integer, ByVal WorkflowNumber As Integer, ByVal EventNumber As String, ByVal Owner As System.Windows.Forms.Form) As String
        Dim ErrorMessage As String = ""
        Dim Runid As String = ""
        Dim Notify As New Notification
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                Runid = engineInstance.RunWorkflow(IncidentNumber, WorkflowNumber, LoggedInUserNumber, EventNumber)
                If Runid = "" Then
                    ErrorMessage = "Unable to run workflow"
                    Throw New Exception()
                End If
                Return Runid
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' IncidentMessage goes to the engine unchanged. A False reply means the incident was not
    ''' started.
    ''' </summary>
    Public Shared Sub NewIncidentRequest(ByVal IncidentMessage As String, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToLaunch As Boolean
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToLaunch = engineInstance.NewIncident(IncidentMessage)
                If Not IsOkToLaunch Then
                    ErrorMessage = "Unable to start new incident"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' The destination type, comm type and template number pass through unchanged. A False reply
    ''' gives the send failure text.
    ''' </summary>
    Public Shared Sub NewMessageRequest(ByVal DestinationType As Integer, ByVal CommType As Integer, ByVal Message As String, ByVal TemplateNumber As Integer, ByVal Owner As System.Windows.Forms.Form)
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim IsOkToSend As Boolean
        Try

            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                IsOkToSend = engineInstance.NewMessage(DestinationType, CommType, Message, TemplateNumber)
                If Not IsOkToSend Then
                    ErrorMessage = "Unable to send new message"
                    Throw New Exception()
                End If
            End If
        Catch
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Sub
    ''' <summary>
    ''' Returns three dictionaries in a fixed order. Returns Nothing when the server is unreachable
    ''' or when any of the three calls throws, so a partial result is never returned. The
    ''' dictionaries created above are replaced by the engine replies.
    ''' </summary>
    Public Shared Function GetLicenseDetails(ByVal Owner As System.Windows.Forms.Form) As List(Of Dictionary(Of String, String))
        Dim ErrorMessage As String = ""
        Dim Notify As New Notification
        Dim GeneralLicenseDetails As New Dictionary(Of String, String)
        Dim ModulesLicenseDetails As New Dictionary(Of String, String)
        Dim WorkflowsLicenseDetails As New Dictionary(Of String, String)

        Dim TotalLicense As New List(Of Dictionary(Of String, String))
        GeneralLicenseDetails = New Dictionary(Of String, String)
        ModulesLicenseDetails = New Dictionary(Of String, String)
        WorkflowsLicenseDetails = New Dictionary(Of String, String)
        Try
            'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
            If ServerCommunicateion(Owner) Then
                GeneralLicenseDetails = engineInstance.GeneralLicenseDetails()
                ModulesLicenseDetails = engineInstance.ModulesLicenseDetails()
                WorkflowsLicenseDetails = engineInstance.WorkflowsLicenseDetails()

                ' The Add order sets the positions callers depend on: 0 general, 1 modules, 2
                ' workflows.
                TotalLicense.Add(GeneralLicenseDetails)
                TotalLicense.Add(ModulesLicenseDetails)
                TotalLicense.Add(WorkflowsLicenseDetails)

                Return TotalLicense
            End If
        Catch
            ' ErrorMessage is never set in this method, so every failure shows the unavailable
            ' text.
            engineInstance = Nothing
            If ErrorMessage = "" Then
                ErrorMessage = "eyeShare server is unavailable"
            End If
            Notify.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, ErrorMessage, Notification.DialogModeEnum.ShowDialog, Owner)
        End Try
    End Function
    ''' <summary>
    ''' The engine reply is not read, and the call is made for its effect. Failures are silent apart
    ''' from dropping the proxy.
    ''' </summary>
    Public Shared Function GetCounters(ByVal SiteNumber As Integer, ByVal Owner As System.Windows.Forms.Form) As Boolean
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                engineInstance.GetCounters(SiteNumber)
                Return True
            End If
        Catch
            engineInstance = Nothing
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The gauge and chart reads from here through GetAssigmentList are silent. They return Nothing
    ''' both when the server is unreachable and when the call throws, so callers must handle
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetGuages(ByVal Owner As System.Windows.Forms.Form) As List(Of Integer)
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.GetGuages()
            End If
        Catch
            engineInstance = Nothing
            Return Nothing
        End Try
    End Function
    Public Shared Function GetClassificationChartData(ByVal Owner As System.Windows.Forms.Form) As List(Of ClassificationChartData)
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.GetClassificationChartData()
            End If
        Catch
            engineInstance = Nothing
            Return Nothing
        End Try
    End Function
    Public Shared Function GetWorkforceChartData(ByVal Owner As System.Windows.Forms.Form) As List(Of WorkForceChartData)
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.GetWorkflowForceChartData()
            End If
        Catch
            engineInstance = Nothing
            Return Nothing
        End Try
    End Function
    Public Shared Function GetSeverityResponseChartData(ByVal Owner As System.Windows.Forms.Form) As List(Of SeverityResponseChart)
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.GetSeverityResponseChartData()
            End If
        Catch
            engineInstance = Nothing
            Return Nothing
        End Try
    End Function
    Public Shared Function GetAssigmentList(ByVal Owner As System.Windows.Forms.Form) As Dictionary(Of Integer, List(Of IncidentAssignment))
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.GetAssigedUsersList()
            End If
        Catch
            engineInstance = Nothing
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' The result is one of three fixed strings. "Online" means ready. "StillLoading" means
    ''' reachable but not ready. "ServerDown" means unreachable or the ready check threw. Any change
    ''' to these literals must be matched wherever they are compared.
    ''' </summary>
    Public Shared Function ServerReady(ByVal Owner As System.Windows.Forms.Form) As String
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                If engineInstance.ServerReady() Then
                    Return "Online"
                Else
                    Return "StillLoading"
                End If
            Else
                Return "ServerDown"
            End If
        Catch
            engineInstance = Nothing
            Return "ServerDown"
        End Try
    End Function
    ''' <summary>
    ''' When the server is unreachable, this also clears the cached proxy. It returns True on both
    ''' failure paths, so only an engine False reads as failure.
    ''' </summary>
    Public Shared Function ReloadUsersAndGroupsNames(ByVal Owner As System.Windows.Forms.Form) As Boolean
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.ReloadUsersAndGroupsNames()
            Else
                engineInstance = Nothing
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Returns the engine's value when the server is reachable. On any failure the result is
    ''' CStr(True), which is the string "True", so an empty value cannot be used to detect failure.
    ''' </summary>
    Public Shared Function LicenseMac(ByVal Owner As System.Windows.Forms.Form) As String
        'Try to open connection between the web server and the dashboard and check is it ok then ok to continue
        Try
            If ServerCommunicateion(Owner, False) Then
                Return engineInstance.LicenseMac()
            Else
                engineInstance = Nothing
            End If
        Catch
            engineInstance = Nothing
        End Try
        Return CStr(True)

    End Function
End Class
