' Looks up names, numbers and flags in the application database for users, groups, modules, hosts,
' objects, incidents, problems, workflows, time frames and settings, and also converts times
' between UTC and user zones and builds source text for user rule code. Most classic lookups share
' one shape: make a new SqlConnection from connectionstring, open it through opendb, which must
' return 1, run one query, keep the first row if there is one, and always release through closedb.
' The newer routines use Using blocks and connection.Open instead. Many helpers call each other,
' such as the object-name dispatchers and the incident-to-problem lookups, so one call can open
' several connections in turn. GetTimeZone fills the module-level UserTimeZone and UserTimeZoneID,
' which the single-zone time helpers read, so it has to run before them; the Load routines fill
' shared dictionaries that other code reads later.
Imports System.Text
Imports System.Collections.ObjectModel
Imports eyeShareDAL

Module GetInfo


    '******************************************************************************************
    '* Function		            : get_user_name
    '* Input				    : user number , checkdeleted
    '* Returns User Name
    '******************************************************************************************
    Public Function get_user_name(ByVal UserNumber As Integer, ByVal CheckDeleted As Boolean) As String
        ' The function starts as the empty string, so an unknown number, a filtered-out deleted
        ' account or an opendb result other than 1 all give "" to the caller.
        get_user_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' With CheckDeleted True a deleted account gives "". With False the name still comes
            ' back, so the same user number 7 can give "" or its login name depending on the flag.
            If CheckDeleted Then
                ' UserNumber is an Integer, so the concatenated text holds only its digits; only
                ' the first row read is used.
                objcommand = New SqlClient.SqlCommand("SELECT uname FROM accounts where deleted = 0 and unumber =" & UserNumber, connection)
            Else
                objcommand = New SqlClient.SqlCommand("SELECT uname FROM accounts where unumber =" & UserNumber, connection)
            End If
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_user_name = objrd("uname")
            End If
        End If
        ' This release sequence closes every classic lookup in the module. closedb runs even when
        ' opendb did not return 1, so it is reached whether or not the connection ever opened.
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_user_full_name
    '* Input				    : user number
    '* Returns User Full Name
    '******************************************************************************************
    Public Function get_user_full_name(ByVal objectn) As String
        ' "" is returned when no account has this number or the open fails; deleted accounts are
        ' not filtered here.
        get_user_full_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT uname, lname , fname  FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' If either name part is empty, the login name stands in. Rows (uname "jdoe",
                ' fname "John", lname "") give "jdoe", while ("jdoe", "John", "Doe") give "John
                ' Doe" with one space between the parts.
                If ((objrd("fname") = "") Or (objrd("lname") = "")) Then
                    get_user_full_name = objrd("uname")
                Else
                    get_user_full_name = objrd("fname") + " " + objrd("lname")
                End If

            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    '******************************************************************************************
    '* Function		            : get_user_number_by_full_name
    '* Input				    : user full name
    '* Returns User Number
    '******************************************************************************************
    Public Function get_user_number_by_full_name(ByVal objectn As String) As Integer
        ' 0 means no account matched; callers treat a 0 user number as not found.
        get_user_number_by_full_name = 0
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' No name filter is pushed to the query: every non-deleted account is read and
            ' compared in memory, so the cost grows with the size of the accounts table.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where deleted = 0", connection)
            objrd = objcommand.ExecuteReader()
            While objrd.Read
                ' The input must be exactly first name, one space, last name, matching the output
                ' of get_user_full_name's second branch. Accounts shown by login name alone (empty
                ' fname or lname) can't be found this way.
                If objectn = objrd("fname") + " " + objrd("lname") Then
                    ' The result is overwritten on each match, so with two accounts named "Ann
                    ' Lee" the one read last wins; the query has no ORDER BY, so the server
                    ' decides that order. Ordinal 0 is the first column of accounts.
                    get_user_number_by_full_name = objrd(0)
                End If
            End While
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_user_number
    '* Input				    : user name
    '* Returns User Number
    '******************************************************************************************
    Public Function get_user_number(ByVal objectn As String) As Integer
        ' 0 is kept when no non-deleted account has this login name or the open fails.
        get_user_number = 0
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The name goes through cont before it is placed between the quotes, and deleted
            ' accounts are excluded, so a removed login gives 0 even though its row remains.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where uname  =  '" & cont(objectn) & "' and deleted = 0", connection)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_user_number = objrd(0)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_first_name
    '* Input				    : user number
    '* Returns First Name
    '******************************************************************************************
    Public Function get_first_name(ByVal objectn) As String
        ' The following helpers read accounts with SELECT * and fixed ordinals: 2 first name, 3
        ' last name, 4 email, 5 phone, 6 cell, 7 description, 8 role, 12 in get_skype and 16 in
        ' get_listener. Adding or reordering columns in accounts shifts all of them.
        get_first_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' Ordinal 2 of accounts; deleted accounts are not filtered, so a removed user's
                ' first name is still returned.
                get_first_name = objrd(2)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_last_name
    '* Input				    : user number
    '* Returns Last Name
    '******************************************************************************************
    Public Function get_last_name(ByVal objectn) As String
        get_last_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' Ordinal 3 of accounts, the column get_first_name's neighbour; "" when the number
                ' is unknown.
                get_last_name = objrd(3)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_email
    '* Input				    : user number
    '* Returns User email
    '******************************************************************************************
    Public Function get_email(ByVal objectn) As String
        get_email = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' Ordinal 4 of accounts.
                get_email = objrd(4)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_phone
    '* Input				    : user number
    '* Returns User phone
    '******************************************************************************************
    Public Function get_phone(ByVal objectn) As String
        get_phone = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' Ordinal 5 of accounts.
                get_phone = objrd(5)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_cell
    '* Input				    : user number
    '* Returns User cell
    '******************************************************************************************
    Public Function get_cell(ByVal objectn) As String
        get_cell = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' Ordinal 6 of accounts.
                get_cell = objrd(6)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_user_description
    '* Input				    : user number
    '* Returns User description
    '******************************************************************************************
    Public Function get_user_description(ByVal objectn) As String
        get_user_description = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' Ordinal 7 of accounts.
                get_user_description = objrd(7)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_user_role
    '* Input				    : user number
    '* Returns User role
    '******************************************************************************************
    Public Function get_user_role(ByVal objectn) As String
        get_user_role = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' Ordinal 8 of accounts, returned as text.
                get_user_role = objrd(8)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_group_name
    '* Input				    : group number
    '* Returns group name
    '******************************************************************************************
    Public Function get_group_name(ByVal objectn) As String
        get_group_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' users_groups is read by ordinals: 1 holds the name returned here, and 0 holds the
            ' number that get_group_number returns for a name.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM users_groups where ugnumber = @ugnumber", connection)
            objcommand.Parameters.AddWithValue("@ugnumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_group_name = objrd(1)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_group_number
    '* Input				    : group name
    '* Returns group number
    '******************************************************************************************
    Public Function get_group_number(ByVal objectn) As Integer
        ' There is no explicit default: when no group has this name or the open fails, the Integer
        ' function returns its language default 0.
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM users_groups where ugname = @ugname", connection)
            objcommand.Parameters.AddWithValue("@ugname", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_group_number = objrd(0)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_module_group_name
    '* Input				    : module group number
    '* Returns module group name
    '******************************************************************************************
    Public Function get_module_group_name(ByVal objectn) As String
        get_module_group_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Ordinal 1 of modules_groups is returned as the name.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM modules_groups where mgnumber = @mgnumber", connection)
            objcommand.Parameters.AddWithValue("@mgnumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_module_group_name = objrd(1)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_duty_name
    '* Input				    : duty number
    '* Returns duty name
    '******************************************************************************************
    Public Function get_duty_name(ByVal objectn) As String
        get_duty_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' duty rows are read by ordinal: 1 is the name here, 0 the number in get_duty_number.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM duty where dnumber = @dnumber", connection)
            objcommand.Parameters.AddWithValue("@dnumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_duty_name = objrd(1)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    '******************************************************************************************
    '* Function		            : get_duty_number
    '* Input				    : duty name
    '* Returns duty number
    '******************************************************************************************
    Public Function get_duty_number(ByVal objectn As String) As Integer
        ' Like get_group_number, this relies on the Integer default 0 when nothing matches.
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM duty where dname = @dname", connection)
            objcommand.Parameters.AddWithValue("@dname", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_duty_number = objrd(0)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    '******************************************************************************************
    '* Function		            : get_module_name
    '* Input				    : module number
    '* Returns module name
    '******************************************************************************************
    Public Function get_module_name(ByVal objectn) As String
        get_module_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' modules is read by ordinal: 0 number, 1 type (get_module_type), 2 name, 3
            ' description, 4 ip and 5 port. This name lookup has no deleted filter, so removed
            ' modules still resolve, unlike the description, ip and port helpers.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM modules where  mnumber = @mnumber", connection)
            objcommand.Parameters.AddWithValue("@mnumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_module_name = objrd(2)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_module_number
    '* Input				    : module name
    '* Returns module number
    '******************************************************************************************
    Public Function get_module_number(ByVal objectn As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The 0 default is set only after a successful open; on a failed open the function
            ' still returns 0 as the Integer default.
            get_module_number = 0
            ' Only non-deleted modules match, and the name passes through cont before it is
            ' quoted; with duplicate names the first row read wins.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM modules where deleted = 0 and mname = '" & cont(objectn) & "'", connection)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_module_number = objrd(0)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_module_description
    '* Input				    : module number
    '* Returns module description
    '******************************************************************************************
    Public Function get_module_description(ByVal objectn) As String
        get_module_description = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The deleted = 0 filter makes a removed module give "" here even though
            ' get_module_name still returns its name.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM modules where deleted = 0 and mnumber = @mnumber", connection)
            objcommand.Parameters.AddWithValue("@mnumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_module_description = objrd(3)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    '******************************************************************************************
    '* Function		            : get_module_ip
    '* Input				    : module number
    '* Returns module ip
    '******************************************************************************************
    Public Function get_module_ip(ByVal objectn) As String
        get_module_ip = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM modules where deleted = 0 and mnumber = @mnumber", connection)
            objcommand.Parameters.AddWithValue("@mnumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' Ordinal 4 of modules, for non-deleted modules only.
                get_module_ip = objrd(4)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    '******************************************************************************************
    '* Function		            : get_module_port
    '* Input				    : module number
    '* Returns module port
    '******************************************************************************************
    Public Function get_module_port(ByVal objectn) As String
        get_module_port = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM modules where deleted = 0 and mnumber = @mnumber", connection)
            objcommand.Parameters.AddWithValue("@mnumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' The port comes back as text from ordinal 5; callers convert it as needed.
                get_module_port = objrd(5)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_plan_number
    '* Input				    : plan name
    '* Returns plan number
    '******************************************************************************************
    Public Function get_plan_number(ByVal WorkflowName As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Only plans with WorkflowType 0 are considered, so a plan of another type with the
            ' same name gives 0 here; get_actionplan_number drops that filter.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM plans where name  =  '" & cont(WorkflowName) & "' and WorkflowType = 0", connection)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_plan_number = objrd(0)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : GetProblemName
    '* Input				    : Problem Number
    '* Returns Problem Name By Linq
    '******************************************************************************************
    Public Function GetProblemName(ByVal ServiceNumber As Integer) As String
        ' The data context is disposed by the Using block on every path, including the early
        ' Return. SingleOrDefault gives Nothing when no row matches, which turns into "", and
        ' throws when more than one row matches; that exception is not caught here.
        Using Context As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
            Dim Problem As TBL_Problem = (From p In Context.TBL_Problems Where p.Pnumber = ServiceNumber).SingleOrDefault
            If Problem IsNot Nothing Then
                Return Problem.Name
            End If
            Return ""
        End Using
    End Function

    '******************************************************************************************
    '* Function		            : GetKnowledgebaseName
    '* Input				    : Knowledgebase Number
    '* Returns Knowledgebase Name By Linq
    '******************************************************************************************
    Public Function GetKnowledgebaseName(ByVal KnowledgebaseNumber As Integer) As String
        Using Context As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
            ' Same pattern as GetProblemName against the Solutions set, keyed by Snumber.
            Dim Solution As Solution = (From p In Context.Solutions Where p.Snumber = KnowledgebaseNumber).SingleOrDefault
            If Solution IsNot Nothing Then
                Return Solution.Sname
            End If
            Return ""
        End Using
    End Function

    '******************************************************************************************
    '* Function		            : GetWorkflowName
    '* Input				    : Workflow Number
    '* Returns Workflow Name By Linq
    '******************************************************************************************
    Public Function GetWorkflowName(ByVal WorkflowNumber As Integer) As String
        Using Context As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
            ' Same pattern against Plans; unlike get_plan_number there is no WorkflowType filter.
            Dim Plan As Plan = (From p In Context.Plans Where p.Pnumber = WorkflowNumber).SingleOrDefault
            If Plan IsNot Nothing Then
                Return Plan.Name
            End If
            Return ""
        End Using
    End Function

    '******************************************************************************************
    '* Function		            : GetTagName
    '* Input				    : Tag Number
    '* Returns Tag Name By Linq
    '******************************************************************************************
    Public Function GetTagName(ByVal TagNumber As Integer) As String
        Using Context As DashboardDataAccessContext = DashboardDataProvider.GetDashBoardData
            ' Same pattern against Parameters, keyed by pnumber.
            Dim Tag As Parameter = (From p In Context.Parameters Where p.pnumber = TagNumber).SingleOrDefault
            If Tag IsNot Nothing Then
                Return Tag.Name
            End If
            Return ""
        End Using
    End Function
    '******************************************************************************************
    '* Function		            : GetDeviceName
    '* Input				    : device number
    '* Returns device name
    '******************************************************************************************
    Public Function GetDeviceName(ByVal objectn) As String
        ' "" is returned for an unknown host number, a failed open, or a query error; errors are
        ' written to the log at level 2 rather than raised.
        GetDeviceName = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Only hname is selected and there is no device type or deleted filter, so any host
            ' row with this number resolves.
            objcommand = New SqlClient.SqlCommand("SELECT hname FROM hosts where hnumber = @hnumber", connection)
            objcommand.Parameters.AddWithValue("@hnumber", objectn)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    GetDeviceName = objrd("hname")
                End If
                ' The reader is closed inside the Try, so a failed ExecuteReader skips the Close
                ' and goes straight to the log call.
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to get device name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_device_type
    '* Input				    : device number
    '* Returns device type
    '******************************************************************************************
    Public Function get_device_type(ByVal objectn) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        ' The default is set before opening, so every failure path returns 0. The devicetype
        ' values 0 and 1 are the ones GetDeviceNumber filters on.
        get_device_type = 0
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM hosts where hnumber = @hnumber", connection)
            objcommand.Parameters.AddWithValue("@hnumber", objectn)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_device_type = objrd("devicetype")
                End If
            Catch ex As Exception
                writelog(2, "Unable to get device type " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_classification
    '* Input				    : classification number
    '* Returns classification name
    '******************************************************************************************
    Public Function get_classification(ByVal objectn) As String
        get_classification = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Ordinal 1 of Classifications_type is the name; get_classification_name does the same
            ' lookup with the number concatenated into the text.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM Classifications_type where cnumber = @cnumber", connection)
            objcommand.Parameters.AddWithValue("@cnumber", objectn)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_classification = objrd(1)
                End If
            Catch ex As Exception
                writelog(2, "Unable to get classification name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_objects_level
    '* Input				    : from , subject , body
    '* Returns the highest objects level
    '******************************************************************************************
    Public Function get_objects_level(ByVal from As String, ByVal subject As String, ByVal body As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        ' The running maximum starts at 0, so the result is never below 0: if all three levels
        ' found are negative, 0 is returned.
        Dim mtempval As Integer
        If opendb(connection) = 1 Then
            Try
                ' Type 1 objects are matched on tname against the sender text. Type 2 and type 3
                ' objects are matched on tobject against subject and body, so the three inputs are
                ' compared with different columns.
                objcommand = New SqlClient.SqlCommand("SELECT olevel from objects where otype = 1 and tname = '" & cont(from) & "'", connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    mtempval = objrd(0)
                End If
                ' Only the first row of each query counts; a second type 2 object with the same
                ' tobject and a higher level is ignored.
                objcommand = New SqlClient.SqlCommand("SELECT olevel from objects where otype = 2 and tobject = '" & cont(subject) & "'", connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Strict greater-than: a later equal level leaves the running value unchanged.
                    ' Example: sender level 2, subject level 5, no body row gives 5; sender 4,
                    ' subject 4, body 1 gives 4.
                    If objrd(0) > mtempval Then
                        mtempval = objrd(0)
                    End If
                End If
                objcommand = New SqlClient.SqlCommand("SELECT olevel from objects where otype = 3 and tobject = '" & cont(body) & "'", connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    If objrd(0) > mtempval Then
                        mtempval = objrd(0)
                    End If
                End If
                get_objects_level = mtempval
            Catch ex As Exception
                ' Any error in the three queries discards partial results and returns 0, and the
                ' error is logged.
                get_objects_level = 0
                writelog(2, "Unable to get objects crucial level " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_device_level
    '* Input				    : device name
    '* Returns device level
    '******************************************************************************************
    Public Function get_device_level(ByVal objectn As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The 0 default is set after the open succeeds; a failed open still yields 0 as the
            ' Integer default.
            get_device_level = 0
            ' The host is found by name across all device types, without a deleted filter, and the
            ' first row read wins.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM hosts where hname = '" & cont(objectn) & "'", connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Ordinal 14 of hosts holds the level; SELECT * ties this to that table's
                    ' column order, as in get_device_number_level.
                    get_device_level = objrd(14)
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Device Level " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    ''' <summary>
    ''' Same as get_device_level but keyed by host number; the number is quoted in the text and the
    ''' server compares it with hnumber.
    ''' </summary>
    Public Function get_device_number_level(ByVal objectn As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            get_device_number_level = 0
            objcommand = New SqlClient.SqlCommand("SELECT * FROM hosts where hnumber = '" & objectn & "'", connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_device_number_level = objrd(14)
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Device Level " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : GetDeviceNumber
    '* Input				    : device name , device type
    '* Returns device number
    '******************************************************************************************
    Public Function GetDeviceNumber(ByVal objectn As String, ByVal tp As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' 0 stays the result when nothing matches, when the query fails, or when tp is not one
            ' of the handled values.
            GetDeviceNumber = 0
            ' tp 0 and 1 restrict the match to that devicetype; 3 matches any type. For any other
            ' tp no command is built, ExecuteReader is then called on Nothing, and the resulting
            ' exception is caught and logged, leaving 0.
            Select Case tp
                Case 0
                    objcommand = New SqlClient.SqlCommand("SELECT * FROM hosts where hname = '" & cont(objectn) & "' and devicetype = 0", connection)
                Case 1
                    objcommand = New SqlClient.SqlCommand("SELECT * FROM hosts where hname = '" & cont(objectn) & "' and devicetype = 1", connection)
                Case 3
                    objcommand = New SqlClient.SqlCommand("SELECT * FROM hosts where hname = '" & cont(objectn) & "'", connection)
            End Select
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Ordinal 0 of hosts is the host number returned to callers such as
                    ' get_object_number_global.
                    GetDeviceNumber = objrd(0)
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Device number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_class_number
    '* Input				    : device Class
    '* Returns device Class number
    '******************************************************************************************
    Public Function get_class_number(ByVal objectn As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            get_class_number = 0
            ' This returns ordinal 0 for a matching cname, the same lookup as
            ' get_classification_number; SQL Server table names are usually case-insensitive.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM classifications_type where cname = '" & cont(objectn) & "'", connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_class_number = objrd(0)
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Class number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_classification_name
    '* Input				    : device Classification
    '* Returns device Classifications name
    '******************************************************************************************
    Public Function get_classification_name(ByVal objectn As Integer) As String
        get_classification_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The Integer parameter is concatenated into the text, so only digits reach the query;
            ' ordinal 1 is the classification name.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM Classifications_type where cnumber = " & objectn, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_classification_name = objrd(1)
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Classifications name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_classification_number
    '* Input				    : device Classifications
    '* Returns device Classifications number
    '******************************************************************************************
    Public Function get_classification_number(ByVal objectn As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            get_classification_number = 0
            ' Same query and result as get_class_number; this one is the variant used by
            ' get_object_number_global for type 8.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM Classifications_type where  cname = '" & cont(objectn) & "'", connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_classification_number = objrd(0)
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Classifications number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_object_number
    '* Input				    : object name , object type
    '* Returns object number
    '******************************************************************************************
    Public Function get_object_number(ByVal objectn As String, ByVal tp As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        ' The default is set before the open, so every failure path, including a missing row,
        ' returns 0.
        get_object_number = 0
        If opendb(connection) = 1 Then
            ' Objects are matched by tname and otype together, so the same name can exist once per
            ' type; get_object_number_global passes types 1, 2, 3 and 6.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM objects where tname = '" & cont(objectn) & "' and otype = " & tp, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_object_number = objrd(0)
                End If
            Catch ex As Exception
                writelog(2, "Unable to Get Object Number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_object_name
    '* Input				    : object number
    '* Returns object name
    '******************************************************************************************
    Public Function get_object_name(ByVal objectn As Integer) As String
        get_object_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM objects where onumber =" & objectn, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Ordinal 15 of objects is returned as the name, keyed by onumber only,
                    ' without an otype filter.
                    get_object_name = objrd(15)
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Object Name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_object_value
    '* Input				    : object name , object type
    '* Returns object real name
    '******************************************************************************************
    Public Function get_object_value(ByVal objectname As String, ByVal objecttype As Integer) As String
        get_object_value = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The name goes through a parameter, while the Integer type is concatenated. The
            ' tobject column returned here is the one get_objects_level matches subject and body
            ' text against.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM objects where tname = @tname and otype = " & objecttype, connection)
            objcommand.Parameters.AddWithValue("@tname", objectname)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_object_value = objrd("tobject")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Object Real Name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_object_type
    '* Input				    : object number
    '* Returns object type
    '******************************************************************************************
    Public Function get_object_type(ByVal objectn As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' No default is assigned, so an unknown object number, a failed open or an error gives
            ' 0.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM objects where onumber =" & objectn, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_object_type = objrd("otype")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Object type " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_incident_state
    '* Input				    : incident number
    '* Returns incident state
    '******************************************************************************************
    Public Function get_incident_state(ByVal objectn As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        ' 0 is returned for an unknown incident or an error; get_incident_problems treats state1 =
        ' 3 as its own filter value.
        get_incident_state = 0
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT state1 FROM incidents where Number =" & objectn, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_incident_state = objrd(0)
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Incident state " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_incident_Name
    '* Input				    : incident number
    '* Returns incident object name - class name
    '******************************************************************************************
    Public Function get_incident_Name(ByVal objectn As Integer) As String
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        get_incident_Name = ""
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The two columns are joined with " - ", the same form get_incident_displayname builds
            ' and GetIncidentNumber splits apart.
            objcommand = New SqlClient.SqlCommand("SELECT Object_Name, Class_Name FROM incidents where Number =" & objectn, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Example: Object_Name "srv01" and Class_Name "CPU Load" give "srv01 - CPU
                    ' Load".
                    get_incident_Name = objrd(0) & " - " & objrd(1)
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get Incident name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    '******************************************************************************************
    '* Function		            : GetIncidentNumber
    '* Input				    : incident name object - Class name
    '* Returns incident number
    '******************************************************************************************
    Public Function GetIncidentNumber(ByVal objectn As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        ' Split breaks the text on every " - ": "srv01 - CPU Load" gives ("srv01", "CPU Load").
        ' Text without the separator has no second piece, so mtmp(1) below throws, the outer Try
        ' logs it and the result stays 0.
        Dim mtmp As Array = Split(objectn, " - ")
        Try
            If opendb(connection) = 1 Then
                objcommand = New SqlClient.SqlCommand("SELECT Number FROM incidents where object_name = @object_name and class_name = @class_name", connection)
                ' Trim drops spaces around each piece. Only the first two pieces are used, so "a -
                ' b - c" searches for object "a" with class "b".
                objcommand.Parameters.AddWithValue("@object_name", Trim(mtmp(0)))
                objcommand.Parameters.AddWithValue("@class_name", Trim(mtmp(1)))
                Try
                    objrd = objcommand.ExecuteReader()
                    If objrd.Read Then
                        GetIncidentNumber = objrd(0)
                    End If
                    objrd.Close()
                Catch ex As Exception
                    writelog(2, "Unable to Get Incident number " & Err.Description)
                End Try
            End If
        Catch ex As Exception
            writelog(2, "Unable to Get Incident number " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    ''' <summary>
    ''' Like GetIncidentNumber but takes the object and class names separately and also requires
    ''' Object_Type to equal Type; 0 is returned when nothing matches.
    ''' </summary>
    Public Function GetIncidentNumberByNames(ByVal Name As String, ByVal Classification As String, ByVal Type As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' Both names pass through cont before quoting; the Integer type is concatenated
                ' directly.
                objcommand = New SqlClient.SqlCommand("SELECT Number FROM incidents where object_name = '" & cont(Name) & "' and class_name = '" & cont(Classification) & "' and Object_Type = " & Type, connection)
                Try
                    objrd = objcommand.ExecuteReader()
                    If objrd.Read Then
                        GetIncidentNumberByNames = objrd(0)
                    End If
                    objrd.Close()
                Catch ex As Exception
                    writelog(2, "Unable to Get Incident number by name " & Err.Description)
                End Try
            End If
        Catch ex As Exception
            writelog(2, "Unable to Get Incident number " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_line_user_assignment
    '* Input				    : event number
    '* Returns user respond for alert main
    '******************************************************************************************
    Public Function get_line_user_assignment(ByVal eventnumber As String) As String
        get_line_user_assignment = ""
        ' An empty event number returns "" at once, without opening a connection.
        If eventnumber = "" Then
            Exit Function
        End If
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Only log rows with status 2 for this event count, and the first one read is used.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM log where eventnumber = @eventnumber and status = 2", connection)
            objcommand.Parameters.AddWithValue("@eventnumber", eventnumber)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Ordinal 16 of the log row holds the user number; get_user_full_name opens
                    ' its own connection while this reader is still open.
                    get_line_user_assignment = get_user_full_name(objrd(16))
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get user assignment " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_remark_status
    '* Input				    : history id
    '* Returns true if a remark exists for this history id
    '******************************************************************************************
    Public Function get_remark_status(ByVal HistoryID As String) As Boolean
        get_remark_status = False
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Any TBL_Remarks row for the history ID makes the result True; its contents are not
            ' read.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM TBL_Remarks where HistoryID = @HistoryID", connection)
            objcommand.Parameters.AddWithValue("@HistoryID", HistoryID)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_remark_status = True
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get remark status " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_response_used_method
    '* Input				    : eventnumber
    '* Returns response method used
    '******************************************************************************************
    Public Function get_response_used_method(ByVal eventnumber As String, ByVal usernumber As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The newest status 2 log row (highest number) written by a user other than usernumber
            ' is chosen, so the caller's own responses are skipped.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM log where eventnumber = @eventnumber and status = 2 and unumber <> " & usernumber & " order by number DESC", connection)
            objcommand.Parameters.AddWithValue("@eventnumber", eventnumber)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Ordinal 12 of the log row is a module number. get_module_type returns text,
                    ' which is converted to Integer on assignment; "6" and "7" come back for the
                    ' two fixed numbers that get_module_type handles without a query.
                    get_response_used_method = get_module_type(objrd(12))
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get response method " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_user_waiting_for_respond
    '* Input				    : eventnumber
    '* Returns user waiting to respond name
    '******************************************************************************************
    Public Function get_user_waiting_for_respond(ByVal eventnumber As String) As String
        get_user_waiting_for_respond = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Both the plain number and a copy with one leading zero are matched: "1234" matches
            ' rows stored as "1234" or "01234". Status 3 rows are the ones read here.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM log where ( eventnumber = @eventnumber or eventnumber = @eventnumber0 ) and status = 3", connection)
            objcommand.Parameters.AddWithValue("@eventnumber", eventnumber)
            objcommand.Parameters.AddWithValue("@eventnumber0", "0" & eventnumber)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' The first matching row's unumber is turned into a display name through
                    ' get_user_full_name, on a second connection.
                    get_user_waiting_for_respond = get_user_full_name(objrd("unumber"))
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get user waiting for respond name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_incident_device_name
    '* Input				    : incident number
    '* Returns incident device name
    '******************************************************************************************
    Public Function get_incident_device_name(ByVal Number As Integer) As String
        get_incident_device_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The incident number is concatenated as digits; "" comes back when no incident has
            ' it.
            objcommand = New SqlClient.SqlCommand("SELECT Object_Name FROM Incidents where Number = " & Number, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_incident_device_name = objrd("Object_Name")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get incident device name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_incident_classification_name
    '* Input				    : incident number
    '* Returns incident device classification name
    '******************************************************************************************
    Public Function get_incident_classification_name(ByVal Number As Integer) As String
        get_incident_classification_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Same lookup as get_incident_device_name but returns Class_Name.
            objcommand = New SqlClient.SqlCommand("SELECT Class_Name FROM Incidents where Number = " & Number, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_incident_classification_name = objrd("Class_Name")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get incident classification name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_problem_incident_selected
    '* Input				    : problem number , incident number
    '* Returns if problem is already oppend for this incident
    '******************************************************************************************
    Public Function get_problem_incident_selected(ByVal pnumber As Integer, ByVal Number As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The State value of the problem-incident link row is returned; with no link row, or
            ' on a failed open, the Integer default 0 comes back.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM TBL_Problems_Array where pnumber = " & pnumber & " and incident_number = " & Number, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_problem_incident_selected = objrd("State")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get problem incident selected " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_problem_name
    '* Input				    : problem number
    '* Returns problem name
    '******************************************************************************************
    Public Function get_problem_name(ByVal pnumber As Integer) As String
        get_problem_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Used by get_problem_name_by_incident and by get_object_name_global for type 10; ""
            ' when the problem number is unknown.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM TBL_Problems where pnumber = " & pnumber, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_problem_name = objrd("name")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get problem name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : GetProblemNumber
    '* Input				    : problem name
    '* Returns problem number
    '******************************************************************************************
    Public Function GetProblemNumber(ByVal Name As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' GetProblemNumber and Get_Problem_Number_By_Name run the same lookup; both give 0
            ' when no problem has this name, and the first row read wins for duplicates.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM TBL_Problems where name = @name", connection)
            objcommand.Parameters.AddWithValue("@name", Name)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    GetProblemNumber = objrd("pnumber")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get problem number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_problem_description
    '* Input				    : problem number
    '* Returns problem description
    '******************************************************************************************
    Public Function get_problem_description(ByVal pnumber As Integer) As String
        get_problem_description = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM TBL_Problems where pnumber = " & pnumber, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_problem_description = objrd("description")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get problem description " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_problem_number_by_incident
    '* Input				    : incident number
    '* Returns problem number
    '******************************************************************************************
    Public Function get_problem_number_by_incident(ByVal incident_number As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM Incidents where Number = " & incident_number, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' isproblem on the incident row holds the number of the problem the incident
                    ' belongs to; get_problem_incidents_numbers, get_problem_name_by_incident and
                    ' get_problem_description_by_incident all go through this column.
                    get_problem_number_by_incident = objrd("isproblem")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get problem number by incident " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : Get_Problem_Number_By_Name
    '* Input				    : problem name
    '* Returns problem number
    '******************************************************************************************
    Public Function Get_Problem_Number_By_Name(ByVal Name As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Same result as GetProblemNumber; only Pnumber is selected.
            objcommand = New SqlClient.SqlCommand("SELECT Pnumber FROM TBL_Problems where Name = @Name", connection)
            objcommand.Parameters.AddWithValue("@Name", Name)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    Get_Problem_Number_By_Name = objrd("Pnumber")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get problem number by name " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_IncidentsRefreshit
    '* Input				    : nothing
    '* Returns incidents refresh interval
    '******************************************************************************************
    Public Function get_IncidentsRefreshit(ByVal tp As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' With tp = 1 the counter is raised before it is read, so a stored 5 comes back as 6;
            ' any other tp only reads. The update runs through ExecuteSQLStmt, not through this
            ' connection.
            If tp = 1 Then
                ExecuteSQLStmt("update settings set IncidentsRefresh = IncidentsRefresh + 1")
            End If
            ' The settings row with number = 1 is the one every settings helper in this module
            ' reads, including the escalation and knowledge-base flags.
            objcommand = New SqlClient.SqlCommand("SELECT IncidentsRefresh FROM settings where number = 1", connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_IncidentsRefreshit = objrd("IncidentsRefresh")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get incidents refresh " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_TimeFrame_name
    '* Input				    : TimeFrames number
    '* Returns TimeFrames name
    '******************************************************************************************
    Public Function get_TimeFrame_name(ByVal objectn) As String
        get_TimeFrame_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM TimeFrames where tnumber = @tnumber", connection)
            objcommand.Parameters.AddWithValue("@tnumber", objectn)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                ' Ordinal 1 of TimeFrames is the name; ordinals 3 to 7 are read by
                ' Get_TimeFrame_activityStr.
                get_TimeFrame_name = objrd(1)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_TimeFrame_number
    '* Input				    : TimeFrames name
    '* Returns TimeFrames number
    '******************************************************************************************
    Public Function get_TimeFrame_number(ByVal objectn) As String
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        ' The return type is String, so the not-found value is the text "0";
        ' get_object_number_global turns it into the Integer 0.
        get_TimeFrame_number = "0"
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM TimeFrames where name  =  '" & cont(objectn) & "'", connection)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_TimeFrame_number = objrd(0)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    ''' <summary>
    ''' Get Time Zone by ID
    ''' </summary>
    ''' <returns>System.String</returns>
    Public Function Get_TimeFrame_TimeZone(ByVal TimeZoneNumber As Integer) As String
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Only the timezone column is read; with no row or a failed open the String default
            ' Nothing comes back.
            objcommand = New SqlClient.SqlCommand("SELECT timezone FROM TimeFrames where tnumber  =  " & TimeZoneNumber, connection)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                Get_TimeFrame_TimeZone = objrd("timezone")
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    ''' <summary>
    ''' Both outputs are ByRef and cleared first, so an ID of 0 or less, a failed open, or a missing
    ''' row leaves them as "". The TimeZone argument is not consulted: each time is converted with
    ''' the zone stored on the time frame row itself.
    ''' </summary>
    Public Sub Get_TimeFrame_activityStr(ByVal timeFrameID As Integer, ByRef validityStr As String, ByRef activityStr As String, ByVal TimeZone As TimeZoneInfo)
        validityStr = ""
        activityStr = ""
        If (timeFrameID > 0) Then
            Dim objcommand As SqlClient.SqlCommand
            Dim connection As New SqlClient.SqlConnection(connectionstring)
            Dim objrd As SqlClient.SqlDataReader
            If opendb(connection) = 1 Then
                objcommand = New SqlClient.SqlCommand("SELECT * FROM TimeFrames where tnumber  =  '" & timeFrameID & "'", connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Ordinals 3 and 4 hold the validity start and end, stored in UTC and shown in
                    ' the row's own zone. FindSystemTimeZoneById throws for an unknown ID, and
                    ' there is no Try here, so such an error reaches the caller.
                    validityStr = DisplayTime(objrd(3), TimeZoneInfo.FindSystemTimeZoneById(objrd("timezone")), "") & " and " & DisplayTime(objrd(4), TimeZoneInfo.FindSystemTimeZoneById(objrd("timezone")), "")
                    ' Ordinal 5 is a seven-character day mask starting with Sunday; "1111111" is
                    ' shortened to "Daily, ".
                    If Mid(objrd(5), 1, 7) = "1111111" Then
                        activityStr = "Daily, "
                    Else
                        activityStr = "On "
                        ' Mid returns "1" or "0", which VB converts to True or False. Mask
                        ' "0100010" gives "On Mon, Fri, ". Each day keeps its trailing comma and
                        ' space, and the time part below is appended directly.
                        If Mid(objrd(5), 1, 1) Then
                            activityStr = activityStr & "Sun, "
                        End If
                        If Mid(objrd(5), 2, 1) Then
                            activityStr = activityStr & "Mon, "
                        End If
                        If Mid(objrd(5), 3, 1) Then
                            activityStr = activityStr & "Tue, "
                        End If
                        If Mid(objrd(5), 4, 1) Then
                            activityStr = activityStr & "Wed, "
                        End If
                        If Mid(objrd(5), 5, 1) Then
                            activityStr = activityStr & "Thu, "
                        End If
                        If Mid(objrd(5), 6, 1) Then
                            activityStr = activityStr & "Fri, "
                        End If
                        If Mid(objrd(5), 7, 1) Then
                            activityStr = activityStr & "Sat, "
                        End If
                    End If
                    ' Ordinals 6 and 7 are the daily start and end. 00:00 to 23:59 counts as a
                    ' full day, giving for example "Daily,  All Day" with two spaces, since the
                    ' suffix starts with one.
                    If objrd(6).Hour = 0 And objrd(6).Minute = 0 And objrd(7).Hour = 23 And objrd(7).Minute = 59 Then
                        activityStr = activityStr & " All Day"
                    Else
                        ' Otherwise both times are shown as HH:mm in the row's zone, giving for
                        ' example "On Mon, Fri, between 08:00 and 17:00".
                        activityStr = activityStr & "between " & DisplayTime(objrd(6), TimeZoneInfo.FindSystemTimeZoneById(objrd("timezone")), "HH:mm") & " and " & DisplayTime(objrd(7), TimeZoneInfo.FindSystemTimeZoneById(objrd("timezone")), "HH:mm")
                    End If
                End If
                objrd.Close()
            End If
            objrd = Nothing
            objcommand = Nothing
            closedb(connection)
            connection = Nothing
        End If
    End Sub
    '******************************************************************************************
    '* Function		            : KnowledgeBase_Exist
    '* Input				    : incident number
    '* Returns true if knowledgebase exists for this incident
    '******************************************************************************************
    Public Function KnowledgeBase_Exist(ByVal IncidentNumber As Integer) As Boolean
        KnowledgeBase_Exist = False
        Try
            ' Only incidents already held in IncidentListLoader are checked; for any other number
            ' the result is False without a query, because ObjectNumber and ClassNumber come from
            ' the cached entry.
            If IncidentListLoader.ContainsKey(IncidentNumber) Then
                Dim Incident As IncidentLoader = IncidentListLoader.Item(IncidentNumber)
                Dim QueryKnowledgebase As SqlClient.SqlCommand
                Dim connection As New SqlClient.SqlConnection(connectionstring)
                Dim objrd As SqlClient.SqlDataReader
                If opendb(connection) = 1 Then
                    ' create and run query
                    QueryKnowledgebase = New SqlClient.SqlCommand("SELECT Number FROM TBL_Incidents_Solutions where ((Type = 0 or type = 1 or type = 2) and objectnumber = " & IncidentNumber & ") or (type = 3 and objectnumber = " & Incident.ObjectNumber & ") or (type = 4 and objectnumber = " & Incident.ObjectNumber & ") or (type = 6 and objectnumber =  " & Incident.ClassNumber & ") or (type = 7) ", connection)
                    objrd = QueryKnowledgebase.ExecuteReader()
                    If objrd.Read Then
                        objrd.Close()
                        KnowledgeBase_Exist = True
                        ' The found path closes the connection itself before leaving, because Exit
                        ' Function skips the shared cleanup below.
                        closedb(connection)
                        Exit Function
                    Else
                        objrd.Close()
                    End If
                End If
                objrd = Nothing
                QueryKnowledgebase = Nothing
                closedb(connection)
                connection = Nothing
            End If
        Catch ex As Exception
            writelog(2, "Unable to check if knowledge base exists " & Err.Description)
        End Try
    End Function

    '******************************************************************************************
    '* Function		            : get_problem_incidents_numbers
    '* Input				    : problem number
    '* Returns array list of incidents numbers
    '******************************************************************************************
    Public Function get_problem_incidents_numbers(ByVal problemnumber As Integer) As ArrayList
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim mlist As New ArrayList
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The argument is passed to get_problem_number_by_incident, so it is treated as an
            ' incident number and mapped to its problem first. Incident 50 linked to problem 7
            ' lists every Incident_Number in problem 7's rows, including 50.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM TBL_Problems_Array where pnumber = " & get_problem_number_by_incident(problemnumber), connection)
            Try
                objrd = objcommand.ExecuteReader()
                While objrd.Read
                    mlist.Add(objrd("Incident_Number"))
                End While
                objrd.Close()
                ' The list is returned only after the whole read succeeds; an error or a failed
                ' open returns Nothing, not an empty list.
                get_problem_incidents_numbers = mlist
            Catch ex As Exception
                writelog(2, "Unable to Get problem incidents number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_problem_name_by_incident
    '* Input				    : the incident number
    '* Returns the problem incident name
    '******************************************************************************************
    Public Function get_problem_name_by_incident(ByVal incident_number As Integer) As String
        get_problem_name_by_incident = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM Incidents where Number = " & incident_number, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' The incident row's isproblem value is handed to get_problem_name, which
                    ' opens a second connection; an incident with no problem gives whatever name,
                    ' if any, is stored under that value.
                    get_problem_name_by_incident = get_problem_name(objrd("isproblem"))
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get problem name by incident number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_problem_description_by_incident
    '* Input				    : the incident number
    '* Returns the problem incident description
    '******************************************************************************************
    Public Function get_problem_description_by_incident(ByVal incident_number As Integer) As String
        get_problem_description_by_incident = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM Incidents where Number = " & incident_number, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Same path as get_problem_name_by_incident, but through
                    ' get_problem_description.
                    get_problem_description_by_incident = get_problem_description(objrd("isproblem"))
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get problem description by incident number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_module_type
    '* Input				    : module number
    '* Returns module type
    '******************************************************************************************
    Public Function get_module_type(ByVal objectn) As String
        get_module_type = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Two fixed module numbers are answered without a query: "999999" gives type "6" and
            ' "999998" gives "7". Get_ModuleName gives these same numbers fixed display names.
            ' Each branch releases the connection itself before Exit Function.
            If objectn = "999999" Then
                get_module_type = "6"
                objrd = Nothing
                objcommand = Nothing
                closedb(connection)
                connection = Nothing
                Exit Function
            End If
            If objectn = "999998" Then
                get_module_type = "7"
                objrd = Nothing
                objcommand = Nothing
                closedb(connection)
                connection = Nothing
                Exit Function
            End If
            ' There is no deleted filter; ordinal 1 of modules is the type, returned as text, and
            ' "" comes back for an unknown number.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM modules where mnumber = @mnumber", connection)
            objcommand.Parameters.AddWithValue("@mnumber", objectn)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_module_type = objrd(1)
                End If
            Catch ex As Exception
                writelog(2, "Unable to get module type " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_module_number_by_type
    '* Input				    : module type
    '* Returns module number
    '******************************************************************************************
    Public Function get_module_number_by_type(ByVal objectn As Integer) As String
        Dim objcommand As SqlClient.SqlCommand
        ' The function returns String, so the default 0 becomes "0"; the first non-deleted module
        ' of the given type is returned, and with several of one type the server's row order
        ' decides.
        get_module_number_by_type = 0
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM modules where deleted = 0 and mtype = " & objectn, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_module_number_by_type = objrd(0)
                End If
            Catch ex As Exception
                writelog(2, "Unable to get module number by type " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_skype
    '* Input				    : user number
    '* Returns User skype name
    '******************************************************************************************
    Public Function get_skype(ByVal objectn) As String
        get_skype = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Ordinal 12 of accounts is returned; "" when the user is unknown.
                    get_skype = objrd(12)
                End If
            Catch ex As Exception
                writelog(2, "Unable to Get User Cell " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_listener
    '* Input				    : user number
    '* Returns User listener module name
    '******************************************************************************************
    Public Function get_listener(ByVal objectn) As String
        get_listener = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM accounts where unumber = @unumber", connection)
            objcommand.Parameters.AddWithValue("@unumber", objectn)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Ordinal 16 of accounts holds a module number, which is turned into that
                    ' module's name on the next line through get_module_name, on a second
                    ' connection.
                    get_listener = objrd(16)
                End If
                ' This runs even when no row was read, in which case "" is passed to
                ' get_module_name.
                get_listener = get_module_name(get_listener)
            Catch ex As Exception
                writelog(2, "Unable to Get User Cell " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    '******************************************************************************************
    '* Function		            : get_actionplan_number
    '* Input				    : workflow name
    '* Returns workflow number
    '******************************************************************************************
    Public Function get_actionplan_number(ByVal objectn As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        get_actionplan_number = 0
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' Unlike get_plan_number this matches plans of every WorkflowType; with duplicate
                ' names the first row read wins. Any error, including a failed query, is logged
                ' and leaves 0.
                objcommand = New SqlClient.SqlCommand("SELECT PNumber FROM plans where name  =  '" & cont(objectn) & "'", connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_actionplan_number = objrd("PNumber")
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get workflow number " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_actionplan_name
    '* Input				    : workflow number
    '* Returns workflow name
    '******************************************************************************************
    Public Function get_actionplan_name(ByVal objectn As Integer) As String
        get_actionplan_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' The Integer is concatenated as digits; "" means no plan has this number.
                objcommand = New SqlClient.SqlCommand("SELECT Name FROM plans where pnumber  =  " & objectn, connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_actionplan_name = objrd("Name")
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get workflow name " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_template_number
    '* Input				    : template name
    '* Returns template number
    '******************************************************************************************
    Public Function get_template_number(ByVal objectn As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        get_template_number = 0
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' Ordinal 0 of templates is returned for the first row whose tname matches after cont;
            ' 0 when none does.
            objcommand = New SqlClient.SqlCommand("SELECT * FROM templates where tname  =  '" & cont(objectn) & "'", connection)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                get_template_number = objrd(0)
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : AlertWithKnowledgeBase
    '* Input				    : nothing
    '* Returns if we need to alert with knowledgebase
    '******************************************************************************************
    Public Function AlertWithKnowledgeBase() As Boolean
        Dim QuerySettings As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        AlertWithKnowledgeBase = False
        If opendb(connection) = 1 Then
            ' Each settings flag helper reads one column of settings row 1 and returns True only
            ' when it equals 1. Any other value, a missing row or a failed open gives False.
            QuerySettings = New SqlClient.SqlCommand("SELECT AlertWithSolution FROM settings where number = 1", connection)
            objrd = QuerySettings.ExecuteReader()
            If objrd.Read Then
                If objrd("AlertWithSolution") = 1 Then
                    AlertWithKnowledgeBase = True
                End If
            End If
        End If
        objrd = Nothing
        QuerySettings = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : EmailCurrentEscalation
    '* Input				    : nothing
    '* Returns if we need to email in current Escalation
    '******************************************************************************************
    Public Function EmailCurrentEscalation() As Boolean
        Dim QuerySettings As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        EmailCurrentEscalation = False
        If opendb(connection) = 1 Then
            ' Same rule as AlertWithKnowledgeBase, for the EmailCurrentEscalation column.
            QuerySettings = New SqlClient.SqlCommand("SELECT EmailCurrentEscalation FROM settings where number = 1", connection)
            objrd = QuerySettings.ExecuteReader()
            If objrd.Read Then
                If objrd("EmailCurrentEscalation") = 1 Then
                    EmailCurrentEscalation = True
                End If
            End If
        End If
        objrd = Nothing
        QuerySettings = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : SMSCurrentEscalation
    '* Input				    : nothing
    '* Returns if we need to sms in current Escalation
    '******************************************************************************************
    Public Function SMSCurrentEscalation() As Boolean
        Dim QuerySettings As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        SMSCurrentEscalation = False
        If opendb(connection) = 1 Then
            ' Same rule for SMSCurrentEscalation.
            QuerySettings = New SqlClient.SqlCommand("SELECT SMSCurrentEscalation FROM settings where number = 1", connection)
            objrd = QuerySettings.ExecuteReader()
            If objrd.Read Then
                If objrd("SMSCurrentEscalation") = 1 Then
                    SMSCurrentEscalation = True
                End If
            End If
        End If
        objrd = Nothing
        QuerySettings = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : VoiceCurrentEscalation
    '* Input				    : nothing
    '* Returns if we need to voice call in current Escalation
    '******************************************************************************************
    Public Function VoiceCurrentEscalation() As Boolean
        Dim QuerySettings As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        VoiceCurrentEscalation = False
        If opendb(connection) = 1 Then
            ' Same rule for VoiceCurrentEscalation.
            QuerySettings = New SqlClient.SqlCommand("SELECT VoiceCurrentEscalation FROM settings where number = 1", connection)
            objrd = QuerySettings.ExecuteReader()
            If objrd.Read Then
                If objrd("VoiceCurrentEscalation") = 1 Then
                    VoiceCurrentEscalation = True
                End If
            End If
        End If
        objrd = Nothing
        QuerySettings = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : EmailPreviousEscalation
    '* Input				    : nothing
    '* Returns if we need to email in previous Escalation
    '******************************************************************************************
    Public Function EmailPreviousEscalation() As Boolean
        Dim QuerySettings As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        EmailPreviousEscalation = False
        If opendb(connection) = 1 Then
            ' Same rule for EmailPreviousEscalation.
            QuerySettings = New SqlClient.SqlCommand("SELECT EmailPreviousEscalation FROM settings where number = 1", connection)
            objrd = QuerySettings.ExecuteReader()
            If objrd.Read Then
                If objrd("EmailPreviousEscalation") = 1 Then
                    EmailPreviousEscalation = True
                End If
            End If
        End If
        objrd = Nothing
        QuerySettings = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : EmailFutureEscalation
    '* Input				    : nothing
    '* Returns if we need to email in future Escalation
    '******************************************************************************************
    Public Function EmailFutureEscalation() As Boolean
        Dim QuerySettings As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        EmailFutureEscalation = False
        If opendb(connection) = 1 Then
            ' Same rule for EmailFutureEscalation.
            QuerySettings = New SqlClient.SqlCommand("SELECT EmailFutureEscalation FROM settings where number = 1", connection)
            objrd = QuerySettings.ExecuteReader()
            If objrd.Read Then
                If objrd("EmailFutureEscalation") = 1 Then
                    EmailFutureEscalation = True
                End If
            End If
        End If
        objrd = Nothing
        QuerySettings = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_incident_problems
    '* Input				    : incident number
    '* Returns array list of major incidents numbers related to this incident number
    '******************************************************************************************
    Public Function get_incident_problems(ByVal Incident_Number As Integer) As ArrayList
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim mlist As New ArrayList
        Dim objrd, objrd2 As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' Every problem link of the incident is read, and for each linked problem a second
                ' reader checks whether any incident in that problem has state1 = 3.
                objcommand = New SqlClient.SqlCommand("SELECT * FROM TBL_Problems_Array where Incident_Number = " & Incident_Number, connection)
                objrd = objcommand.ExecuteReader()
                While objrd.Read
                    objcommand = New SqlClient.SqlCommand("SELECT * FROM incidents where isproblem = " & objrd("pnumber") & " and ( state1 = 3)", connection)
                    objrd2 = objcommand.ExecuteReader()
                    If objrd2.Read Then
                        ' The number added is the link row's Incident_Number, which equals the
                        ' input. With incident 50 linked to problems 2 and 7, where only problem 7
                        ' has a state 3 incident, the list is {50}; two qualifying problems give
                        ' {50, 50}.
                        mlist.Add(objrd("Incident_Number"))
                    End If
                    objrd2.Close()
                End While
                objrd.Close()
                ' An empty list comes back when no link qualifies; a failed open or any error
                ' returns Nothing instead.
                get_incident_problems = mlist
            End If
        Catch ex As Exception
            writelog(2, "Unable to Get incident problems number " & Err.Description)
        End Try
        objrd = Nothing
        objrd2 = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_condition_name
    '* Input				    : the condition number
    '* Returns the condition name
    '******************************************************************************************
    Public Function get_condition_name(ByVal objectn) As String
        get_condition_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' Used by get_object_name_global for type 11; "" when the condition number is
                ' unknown or an error is logged.
                objcommand = New SqlClient.SqlCommand("SELECT * FROM Conditions where number = @number", connection)
                objcommand.Parameters.AddWithValue("@number", objectn)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_condition_name = objrd("Name")
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get Condition name " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    '******************************************************************************************
    '* Function		            : get_condition_Number
    '* Input				    : the condition name
    '* Returns the condition number
    '******************************************************************************************
    Public Function get_condition_Number(ByVal objectn As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' No default is set, so an unknown name gives the Integer default 0.
                objcommand = New SqlClient.SqlCommand("SELECT * FROM Conditions where name = @name", connection)
                objcommand.Parameters.AddWithValue("@name", objectn)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_condition_Number = objrd("Number")
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get Condition number " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : get_parameter_name
    '* Input				    : the parameter number
    '* Returns the parameter name
    '******************************************************************************************
    Public Function get_parameter_name(ByVal objectn) As String
        get_parameter_name = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' Used by get_object_name_global for type 12; the name comes from
                ' TBL_Global_Parameters, the table LoadGlobalParamters caches.
                objcommand = New SqlClient.SqlCommand("SELECT name FROM TBL_Global_Parameters where number = @number", connection)
                objcommand.Parameters.AddWithValue("@number", objectn)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_parameter_name = objrd("Name")
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get parameter name " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_parameter_number
    '* Input				    : the parameter name
    '* Returns the parameter number
    '******************************************************************************************
    Public Function get_parameter_number(ByVal objectn As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' Returns 0 when the name is absent; LoadGlobalParamters keeps the same mapping in
                ' memory with names lowercased.
                objcommand = New SqlClient.SqlCommand("SELECT number FROM TBL_Global_Parameters where name = @name", connection)
                objcommand.Parameters.AddWithValue("@name", objectn)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_parameter_number = objrd("Number")
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get parameter number " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : LoadEventNames
    '* Input				    : nothing
    '* load event log names
    '******************************************************************************************
    Public Sub LoadEventNames()
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("SELECT * FROM TBL_LogEvents", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        While objrd.Read
                            ' Two maps are filled from one pass: ID to name and name to ID. The
                            ' indexer overwrites, so a repeated ID or name keeps the last row
                            ' read. The maps are not cleared first, so reloading only adds or
                            ' replaces entries.
                            EventLogNames(objrd("ID")) = objrd("Name")
                            EventLogNumbers(objrd("Name")) = objrd("ID")
                        End While
                    End Using
                End Using
            End Using

        Catch
            writelog(2, "Unable to load log event names " & Err.Description)
        End Try
    End Sub
    '******************************************************************************************
    '* Function		            : Get_EventName
    '* Input				    : EventName
    '* load event log names
    '******************************************************************************************
    Public Function Get_EventName(ByVal EventIDNumber As String) As String
        ' Val reads the leading digits, so "12" and "12abc" are both looked up; an ID with no
        ' cached name gives "Error". Text that doesn't start with a positive number, such as "abc"
        ' or "0", is returned unchanged.
        If Val(EventIDNumber) > 0 Then
            Dim EventName As String
            EventLogNames.TryGetValue(EventIDNumber, EventName)
            If EventName Is Nothing Then
                Return "Error"
            Else
                Return EventName
            End If
        End If
        Return EventIDNumber
    End Function
    ''' <summary>
    ''' A few reserved numbers map to fixed labels without a query: 0, 999998, 999999, and 999900
    ''' plus 999991 to 999995. Any other number is looked up by get_module_name, which also resolves
    ''' deleted modules.
    ''' </summary>
    Public Function Get_ModuleName(ByVal MNumber As Integer) As String
        Select Case MNumber
            Case 0
                Return "eyeShare Server"
            Case 999998
                Return "eyeShare Web Service"
            Case 999999
                Return "eyeShare CMD Line"
            Case 999900, 999991, 999992, 999993, 999994, 999995
                Return "eyeShare Dashboard"
        End Select
        Return get_module_name(MNumber)
    End Function
    ''' <summary>
    ''' Rows come newest first by WorkflowID, and the first decisive state wins. States 0, 1 and 10
    ''' return 0, and states 3 to 6 return themselves. State 2 is only noted and the scan goes on,
    ''' while any other state is skipped.
    ''' </summary>
    Public Function get_workflow_status_by_eventNumber(ByVal EventNumber As String) As Integer
        Dim IsAddedIDE As Boolean = False
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("Select workflowstate from workflowmanager where EventNumber = @EventNumber order by WorkflowID DESC", connection)
                    objcommand.Parameters.AddWithValue("@EventNumber", EventNumber)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader

                        While objrd.Read
                            Dim state = objrd("workflowstate")
                            If state = 0 OrElse state = 1 OrElse state = 10 Then
                                Return 0
                            ElseIf state = 2 Then
                                IsAddedIDE = True
                            ElseIf state = 3 Then
                                Return 3
                            ElseIf state = 4 Then
                                Return 4
                            ElseIf state = 5 Then
                                Return 5
                            ElseIf state = 6 Then
                                Return 6
                            End If
                        End While
                    End Using
                End Using
            End Using
            ' After a full scan, 2 means at least one state 2 row and nothing decisive; -2 means
            ' no rows or only skipped states. Examples: states 2, 7, 4 give 4; 2, 2 give 2; none
            ' gives -2. An error is logged and the Integer default 0 is returned.
            If IsAddedIDE Then
                Return 2
            Else
                Return -2
            End If

        Catch
            writelog(2, "Unable to return workflow state " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Same scan as get_workflow_status_by_eventNumber, keyed by incident number instead of event
    ''' number, with the same results.
    ''' </summary>
    Public Function get_workflow_status_by_IncidentNumber(ByVal IncidentNumber As Integer) As Integer
        Dim IsAddedIDE As Boolean = False
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("Select workflowstate from workflowmanager where IncidentNumber = " & IncidentNumber & " order by WorkflowID DESC", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader

                        While objrd.Read
                            Dim state = objrd("workflowstate")
                            If state = 0 OrElse state = 1 OrElse state = 10 Then
                                Return 0
                            ElseIf state = 2 Then
                                IsAddedIDE = True
                            ElseIf state = 3 Then
                                Return 3
                            ElseIf state = 4 Then
                                Return 4
                            ElseIf state = 5 Then
                                Return 5
                            ElseIf state = 6 Then
                                Return 6
                            End If
                        End While
                    End Using
                End Using
            End Using
            If IsAddedIDE Then
                Return 2
            Else
                Return -2
            End If

        Catch
            writelog(2, "Unable to return workflow state " & Err.Description)
        End Try
    End Function

    Public Function GetSiteName(ByVal SiteNumber As Integer) As String
        Dim SiteName As String = ""
        ' Only the in-memory SiteDictionary is read, with no query. A missing or empty name falls
        ' back to site 0's name, so site 12 with no entry shows site 0's name, and "" comes back
        ' only when site 0 has none either.
        SiteDictionary.TryGetValue(SiteNumber, SiteName)
        If SiteName IsNot Nothing AndAlso Not String.IsNullOrEmpty(SiteName) Then
            Return SiteName
        ElseIf SiteNumber <> 0 Then
            Return GetSiteName(0)
        Else
            Return ""
        End If
    End Function
    '******************************************************************************************
    '* Function		            : get_site_number
    '* Input				    : site name
    '* Returns site number
    '******************************************************************************************
    Public Function get_site_number(ByVal sitename As String) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' Only sites with status 0 match, the same filter Load_Sites uses; an unknown name
                ' gives 0.
                objcommand = New SqlClient.SqlCommand("SELECT * FROM sites where status = 0 and name = @name", connection)
                objcommand.Parameters.AddWithValue("@name", sitename)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_site_number = objrd("number")
                End If
            End If
        Catch ex As Exception
            writelog(2, "unable to get site number by name " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_user_site
    '* Input				    : user number
    '* Returns user site
    '******************************************************************************************
    Public Function get_user_site(ByVal usernumber As Integer) As String
        get_user_site = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                objcommand = New SqlClient.SqlCommand("SELECT site FROM accounts where  unumber = " & usernumber, connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' The site number stored on the account goes through GetSiteName, so an
                    ' unknown site shows site 0's name rather than "".
                    get_user_site = GetSiteName(objrd("site"))
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get user site name " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : UserDeleted
    '* Input				    : User Number
    '* Returns if user is deleted
    '******************************************************************************************
    Public Function UserDeleted(ByVal UserNumber) As Boolean
        Dim objcommand As SqlClient.SqlCommand
        Dim objrd As SqlClient.SqlDataReader
        ' Temp starts False, so an unknown user, a failed open or an error all report not deleted;
        ' only a Deleted value of 1 gives True.
        Dim Temp As Boolean = False
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Try
            If opendb(connection) = 1 Then
                objcommand = New SqlClient.SqlCommand("SELECT Deleted FROM accounts where unumber = @unumber", connection)
                objcommand.Parameters.AddWithValue("@unumber", UserNumber)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    If objrd("Deleted") = 1 Then
                        Temp = True
                    End If
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get user deleted status " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
        Return Temp
    End Function


    '******************************************************************************************
    '* Function		            : get_hostnumber_by_incident_number
    '* Input				    : incident number
    '* Returns host number
    '******************************************************************************************
    Public Function get_hostnumber_by_incident_number(ByVal incident_number As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT * FROM incidents where Number = " & incident_number, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Host_Number of the incident row; 0 when the incident is unknown.
                    ' get_incident_device_number reads the same column.
                    get_hostnumber_by_incident_number = objrd("Host_Number")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get host number by incident number" & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_user_color
    '* Input				    : user number
    '* Returns user color
    '******************************************************************************************
    Public Function get_user_color(ByVal usernumber As Integer) As String
        get_user_color = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                objcommand = New SqlClient.SqlCommand("SELECT UserColor FROM accounts where unumber =" & usernumber, connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' The stored text is returned as is; get_user_colorRGB parses the same column.
                    get_user_color = objrd("UserColor")
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get user color " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    Public Function get_user_colorRGB(ByVal usernumber As Integer) As Color
        Dim R, G, B, i As Integer
        Dim retunc As Color
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                objcommand = New SqlClient.SqlCommand("SELECT UserColor FROM accounts where unumber =" & usernumber, connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' UserColor is split on commas into red, green and blue in that order, each
                    ' parsed with Val. "255, 128,0" gives 255, 128 and 0. Extra parts are ignored
                    ' and missing parts stay 0.
                    Dim mcolors As Array = Split(objrd("UserColor"), ",")
                    For Each tmpstr As String In mcolors
                        Select Case i
                            Case 0
                                R = Val(tmpstr)
                            Case 1
                                G = Val(tmpstr)
                            Case 2
                                B = Val(tmpstr)
                        End Select
                        i += 1
                    Next
                    ' Color.FromArgb throws for a component outside 0 to 255; the catch logs it,
                    ' and, as with a missing row, the Color default is returned.
                    retunc = Color.FromArgb(R, G, B)
                    get_user_colorRGB = retunc
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get user color " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing

    End Function

    Public Function get_Last_user_color() As String
        get_Last_user_color = ""
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' The color of the account with the highest unumber is returned, deleted or not;
                ' "" when the table is empty.
                objcommand = New SqlClient.SqlCommand("SELECT UserColor FROM accounts order by unumber DESC", connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_Last_user_color = objrd("UserColor")
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get last user color " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		       : get_object_name_global
    '* Input				    : objectn , objecttype
    '* Returns the object name based on object Type
    '******************************************************************************************
    Function get_object_name_global(ByVal ObjectNumber As Integer, ByVal type As Integer) As String
        get_object_name_global = ""
        Try
            ' Types 1, 2, 3 and 6 are object rows, 7 and 9 hosts, 8 classifications, 10 problems,
            ' 11 conditions, 12 global parameters, 13 incidents shown as "object - class", and 14
            ' time frames. Types 4, 5 and any other value leave "".
            Select Case type
                Case 1
                    get_object_name_global = get_object_name(ObjectNumber)
                Case 2
                    get_object_name_global = get_object_name(ObjectNumber)
                Case 3
                    get_object_name_global = get_object_name(ObjectNumber)
                Case 6
                    get_object_name_global = get_object_name(ObjectNumber)
                Case 7
                    ' Types 7 and 9 both use GetDeviceName, which ignores device type, whereas
                    ' get_object_number_global searches device type 0 for 7 and device type 1 for
                    ' 9.
                    get_object_name_global = GetDeviceName(ObjectNumber)
                Case 8
                    get_object_name_global = get_classification_name(ObjectNumber)
                Case 9
                    get_object_name_global = GetDeviceName(ObjectNumber)
                Case 10
                    get_object_name_global = get_problem_name(ObjectNumber)
                Case 11
                    get_object_name_global = get_condition_name(ObjectNumber)
                Case 12
                    get_object_name_global = get_parameter_name(ObjectNumber)
                Case 13
                    get_object_name_global = get_incident_Name(ObjectNumber)
                Case 14
                    get_object_name_global = get_TimeFrame_name(ObjectNumber)
                Case 4, 5
            End Select
        Catch ex As Exception
            writelog(2, "Unable to get object global name " & Err.Description)
        End Try
    End Function

    '******************************************************************************************
    '* Function		       : get_object_number_global
    '* Input				    : object name , objecttype
    '* Returns the object number based on object Type
    '******************************************************************************************
    Function get_object_number_global(ByVal Name As String, ByVal type As Integer) As Integer
        Try
            ' This mirrors get_object_name_global so a name from there can be turned back into a
            ' number. Types 4, 5 and unlisted types leave the Integer default 0.
            Select Case type
                Case 1
                    get_object_number_global = get_object_number(Name, 1)
                Case 2
                    get_object_number_global = get_object_number(Name, 2)
                Case 3
                    get_object_number_global = get_object_number(Name, 3)
                Case 6
                    get_object_number_global = get_object_number(Name, 6)
                Case 7
                    get_object_number_global = GetDeviceNumber(Name, 0)
                Case 8
                    get_object_number_global = get_classification_number(Name)
                Case 9
                    get_object_number_global = GetDeviceNumber(Name, 1)
                Case 10
                    get_object_number_global = GetProblemNumber(Name)
                Case 11
                    get_object_number_global = get_condition_Number(Name)
                Case 12
                    get_object_number_global = get_parameter_number(Name)
                Case 13
                    ' The name has to be in the "object - class" form that get_incident_Name
                    ' produces.
                    get_object_number_global = GetIncidentNumber(Name)
                Case 14
                    ' get_TimeFrame_number returns text such as "0" or a number, which is
                    ' converted to Integer here.
                    get_object_number_global = get_TimeFrame_number(Name)
                Case 4, 5
            End Select
        Catch ex As Exception
            writelog(2, "Unable to get object global Number " & Err.Description)
        End Try
    End Function

    '******************************************************************************************
    '* Function		            : get_Dashboard_Mode
    '* Input				    : UserNumber
    '* Returns dashboard mode for this user
    '******************************************************************************************
    Function get_Dashboard_Mode(ByVal UserNumber As Integer) As Boolean
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' True only when dashboardmode is 1; any other value, a missing user or an error
                ' leaves the Boolean default False.
                objcommand = New SqlClient.SqlCommand("SELECT dashboardmode FROM accounts where unumber =" & UserNumber, connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    If objrd("dashboardmode") = 1 Then
                        get_Dashboard_Mode = True
                    End If
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get dashboard mode " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_rule_Ordernumber
    '* Input				    : RuleNumber
    '* Returns rule order number
    '******************************************************************************************
    Function get_rule_Ordernumber(ByVal RuleNumber As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                ' The ronumber column gives the rule's position in the rule order; 0 when the rule
                ' is unknown.
                objcommand = New SqlClient.SqlCommand("SELECT ronumber FROM rules where rnumber =" & RuleNumber, connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    get_rule_Ordernumber = objrd("ronumber")
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to get rule order number " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function
    '******************************************************************************************
    '* Function		            : UserActiveDirectory
    '* Input				    : UserNumber
    '* Returns true if this user belongs to active directory
    '******************************************************************************************
    Function UserActiveDirectory(ByVal UserNumber As Integer) As Boolean
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        Try
            If opendb(connection) = 1 Then
                objcommand = New SqlClient.SqlCommand("SELECT ActiveDirectoryID from accounts where unumber = " & UserNumber, connection)
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Any non-empty ActiveDirectoryID counts as a directory-imported account; an
                    ' empty value, a missing user or an error give False.
                    If objrd("ActiveDirectoryID") <> "" Then
                        UserActiveDirectory = True
                    End If
                End If
            End If
        Catch ex As Exception
            writelog(2, "Unable to check if user belongs to active directory " & Err.Description)
        End Try
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function


    '******************************************************************************************
    '* Function		            : LoadDashboardSeverites
    '* Input				    : nothing
    '* prepare severities for dashboard
    '******************************************************************************************
    Sub LoadDashboardSeverites()
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("SELECT * FROM severity order by snumber", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        While objrd.Read
                            ' Add throws on a key already present, so this must run on empty
                            ' dictionaries; a second call without clearing them stops at the first
                            ' row in the catch. Rows come in snumber order.
                            DashboardSeveritiesNames.Add(objrd("Snumber"), objrd("sname"))
                            DashboardSeveritiesColor1.Add(objrd("Snumber"), objrd("Scolor1"))
                            DashboardSeveritiesColor2.Add(objrd("Snumber"), objrd("Scolor2"))
                        End While
                    End Using
                End Using
            End Using

        Catch ex As Exception
            writelog(2, "Unable to load dashboard severities " & Err.Description)
        End Try
    End Sub

    '******************************************************************************************
    '* Function		            : get_incident_device_number
    '* Input				    : incident number
    '* Returns incident device number
    '******************************************************************************************
    Public Function get_incident_device_number(ByVal Number As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT host_number FROM Incidents where Number = " & Number, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' Same column as get_hostnumber_by_incident_number, selected alone.
                    get_incident_device_number = objrd("host_number")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get incident device number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    '******************************************************************************************
    '* Function		            : get_incident_class_number
    '* Input				    : incident number
    '* Returns incident class number
    '******************************************************************************************
    Public Function get_incident_class_number(ByVal Number As Integer) As Integer
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            objcommand = New SqlClient.SqlCommand("SELECT class_number FROM Incidents where Number = " & Number, connection)
            Try
                objrd = objcommand.ExecuteReader()
                If objrd.Read Then
                    ' class_number of the incident; KnowledgeBase_Exist reads the same value from
                    ' the cached incident instead.
                    get_incident_class_number = objrd("class_number")
                End If
                objrd.Close()
            Catch ex As Exception
                writelog(2, "Unable to Get incident class number " & Err.Description)
            End Try
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Function

    ''' <summary>
    ''' Function to get incident alert event number
    ''' </summary>
    Public Function GetIncidentAlertEventNumber(ByVal IncidentNumber As Integer) As String
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using Command As New SqlClient.SqlCommand("SELECT Alert_EventNumber FROM Incidents where Number = " & IncidentNumber, connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = Command.ExecuteReader
                        If objrd.Read Then
                            ' Returning inside the Using blocks still disposes the reader, command
                            ' and connection. A missing incident or an error falls through to
                            ' Nothing.
                            Return objrd("Alert_EventNumber")
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Exception
            writelog(2, "Unable to get incident alert event number " & Err.Description)
        End Try
        Return Nothing
    End Function
    '******************************************************************************************
    '* Function		            : get_incident_Number_by_paramters
    '* Input				    : incident object name , incident Class name
    '* Returns true if incident exists
    '******************************************************************************************
    Public Function get_incident_Number_by_paramters(ByVal ObjectName As String, ByVal Classification As String) As Boolean
        Try
            Dim objcommand As SqlClient.SqlCommand
            Dim connection As New SqlClient.SqlConnection(connectionstring)
            Dim objrd As SqlClient.SqlDataReader
            If opendb(connection) = 1 Then
                ' The names go through parameters; the result is True only when a matching row has
                ' a Number above 0. No match, or any error, gives False.
                objcommand = New SqlClient.SqlCommand("SELECT number FROM Incidents where object_name = @object_name and class_name = @class_name", connection)
                objcommand.Parameters.AddWithValue("@object_name", ObjectName)
                objcommand.Parameters.AddWithValue("@class_name", Classification)
                Try
                    objrd = objcommand.ExecuteReader()
                    If objrd.Read Then
                        If objrd("Number") > 0 Then
                            get_incident_Number_by_paramters = True
                        End If
                    End If
                    objrd.Close()
                Catch ex As Exception
                    writelog(2, "Unable to Get incident device number " & Err.Description)
                End Try
            End If
            objrd = Nothing
            objcommand = Nothing
            closedb(connection)
            connection = Nothing
        Catch ex As Exception
            writelog(2, "Unable to get incident number " & Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Check if any windows user has been imported with active directory
    ''' </summary>
    Public Function ExistADUsers() As Boolean
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' The first non-deleted account with a non-empty ActiveDirectoryID is enough for
                ' True; no rows or an error give False.
                Using objcommand As New SqlClient.SqlCommand("SELECT unumber FROM accounts where deleted = 0 and ActiveDirectoryID <> '' ", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            Return True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            writelog(2, "Unable to check if active directory users exists " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Check if the desired User have IM 
    ''' </summary>
    Public Function UserHasIM(ByVal UserNumber As Integer) As Boolean
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("SELECT ListenerClientIP FROM accounts where unumber = " & UserNumber, connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            ' A non-empty ListenerClientIP on the account counts as having IM; a
                            ' missing user or an empty value gives False.
                            If objrd("ListenerClientIP") <> "" Then
                                Return True
                            End If
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            writelog(2, "Unable to check user IM exists " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Return Operating System name by its id
    ''' </summary>
    Public Function GetOSName(ByVal OSNumber As Integer) As String
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' Returns Nothing when the ID is unknown or the query fails; GetDevicePlatform
                ' treats that like a non-matching name.
                Using objcommand As New SqlClient.SqlCommand("SELECT OSName FROM TBL_OperatingSystems where ID = " & OSNumber, connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            Return objrd("OSName")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            writelog(2, "Unable to get os name " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Return Operating System ID by its name
    ''' </summary>
    Public Function GetOSNumber(ByVal OSName As String) As Integer
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("SELECT ID FROM TBL_OperatingSystems where OSName = @OSName", connection)
                    ' Returns 0 for an unknown name or an error, through the Integer default.
                    objcommand.Parameters.AddWithValue("@OSName", OSName)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            Return objrd("ID")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            writelog(2, "Unable to get os number " & Err.Description)
        End Try
    End Function


    ''' <summary>
    ''' Get Desired Device Platform IS -Windows or linux
    ''' </summary>
    Public Function GetDevicePlatform(ByVal Hostname As String) As Integer
        Try
            ' An empty host name returns 10 without a lookup, and so does any exception.
            If Hostname <> "" Then
                Dim platform As Integer = get_deviceOS(Hostname)
                Dim OSName As String = GetOSName(platform)
                ' The device's Platform value is turned into an OS name and checked
                ' case-insensitively for "windows": "Windows Server" gives 10 and anything else,
                ' including no name found, gives 11.
                If InStr(LCase(OSName), "windows") Then
                    Return 10
                Else
                    Return 11
                End If
            End If

        Catch
            Return 10
        End Try
        Return 10
    End Function
    ''' <summary>
    ''' Function to get desired device os
    ''' </summary>
    Public Function get_deviceOS(ByVal DeviceName As String) As Integer
        ' Single quotes in the name are doubled before quoting. Only non-deleted devices of type 0
        ' are searched, and Val turns the returned text into a number, giving 0 for empty or
        ' non-numeric text.
        Return Val(ExecuteQuery("SELECT Platform FROM Hosts where hname = '" & Replace(DeviceName, "'", "''") & "' and DeviceType = 0 and deleted = 0", "Platform"))
    End Function

    ''' <summary>
    ''' Get next free voice file number from the database
    ''' </summary>
    Public Function GetNextFreeVoiceNumber() As String
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("SELECT Value FROM TBL_Settings where Name = 'VoiceNumber'", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            ' The stored counter is read, raised by one and written back before
                            ' the new value is returned: a stored "41" becomes 42, and "42" is
                            ' returned. Val turns a non-numeric value into 0, so the next number
                            ' is 1. With no setting row, Nothing is returned and nothing is
                            ' written.
                            Dim mcounter As Integer = Val(objrd("Value"))
                            mcounter += 1
                            ExecuteSQLStmt("update TBL_Settings set value = " & mcounter & " where name='VoiceNumber'")
                            Return mcounter.ToString
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            writelog(2, "Unable to get next voice file number name " & Err.Description)
        End Try
    End Function


    ''' <summary>
    ''' Get incident display name
    ''' </summary>
    Public Function get_incident_displayname(ByVal IncidentNumber As Integer) As String
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using Command As New SqlClient.SqlCommand("SELECT Object_Name , Class_Name FROM Incidents where Number = " & IncidentNumber, connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = Command.ExecuteReader
                        If objrd.Read Then
                            ' Same "object - class" form as get_incident_Name, which
                            ' GetIncidentNumber can split back; Nothing comes back when the
                            ' incident is unknown.
                            Return objrd("Object_Name") + " - " + objrd("Class_Name")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            writelog(2, "Unable to get incident display name" & Err.Description)
        End Try
    End Function

    Public Function Get_Last_Tag_Order() As Integer
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' The highest createincident value among Parameters rows is returned, and 0 when
                ' the table is empty; an error leaves the Integer default 0 as well.
                Using Command As New SqlClient.SqlCommand("SELECT createincident FROM Parameters order by  createincident DESC", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = Command.ExecuteReader
                        If objrd.Read Then
                            Return objrd("createincident")
                        End If
                        Return 0
                    End Using
                End Using
            End Using
        Catch ex As Exception
            writelog(2, "Unable to get last tag order " & Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Get server Time Zone 
    ''' </summary>
    Public Sub GetTimeZone(ByVal SiteNumber As Integer)
        Dim objcommand As SqlClient.SqlCommand
        Dim connection As New SqlClient.SqlConnection(connectionstring)
        Dim objrd As SqlClient.SqlDataReader
        If opendb(connection) = 1 Then
            ' The site's timezone decides UserTimeZone and UserTimeZoneID, which DisplayTime,
            ' DisplayTimeForDashboard, GetTime and GetServerTime read, so this must run before
            ' them. With no site row, both values stay as they were.
            objcommand = New SqlClient.SqlCommand("SELECT timezone FROM sites where number =" & SiteNumber, connection)
            objrd = objcommand.ExecuteReader()
            If objrd.Read Then
                Try
                    ' A NULL or blank timezone falls through to the server's local zone, with an
                    ' empty UserTimeZoneID.
                    If Not objrd("timezone") Is DBNull.Value AndAlso Trim(objrd("timezone")) <> "" Then
                        Try
                            ' The stored text is tried first as a system zone ID. If that lookup
                            ' throws, the catch scans all system zones for one whose StandardName
                            ' equals the stored text, keeping the first hit; when none matches,
                            ' both values keep their earlier contents.
                            UserTimeZone = TimeZoneInfo.FindSystemTimeZoneById(objrd("timezone"))
                            UserTimeZoneID = objrd("timezone")
                        Catch
                            writelog(2, "Time zone error, converting to time zone " & Err.Description)
                            Dim TimeZones As ReadOnlyCollection(Of TimeZoneInfo) = TimeZoneInfo.GetSystemTimeZones
                            For Each TimeZoneData As TimeZoneInfo In TimeZones
                                If TimeZoneData.StandardName = objrd("timezone") Then
                                    UserTimeZone = TimeZoneData
                                    UserTimeZoneID = TimeZoneData.Id
                                    Exit For
                                End If
                            Next
                        End Try
                    Else
                        ' With no stored zone, the local zone is used and its Id is checked
                        ' against the system list; the fallback scan then compares with the
                        ' stored, empty, text.
                        UserTimeZone = TimeZoneInfo.Local
                        UserTimeZoneID = ""
                        Try
                            Dim mTemp As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById(UserTimeZone.Id)
                        Catch
                            writelog(2, "Time zone error, converting to time zone " & Err.Description)
                            Dim TimeZones As ReadOnlyCollection(Of TimeZoneInfo) = TimeZoneInfo.GetSystemTimeZones
                            For Each TimeZoneData As TimeZoneInfo In TimeZones
                                If TimeZoneData.StandardName = objrd("timezone") Then
                                    UserTimeZone = TimeZoneData
                                    UserTimeZoneID = TimeZoneData.Id
                                    Exit For
                                End If
                            Next
                        End Try
                    End If
                Catch
                End Try
            End If
        End If
        objrd = Nothing
        objcommand = Nothing
        closedb(connection)
        connection = Nothing
    End Sub

    ''' <summary>
    ''' Display time according to timezone
    ''' </summary>
    Public Function DisplayTime(ByVal Current As Date, Optional ByVal Format As String = "") As String
        ' #12:00:00 AM# equals the default Date value, so an unset date shows as "" rather than a
        ' converted year-one time.
        If Current = #12:00:00 AM# Then
            Return ""
        End If
        Try
            ' Current is taken as UTC and shown in UserTimeZone; with no Format, the default
            ' ToString of the current culture is used. Any conversion error is logged and Nothing
            ' is returned.
            Dim mTime As DateTime = TimeZoneInfo.ConvertTimeFromUtc(Current, UserTimeZone)
            If Format = "" Then
                Return mTime.ToString
            End If
            Return mTime.ToString(Format)
        Catch
            writelog(2, "Error displaying time " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Display Time Withiut Local Time
    ''' </summary>
    Public Function DisplayTimeForDashboard(ByVal Current As Date) As Date
        ' An unset date stays Date.MinValue instead of being converted, so the dashboard can test
        ' for it; otherwise the UTC value is returned as a Date in UserTimeZone.
        If Current = #12:00:00 AM# Then
            Return System.DateTime.MinValue
        End If
        Try
            Dim mTime As DateTime = TimeZoneInfo.ConvertTimeFromUtc(Current, UserTimeZone)
            Return mTime
        Catch
            writelog(2, "Error displaying dashboard time columns " & Err.Description)
        End Try
    End Function


    Public Function DisplayTime(ByVal Current As Date, ByVal TimeZone As TimeZoneInfo, Optional ByVal Format As String = "") As String
        Try
            ' Unlike the single-zone overload, an unset date is converted too, and the zone comes
            ' from the caller, such as the per-row zone in Get_TimeFrame_activityStr.
            Dim mTime As DateTime = TimeZoneInfo.ConvertTimeFromUtc(Current, TimeZone)
            If Format = "" Then
                Return mTime.ToString(System.Threading.Thread.CurrentThread.CurrentCulture)
            End If
            Return mTime.ToString(Format)
        Catch
            writelog(2, "Error displaying time " & Err.Description)
        End Try
    End Function

    Public Function GetTime(ByVal Current As Date, Optional ByVal Format As String = "") As String
        Try
            ' Current is a clock time in UserTimeZone. Writing it as "G" text and converting it
            ' back on the call below gives a value with Kind Unspecified and whole seconds, which
            ' ConvertTimeToUtc accepts for any source zone.
            Dim st As String = Current.ToString("G", System.Threading.Thread.CurrentThread.CurrentCulture)
            ' The result is UTC, the inverse of DisplayTime: in a zone two hours ahead of UTC,
            ' 14:00 becomes 12:00.
            Dim mTime As Date = TimeZoneInfo.ConvertTimeToUtc(st, UserTimeZone)
            If Format = "" Then
                Return mTime.ToString
            End If
            Return mTime.ToString(Format)
        Catch
            writelog(2, "Error get time " & Err.Description)
        End Try
    End Function

    Public Function GetTimeDate(ByVal Current As Date, ByVal TimeZone As TimeZoneInfo) As Date
        Try
            ' Same text round trip as GetTime, with the caller's zone, returning the UTC value as
            ' a Date rather than text.
            Dim st As String = Current.ToString("G", System.Threading.Thread.CurrentThread.CurrentCulture)
            Dim mTime As Date = TimeZoneInfo.ConvertTimeToUtc(st, TimeZone)
            Return mTime
        Catch
            writelog(2, "Error get time " & Err.Description)
        End Try
    End Function


    Public Function GetTimeDateLocal(ByVal Current As Date, ByVal TimeZone As TimeZoneInfo) As Date
        Try
            Dim st As String = Current.ToString("G", System.Threading.Thread.CurrentThread.CurrentCulture)
            ' The round-tripped value is treated as UTC and returned as a clock time in TimeZone,
            ' the opposite direction from GetTimeDate.
            Dim mTime As Date = TimeZoneInfo.ConvertTimeFromUtc(st, TimeZone)
            Return mTime
        Catch
            writelog(2, "Error get time " & Err.Description)
        End Try
    End Function
    Public Function GetServerTime() As Date
        Try
            ' The module-level ServerDateTime is read as a UserTimeZone clock time and returned in
            ' UTC; errors are logged and the Date default comes back.
            Dim st As String = ServerDateTime.ToString("G", System.Threading.Thread.CurrentThread.CurrentCulture)
            Dim mTime As Date = TimeZoneInfo.ConvertTimeToUtc(st, UserTimeZone)
            Return mTime
        Catch
            writelog(2, "Error get time " & Err.Description)
        End Try

    End Function

    Public Function GetTime(ByVal Current As Date, ByVal TimeZone As TimeZoneInfo, Optional ByVal Format As String = "") As String
        Try
            Dim st As String = Current.ToString("G", System.Threading.Thread.CurrentThread.CurrentCulture)
            ' Same as the single-zone GetTime, but the source zone comes from the caller.
            Dim mTime As Date = TimeZoneInfo.ConvertTimeToUtc(st, TimeZone)
            If Format = "" Then
                Return mTime.ToString
            End If
            Return mTime.ToString(Format)
        Catch ex As Exception
            ' VB reports an ArgumentException as error 5, which ConvertTimeToUtc raises for a
            ' clock time that doesn't exist in the zone. The retry moves the time one hour
            ' forward, so 02:30 on a day that skips from 02:00 to 03:00 becomes 03:30. The retry
            ' returns the Date as text without applying Format.
            If Err.Number = 5 Then 'Ivalid  procedure call by windows regional settings
                Current = DateAdd(DateInterval.Hour, 1, Current)
                Dim st As String = Current.ToString("G", System.Threading.Thread.CurrentThread.CurrentCulture)
                Dim mTime As Date = TimeZoneInfo.ConvertTimeToUtc(st, TimeZone)
                Return mTime
            Else
                writelog(2, "Error get time " & Err.Description & Err.Number.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Get the platform string
    ''' </summary>
    Public Function get_OSName(ByVal PlatformNumber As Integer) As String
        ' Platforms is indexed directly by the number; its contents come from outside these
        ' routines.
        Return Platforms(PlatformNumber)
    End Function


    ''' <summary>
    ''' Load logs categories
    ''' </summary>
    Public Sub Load_LogsCategories()
        ' Both maps are cleared first, so a reload drops categories that are gone. ID maps to
        ' KeyPath and KeyPath back to ID; a repeated KeyPath keeps the last ID read.
        LogsCategories.Clear()
        LogsCategoriesBack.Clear()
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("SELECT * FROM TBL_LogsCategories order by KeyPath", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        While objrd.Read
                            LogsCategories(objrd("ID")) = objrd("KeyPath")
                            LogsCategoriesBack(objrd("KeyPath")) = objrd("ID")
                        End While
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unable to load logs categories " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Load Workflow Folders
    ''' </summary>
    Public Sub Load_WorkflowFolders()
        ' Same clear-and-fill pattern as Load_LogsCategories, for workflow folders; rows come in
        ' KeyPath order.
        WorkflowFolders.Clear()
        WorkflowFoldersBack.Clear()
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("SELECT * FROM TBL_WorkflowFolders order by KeyPath", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        While objrd.Read
                            WorkflowFolders(objrd("ID")) = objrd("KeyPath")
                            WorkflowFoldersBack(objrd("KeyPath")) = objrd("ID")
                        End While
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unable to load workflow folders " & Err.Description)
        End Try
    End Sub

    Public Function Load_Sites() As Dictionary(Of Integer, String)
        Try
            ' Only sites with status 0 are kept, the same filter get_site_number uses. Nothing is
            ' returned on any error, so callers get no partial dictionary.
            Dim mSitesDictionary As New Dictionary(Of Integer, String)
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("SELECT * FROM sites where status = 0", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        While objrd.Read
                            mSitesDictionary(objrd("Number")) = objrd("Name")
                        End While
                        Return mSitesDictionary
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unable to load site list  " & Err.Description)
        End Try
    End Function

    Public Function Get_Incident_Site_Number(ByVal IncidentNumber As Integer) As Integer
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using Command As New SqlClient.SqlCommand("SELECT Site FROM Incidents where Number = " & IncidentNumber, connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = Command.ExecuteReader
                        ' The While returns on the first row, so it acts like If; an unknown
                        ' incident or an error gives 0.
                        While objrd.Read
                            Return objrd("Site")
                        End While
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unable to get incident site number " & Err.Description)
        End Try
    End Function
    Public Function Get_Incident_Severity_Number(ByVal IncidentNumber As Integer) As Integer
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using Command As New SqlClient.SqlCommand("SELECT Severity FROM Incidents where Number = " & IncidentNumber, connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = Command.ExecuteReader
                        While objrd.Read
                            ' Same pattern as Get_Incident_Site_Number, for the Severity column.
                            Return objrd("Severity")
                        End While
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unable to get incident severity number " & Err.Description)
        End Try
    End Function

    Public Function GetWorkflowFolderItemsCount(ByVal WorkflowFolderID As Integer) As Integer
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' COUNT(*) always yields one row, so an empty folder gives 0; an error also leaves
                ' the Integer default 0.
                Using Command As New SqlClient.SqlCommand("SELECT Count(*) FROM Plans where WorkflowFolderID = " & WorkflowFolderID, connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = Command.ExecuteReader
                        If objrd.Read Then
                            Return objrd(0)
                        End If
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unable to get workflow folder items count " & Err.Description)
        End Try
    End Function


    Public Sub LoadGlobalParamters()
        Try
            ' The map is cleared first and keyed by lowercased name, so "Host" and "host" share
            ' one entry and the last row read wins.
            GlobalParameters.Clear()
            Using connection As New SqlClient.SqlConnection(connectionstring)
                Using objcommand As New SqlClient.SqlCommand("SELECT * FROM TBL_Global_Parameters", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        While objrd.Read
                            GlobalParameters(LCase(objrd("Name"))) = objrd("Number")
                        End While
                    End Using
                End Using
            End Using

        Catch
            writelog(2, "Unable to load global paramters " & Err.Description)
        End Try
    End Sub

    Public Function GetWorkflowID(ByVal WorkflowName As String) As Integer
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' With several plans of the same name, the highest Pnumber is returned; 0 when
                ' none match.
                Using objcommand As New SqlClient.SqlCommand("SELECT Pnumber FROM plans where Name = @Name order by Pnumber DESC", connection)
                    objcommand.Parameters.AddWithValue("@Name", WorkflowName)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            Return objrd("PNumber")
                        End If
                    End Using
                End Using
            End Using

        Catch
            writelog(2, "Unable get workflow id by name " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Get Rule Conditions Categroies
    ''' </summary>
    Public Function GetRulesConditionsCategories(ByVal RuleNumber As Integer) As ArrayList
        Dim Temp As New ArrayList
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' Each CategoryID linked to the rule condition is added; on error the list holds
                ' what was read so far, and it is never Nothing.
                Using objcommand As New SqlClient.SqlCommand("SELECT * FROM TBL_RulesConditionsCategories_Relation where RuleConditionNumber = " & RuleNumber, connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        While objrd.Read
                            Temp.Add(objrd("CategoryID"))
                        End While
                    End Using
                End Using
            End Using

        Catch
            writelog(2, "Unable to get rules conditions categories " & Err.Description)
        End Try
        Return Temp
    End Function


    ''' <summary>
    ''' Get Last RulerOrder Number
    ''' </summary>
    Public Function GetRuleOrderLastNumber() As Integer
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' The highest Ronumber over all rules, or 0 when the table is empty or the query
                ' fails.
                Using objcommand As New SqlClient.SqlCommand("SELECT Top(1) Ronumber FROM Rules Order by Ronumber DESC", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            Return objrd("Ronumber")
                        End If
                    End Using
                End Using
            End Using

        Catch
            writelog(2, "Unable get last rule order number " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Create Rules and Global Parameters Structure and set user code
    ''' </summary>
    Public Function GetVBCode(ByVal Code As String, ByVal CodeGlobalParamters As Dictionary(Of String, Integer)) As String
        ' Builds VB source that wraps the user's code in dValuate.EvalRunTime.EvaluateIt. The
        ' inputs body, subject, source, destination, eventnumber and ConnectionString are in
        ' scope, and the function returns a string dictionary.
        Dim sb As New StringBuilder("")
        sb.Append("Imports System" & vbCrLf)
        sb.Append("Imports System.Xml" & vbCrLf)
        sb.Append("Imports System.Data" & vbCrLf)
        sb.Append("Imports System.Collections.Generic" & vbCrLf)
        sb.Append("Imports Microsoft.VisualBasic" & vbCrLf)
        sb.Append("Namespace dValuate" & vbCrLf)
        sb.Append("Class EvalRunTime " & vbCrLf)
        sb.Append("Public Function EvaluateIt(ByVal body as string , ByVal subject as string , ByVal source as string , ByVal destination as string , ByVal eventnumber as string, ConnectionString as string) As Dictionary(Of String, String) " & vbCrLf)
        sb.Append("Dim eventdata as new Dictionary(Of String, String) " & vbCrLf)
        For Each Data As String In CodeGlobalParamters.Keys
            ' body, subject, source and destination are already parameters, so they are skipped
            ' case-insensitively; every other key becomes a local string starting as "". Keys
            ' {"Body", "Host"} give the one line: Dim Host as string = "".
            If LCase(Data) <> "body" AndAlso LCase(Data) <> "subject" AndAlso LCase(Data) <> "source" AndAlso LCase(Data) <> "destination" Then
                sb.Append("Dim " & Data & " as string = """"" & vbCrLf)
            End If
        Next
        ' The user code is pasted between the declarations and the collection step, so it can
        ' assign to any declared name.
        sb.Append(Code + vbCrLf)
        For Each Data As String In CodeGlobalParamters.Keys
            If LCase(Data) <> "body" AndAlso LCase(Data) <> "subject" AndAlso LCase(Data) <> "source" AndAlso LCase(Data) <> "destination" Then
                ' After the user code, each declared variable is trimmed and stored under its own
                ' name: eventdata.add ("Host", trim(Host.tostring)). Only the dictionary keys are
                ' used; their Integer values play no part.
                sb.Append("eventdata.add (""" & Data & """, trim(" & Data & ".tostring))" & vbCrLf)
            End If
        Next
        sb.Append("Return eventdata" & vbCrLf)
        sb.Append("End Function " & vbCrLf)
        sb.Append("End Class " & vbCrLf)
        sb.Append("End Namespace" & vbCrLf)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Create Rules and Global Parameters Structure and set user code
    ''' </summary>
    Public Function GetCNETCode(ByVal Code As String, ByVal CodeGlobalParamters As Dictionary(Of String, Integer)) As String
        ' Same layout as GetVBCode, in C#: the same namespace, class and method signature, with
        ' the same four parameter names excluded.
        Dim sb As New StringBuilder("")
        sb.Append("using System;" & vbCrLf)
        sb.Append("using System.Xml;" & vbCrLf)
        sb.Append("using System.Data;" & vbCrLf)
        sb.Append("using System.Collections.Generic;" & vbCrLf)
        sb.Append("namespace dValuate" & vbCrLf)
        sb.Append("{" & vbCrLf)
        sb.Append("class EvalRunTime" & vbCrLf)
        sb.Append("{" & vbCrLf)
        sb.Append("public Dictionary<string, string> EvaluateIt(string body, string subject, string source, string destination, string eventnumber, string ConnectionString)" & vbCrLf)
        sb.Append("{" & vbCrLf)
        sb.Append("Dictionary<string, string> eventdata = new Dictionary<string, string>();" & vbCrLf)
        For Each Data As String In CodeGlobalParamters.Keys
            If LCase(Data) <> "body" AndAlso LCase(Data) <> "subject" AndAlso LCase(Data) <> "source" AndAlso LCase(Data) <> "destination" Then
                ' Each non-parameter key becomes a string local initialised to "".
                sb.Append("string " & Data & " = """";" & vbCrLf)
            End If
        Next
        sb.Append(Code + vbCrLf)
        For Each Data As String In CodeGlobalParamters.Keys
            If LCase(Data) <> "body" AndAlso LCase(Data) <> "subject" AndAlso LCase(Data) <> "source" AndAlso LCase(Data) <> "destination" Then
                ' Unlike the VB version, values are stored without trimming, so "  x " stays "  x
                ' ".
                sb.Append("eventdata.Add(""" & Data & """, " & Data & ".ToString());" & vbCrLf)
            End If
        Next
        sb.Append("return eventdata;" & vbCrLf)
        sb.Append("}" & vbCrLf)
        sb.Append("}" & vbCrLf)
        sb.Append("}" & vbCrLf)
        Return sb.ToString
    End Function


    ''' <summary>
    ''' Get actuator Command name
    ''' </summary>
    Public Function Get_CommandName(ByVal CommandNumber As Integer) As String
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' The Integer is concatenated as digits; Nothing comes back when no command has
                ' this number.
                Using objcommand As New SqlClient.SqlCommand("SELECT Name FROM TBL_Commands where Number = " & CommandNumber, connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            Return objrd("Name")
                        End If
                    End Using
                End Using
            End Using

        Catch
            writelog(2, "Unable to get command name " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Get Actuator Command number
    ''' </summary>
    Public Function Get_CommandNumber(ByVal CommandName As String) As Integer
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' The name passes through cont before quoting; an unknown name gives 0.
                Using objcommand As New SqlClient.SqlCommand("SELECT Number FROM TBL_Commands where Name  = '" & cont(CommandName) & "'", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            Return objrd("Number")
                        End If
                    End Using
                End Using
            End Using

        Catch
            writelog(2, "Unable to get command Number " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Get Module Number
    ''' </summary>
    Public Function Get_ModuleNumber(ByVal ModuleName As String, ByVal ModuleType As Integer) As Integer
        Try
            Using connection As New SqlClient.SqlConnection(connectionstring)
                ' Both the module type and the name must match, and deleted modules are not
                ' excluded, unlike get_module_number; 0 is returned when nothing matches.
                Using objcommand As New SqlClient.SqlCommand("SELECT MNumber FROM Modules where Mtype = " & ModuleType & " and Mname  = '" & cont(ModuleName) & "'", connection)
                    connection.Open()
                    Using objrd As SqlClient.SqlDataReader = objcommand.ExecuteReader
                        If objrd.Read Then
                            Return objrd("MNumber")
                        End If
                    End Using
                End Using
            End Using

        Catch
            writelog(2, "Unable to get module Number " & Err.Description)
        End Try
    End Function

End Module
