Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Collections.Specialized
Imports Microsoft.Win32
Imports brilaVikDAL.Structs
Imports System.Reflection

''' <summary>
''' Login form that checks the server, reads the license and authenticates a user before the
''' dashboard loads. On load it fills the last user name and the MaxSessions value from the local
''' machine registry, and lists recently used server addresses. Enter in any input field, or the
''' button, calls clicklogin. That method reaches the engine service on port 11000, checks that the
''' server is ready and that a dashboard license slot is free, then takes the database connection
''' string from the returned module configuration. It then checks the credentials against the
''' accounts table, sets the global user and license fields, and hands control to
''' LoaderForm.LoadControls.
''' </summary>
Public Class LoginPage
    Private Sub LoginPage_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.ActiveControl = UltraTextEditor2
        Try
            Dim key As RegistryKey

            ' The key is opened writable under LocalMachine. Any failure in this block, including
            ' a missing key, is only logged at level 2, and MaxSessions then keeps whatever value
            ' it already had.
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik\Brilavik Dashboard", True)
            If key.GetValue("brilaVikLastUser") <> "" Then
                UltraTextEditor1.Text = key.GetValue("brilaVikLastUser")
            Else
                UltraTextEditor1.Text = "Admin"

            End If
            Try
                ' A stored zero or an unreadable value both become 1, so at least one session is
                ' always allowed once the key opens.
                MaxSessions = key.GetValue("MaxSessions")
                If MaxSessions = 0 Then
                    MaxSessions = 1
                End If
            Catch
                MaxSessions = 1
            End Try
            If MaxSessions = 0 Then
                MaxSessions = 1
            End If
            key.Close()
            key = Nothing
        Catch
            writelog(2, "Unable to get registry user/ipaddress " & Err.Description)
        End Try
        ' On first run the setting is Nothing, so it is seeded with the loopback address, which
        ' gives the Rows(0) selection below a row to pick.
        If My.Settings.RecenlyUsedServerIP Is Nothing Then
            My.Settings.RecenlyUsedServerIP = New StringCollection
            My.Settings.RecenlyUsedServerIP.Add("127.0.0.1")
        End If
        cbServerIP.DataSource = My.Settings.RecenlyUsedServerIP
        cbServerIP.DataBind()
        cbServerIP.DisplayLayout.Bands(0).ColHeadersVisible = False
        cbServerIP.SelectedRow = cbServerIP.Rows(0)
        ProcessExist(Me)
        If UltraTextEditor1.Text <> "" Then
            UltraTextEditor2.Focus()
        End If
        ' Requires this form to be an MDI child of a Loader; the cast throws otherwise.
        CType(Me.MdiParent, Loader).RadTitleBar1.AllowResize = False
    End Sub

    ''' <summary>
    ''' Character 13 is Enter; pressing it in the user name, password or server field all start the
    ''' same login as the button.
    ''' </summary>
    Private Sub UltraTextEditor1_keypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles UltraTextEditor1.KeyPress

        If e.KeyChar = Chr(13) Then
            clicklogin()
        End If
    End Sub

    Private Sub UltraTextEditor2_keypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles UltraTextEditor2.KeyPress
        If e.KeyChar = Chr(13) Then
            clicklogin()
        End If
    End Sub

    Private Sub cbServerIP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cbServerIP.KeyPress
        If e.KeyChar = Chr(13) Then
            clicklogin()
        End If
    End Sub

    ''' <summary>
    ''' Runs the steps in a fixed order. It validates the server address, connects to the engine
    ''' proxy, checks readiness and license, records the server in the recent list, validates user
    ''' name and password, test-opens the database, then authenticates. Each failure shows a
    ''' notification and returns, except the two End statements, which terminate the whole
    ''' application.
    ''' </summary>
    Public Sub clicklogin()
        Dim sqlc As SqlCommand
        Dim m As New Notification
        Dim sqlr As SqlDataReader
        Dim conn As SqlConnection
        Dim Proxy As EngineProxy.EngineServiceProxy
        Dim dict As ModuleComm.Commons.DataContracts.SerializableDictionary
        Dim days As Integer = 0
        Dim failed As String

        If cbServerIP.Text = "" Then

            m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "brilaVik server address is missing", Notification.DialogModeEnum.ShowDialog, Me)

            Exit Sub
        End If
        ' The global server address is set before the connection is tried, so it holds the typed
        ' value even when the connection fails.
        brilaVikServerIP = cbServerIP.Text

        Try
            Proxy = EngineProxy.EngineProxy.GetEngineService(brilaVikServerIP, "11000")
            If Proxy Is Nothing Then
                m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to connect to brilaVik Server", Notification.DialogModeEnum.ShowDialog, Me)
                writelog(1, "Unable to connect to brilaVik Server")
                Exit Sub
            End If
        Catch ex As Exception
            m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to connect to brilaVik Server", Notification.DialogModeEnum.ShowDialog, Me)
            writelog(1, "Unable to connect to brilaVik Server")
            Exit Sub
        End Try
        Try
            Proxy.Open()
        Catch ex As Exception
            m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to open connection to brilaVik Server", Notification.DialogModeEnum.ShowDialog, Me)
            writelog(1, "Unable to open connection to brilaVik Server")

            Exit Sub
        End Try
        dict = New ModuleComm.Commons.DataContracts.SerializableDictionary()
        dict("Type") = "Dashboard"
        failed = ""
        Try
            ' Only StillLoading and ServerDown stop here. Online, and any other returned string,
            ' fall through to the license check.
            Dim ss As String = Server.ServerReady(ParentForm)

            If ss = "Online" Then
            ElseIf ss = "StillLoading" Then
                m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "brilaVik server is still loading, please wait.", Notification.DialogModeEnum.ShowDialog, Me)
                Proxy.Close()
                Exit Sub
            ElseIf ss = "ServerDown" Then
                m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to open connection to brilaVik Server", Notification.DialogModeEnum.ShowDialog, Me)
                writelog(1, "Unable to open connection to brilaVik Server")
                Proxy.Close()

                Exit Sub

            End If
            ' This takes a dashboard slot on the server for DashboardID; a refusal stops login
            ' before any credentials are checked.
            If Not Proxy.LicenseAddDashboard(DashboardID) Then
                failed = "Access prohibited due to license limitations"

                m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Access prohibited due to license limitations", Notification.DialogModeEnum.ShowDialog, Me)
                writelog(1, "Access prohibited due to license limitations")
                Proxy.Close()
                Exit Sub
            End If
            dict = Proxy.GetModuleConfiguration(dict)
            productkey = Proxy.GetProductKey
            LicenseMode = Proxy.LicenseMode
            days = Proxy.TrialDaysLeft


            ' An empty product key is reported as the server being unavailable, even though the
            ' proxy calls succeeded.
            If productkey = "" Then
                m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "brilaVik server is not available", Notification.DialogModeEnum.ShowDialog, Me)
                writelog(1, "brilaVik server is not available")
                Proxy.Close()
                Exit Sub
            End If
        Catch ex As Exception
            m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to connect to brilaVik Server", Notification.DialogModeEnum.ShowDialog, Me)

            ' failed is prefixed to the logged message, so a license refusal shows up in the log
            ' text if a later call in this block throws.
            writelog(1, failed & " " & ex.Message)

            Proxy.Close()
            Exit Sub

        End Try
        Proxy.Close()

        ' Runs once the server checks pass but before the user name and password are validated, so
        ' the address is saved in the recent list even if authentication later fails.
        UpdateRecentList(My.Settings.RecenlyUsedServerIP, brilaVikServerIP, 5)


        conn = New SqlConnection
        If UltraTextEditor1.Text = "" Then

            m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "User name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        If UltraTextEditor2.Text = "" Then
            m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Password is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        Try
            If dict.ContainsKey("ConnectionString") Then
                conn.ConnectionString = dict.Item("ConnectionString")
                conn.Open()
                connectionstring = dict.Item("ConnectionString")
            Else
                m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to access brilaVik database server", Notification.DialogModeEnum.ShowDialog, Me)
                writelog(1, "Unable to access database ")
                writelog(2, "Unable to access database " & Err.Description)
                Exit Sub
            End If
        Catch
            m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to access brilaVik database server", Notification.DialogModeEnum.ShowDialog, Me)
            writelog(1, "Unable to access database ")
            writelog(2, "Unable to access database " & Err.Description)
            Exit Sub
        End Try

        conn.Close()
        ' Runs between the test connection and opendb, before the settings fields are read by the
        ' authentication switch below.
        ReadSystemSettings()
        Dim loggedin As Integer = 0
        Dim guid As Integer = 0
        If opendb(conn) = 1 Then

            Try
                ' The user name is passed as a parameter. Only accounts with role 1, 2 or 3 that
                ' are not deleted match, and only the first matching row is read.
                sqlc = New SqlCommand("SELECT * FROM accounts where uname = @uname and (role = 1 or role = 2 or role =3) and deleted = 0", conn)
                sqlc.Parameters.AddWithValue("@uname", UltraTextEditor1.Text)
                sqlr = sqlc.ExecuteReader
                If sqlr.Read Then

                    ' The account with Unumber 1 is always checked against the stored SHA512 hash,
                    ' whatever authentication mode is configured.
                    If sqlr.Item("Unumber") = 1 Then
                        If Recover_ENCR.VerifyHash(UltraTextEditor2.Text, "SHA512", sqlr("Password1")) = True Then
                            loggedin = 1
                        End If
                    Else

                        ' Directory checks run only when the stored connection status is 1;
                        ' otherwise loggedin stays 0 and the login is rejected.
                        Select Case brilaVikSettings._ActiveDirectoryAuthentication
                            Case "brilaVik"

                                If Recover_ENCR.VerifyHash(UltraTextEditor2.Text, "SHA512", sqlr("Password1")) = True Then
                                    loggedin = 1
                                End If
                            Case "Active Directory"
                                If brilaVikSettings._ActiveDirectoryConnectionStatus = 1 Then
                                    If ActiveDirectoryConnection.IsUserAuthenticated(brilaVikSettings._ActiveDirectoryDomain, UltraTextEditor1.Text, UltraTextEditor2.Text, brilaVikSettings._ActiveDirectoryServerIP) = "True" Then loggedin = 1
                                End If
                            Case "Mixed Mode"

                                ' In mixed mode, an empty ActiveDirectoryID selects the local hash
                                ' check, and any other value sends the credentials to the
                                ' directory server.
                                If sqlr("ActiveDirectoryID") = "" Then
                                    If Recover_ENCR.VerifyHash(UltraTextEditor2.Text, "SHA512", sqlr("Password1")) = True Then
                                        loggedin = 1
                                    End If
                                Else
                                    If brilaVikSettings._ActiveDirectoryConnectionStatus = 1 Then
                                        If ActiveDirectoryConnection.IsUserAuthenticated(brilaVikSettings._ActiveDirectoryDomain, UltraTextEditor1.Text, UltraTextEditor2.Text, brilaVikSettings._ActiveDirectoryServerIP) = "True" Then loggedin = 1
                                    End If
                                End If
                        End Select

                    End If

                    If loggedin = 1 Then
                        ' Columns are read partly by ordinal (8, 1, 0, 2, 3), so these lines
                        ' depend on the column order that SELECT * returns from accounts.
                        LoggedInUserRule = sqlr.Item(8)
                        LoggedInUserName = sqlr.Item(1)
                        LoggedInUserNumber = sqlr.Item(0)

                        ' userrolename holds the typed login name, while userrolenumber repeats
                        ' column 0, the same value as LoggedInUserNumber.
                        userrolename = UltraTextEditor1.Text
                        userrolenumber = sqlr.Item(0)

                        userfirstname = sqlr.Item(2)
                        LoggedInUserSiteNumber = sqlr.Item("Site")

                        If userfirstname = "" Then
                            userfirstname = "Unknown"
                        End If
                        userlastname = sqlr.Item(3)
                        If userlastname = "" Then
                            userlastname = "Unknown"
                        End If
                        Try
                            Dim rk As RegistryKey
                            ' Remembers the successful user name for the next load; a registry
                            ' write failure is logged as Error 230 and login continues.
                            rk = Registry.LocalMachine.OpenSubKey("SOFTWARE\brilaVik\Brilavik Dashboard", True)
                            rk.SetValue("brilaVikLastUser", UltraTextEditor1.Text)
                            rk.Close()
                            rk = Nothing
                        Catch
                            writelog(2, "Error 230 " & Err.Description)
                        End Try
                    Else
                        ' The password is cleared, but the user name stays, so the user can retype
                        ' only the password.
                        m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incorrect user name or bad password", Notification.DialogModeEnum.ShowDialog, Me)
                        UltraTextEditor2.Text = ""
                        sqlr.Close()
                        closedb(conn)
                        Exit Sub

                    End If

                Else
                    m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Incorrect user name or bad password", Notification.DialogModeEnum.ShowDialog, Me)
                    UltraTextEditor2.Text = ""
                    sqlr.Close()
                    closedb(conn)
                    Exit Sub
                End If
                sqlr.Close()

            Catch
                ' Any exception during the query or authentication shows a generic message, logs
                ' Error 231 and ends the application instead of returning to the form.
                m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unknown error, please refer to dashboard logs", Notification.DialogModeEnum.ShowDialog, Me)
                writelog(2, "Error 231 " & Err.Description)
                End
            End Try

        End If
        sqlr = Nothing

        sqlc = Nothing
        closedb(conn)
        conn = Nothing

        ' A role value of zero ends the application here, after the connection has been closed.
        If LoggedInUserRule = 0 Then
            End
        End If

        writelog(1, "Console logged by " & userfirstname & " " & userlastname)

        ' days comes from TrialDaysLeft and is shown only in the Trial case. NoLicense changes
        ' nothing. Any other mode string sets LicenseInstalled and reports an expired license.
        Select Case LicenseMode
            Case "Licensed"

                LicenseInstalled = True
                brilaVikFreeEdition = False
                Loader.eyeShareEditionCheck()
            Case "Trial"
                m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageWarning, "brilaVik TRIAL license will expire in " & days.ToString & " days ", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
                LicenseInstalled = True
                brilaVikFreeEdition = False
                Loader.eyeShareEditionCheck()


            Case "Free"
                brilaVikFreeEdition = True
                LicenseInstalled = True
                Loader.eyeShareEditionCheck()
            Case "NoLicense"


            Case Else
                LicenseInstalled = True
                m.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "brilaVik license has expired!", Notification.DialogModeEnum.ShowDialog, Me.ParentForm)
        End Select

        ' The form is hidden before the main controls load and closed afterwards.
        Me.Hide()

        LoaderForm.LoadControls()

        Close()
    End Sub

    ''' <summary>
    ''' Moves the value to the top and trims the list to the limit, then saves the settings. Example
    ''' with limit 5: [a,b,c,d,e] plus f gives [f,a,b,c,d,e], and RemoveAt(5) drops e. Re-adding c
    ''' removes it first, which gives [c,a,b,d,e] with nothing trimmed.
    ''' </summary>
    Private Sub UpdateRecentList(ByRef col As StringCollection, ByVal RecentlyUsedVal As String, ByVal MaxNumberOfItems As Integer)
        If col.Contains(RecentlyUsedVal) Then col.Remove(RecentlyUsedVal)
        col.Insert(0, RecentlyUsedVal)
        If col.Count > MaxNumberOfItems Then col.RemoveAt(MaxNumberOfItems)
        My.Settings.Save()
    End Sub

    Private Sub UltraButton1_Click(sender As System.Object, e As System.EventArgs) Handles UltraButton1.Click
        clicklogin()
    End Sub
End Class
