Imports System.Data.SqlClient
Imports ModuleComm.Commons.DataContracts

''' <summary>
''' Test helper: the state a licensed login leaves behind (LoginPage.clicklogin after the engine's licence answer):
''' the engine proxy open on 127.0.0.1, the connection string the engine gives, the system settings read and the
''' Admin account logged in. It sets those globals itself and passes no licence check: the engine stand-in still
''' refuses every licence operation (LicenseAddUser, LicenseWorkflow, toolboxes ...), and those gates stay in force.
''' </summary>
Public Module LoggedIn

    ''' <summary>Logs the given account in as clicklogin does once its password is verified (Admin by default).</summary>
    Public Sub AsUser(Optional ByVal userNumber As Integer = 1)
        ServerKeepAlive = True
        eyeShareServerIP = "127.0.0.1"
        eyeShareServerPort = "11000"
        ' a login of its own opens its own engine link (a link that a timed-out call left faulted failed every later test)
        engineInstance = Nothing
        If Not Server.ServerCommunicateion(Nothing, False) Then Throw New InvalidOperationException("the engine stand-in does not answer on 127.0.0.1:11000")
        Dim dict As New SerializableDictionary()
        dict("Type") = "Dashboard"
        dict = engineInstance.GetModuleConfiguration(dict)
        connectionstring = dict("ConnectionString")
        productkey = engineInstance.GetProductKey()
        ReadSystemSettings()
        Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("SELECT * FROM accounts WHERE unumber = @n", conn)
            cmd.Parameters.AddWithValue("@n", userNumber)
                conn.Open()
            Using r As SqlDataReader = cmd.ExecuteReader()
                If Not r.Read() Then Throw New InvalidOperationException("no account " & userNumber)
                LoggedInUserRule = r.Item(8)
                LoggedInUserName = r.Item(1)
                LoggedInUserNumber = r.Item(0)
                userrolename = r.Item(1)
                userrolenumber = r.Item(0)
                userfirstname = r.Item(2)
                userlastname = r.Item(3)
                LoggedInUserSiteNumber = Val(r.Item("Site").ToString())
            End Using
        End Using
        ' What the "Licensed" branch of clicklogin sets.
        LicenseMode = "Licensed"
        LicenseInstalled = True
        eyeShareFreeEdition = False
    End Sub

End Module
