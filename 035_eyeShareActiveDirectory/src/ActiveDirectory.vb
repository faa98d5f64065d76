' Reads Active Directory over LDAP to check a user's password, list organizational units and
' groups, and collect user records from OUs or groups into UsersInformation values. Domain names
' become DC= paths through get_Domain_Path, and an optional server name is put in front of the
' path as "server/". GetOUUsers expands each OU with GetOUSub and reads the users directly under
' each found OU with ListUsersInOU. GetGroupUsers expands nested groups with GetGroupSub into the
' shared GlobalGroupList and reads each group's direct user members with List_Group_Users. Both
' merge their results, keeping the first record for each distinguished name, while the public
' ThreadCounter and ThreadKill fields let other code follow progress and stop the long loops
' early.
Imports System.DirectoryServices

Public Class ActiveDirectory
    'Used to conunt threads that have been used'
    Public ThreadCounter As Integer
    'Kill threads if this is true '
    Public ThreadKill As Boolean
    ''' <summary>
    ''' Shared output of GetGroupSub: every group visited during one expansion is appended here, and
    ''' all recursive calls add to the same list, so GetGroupUsers clears it before expanding each
    ''' requested group.
    ''' </summary>
    Public GlobalGroupList As New List(Of String)
    ''' <summary>
    ''' Counts the nested groups found across one whole GetGroupSub recursion; it is reset only when
    ''' a call passes RecursiveCounter = 1, and once it passes 10 no further nested group is
    ''' expanded.
    ''' </summary>
    Private GlobalRecursiveCounter As Integer = 0
    ''' <summary>
    ''' Returns the string "True" when binding with the given credentials succeeds and a search for
    ''' the account name finds an entry, "False" when the search finds nothing, and the exception's
    ''' message when the bind or search throws, so callers must compare text rather than read a
    ''' Boolean.
    ''' </summary>
    Public Function IsUserAuthenticated(ByVal Domain As String, ByVal username As String, ByVal pwd As String, Optional ByVal server As String = "") As String
        Dim returnString As String = "False"


        Try
            Dim DomainPath As String = get_Domain_Path(Domain)

            If server <> "" Then
                server = server + "/"
            End If


            Using entry As New System.DirectoryServices.DirectoryEntry("LDAP://" & server & DomainPath, username, pwd, AuthenticationTypes.Secure)

                ' Loading the entry's properties forces a bind with the given credentials, so a wrong
                ' password throws here, before any search runs (Mono's DirectoryEntry has no NativeObject).
                entry.RefreshCache()

                Dim DirectSearcher As New DirectorySearcher(entry)

                ' The account name is escaped before it goes into the filter, so a name such as
                ' a*b becomes a\2ab and matches only that literal name instead of acting as a
                ' wildcard.
                DirectSearcher.Filter = "(SAMAccountName=" & EscapeLdapFilter(username) & ")"
                DirectSearcher.PropertiesToLoad.Add("cn")
                Dim searchResult As SearchResult = DirectSearcher.FindOne()
                ' A successful bind alone is not enough; the account must also be found by its
                ' sAMAccountName under the domain root.
                If searchResult Is Nothing Then
                    returnString = "False"
                    GoTo failed_to_Authenticated
                End If
            End Using
        Catch Ex As Exception
            ' Err.Description holds the caught exception's message, which is returned in place of
            ' "False".
            returnString = Err.Description
            GoTo failed_to_Authenticated
        End Try
        ' Reaching this line means the bind succeeded and the account was found.
        Return "True"
failed_to_Authenticated:
        Return returnString
    End Function

    'Escapes special characters in an LDAP filter value
    Private Function EscapeLdapFilter(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Dim escaped As New System.Text.StringBuilder
        For Each ch As Char In value
            Select Case ch
                ' Backslash is escaped too, so a value that was already escaped is escaped again:
                ' \28 becomes \5c28.
                Case "\"c
                    escaped.Append("\5c")
                Case "*"c
                    escaped.Append("\2a")
                Case "("c
                    escaped.Append("\28")
                Case ")"c
                    escaped.Append("\29")
                Case ChrW(0)
                    escaped.Append("\00")
                Case Else
                    escaped.Append(ch)
            End Select
        Next
        Return escaped.ToString()
    End Function

    'List Organistional Units
    Public Function GetOUList(ByVal Domain As String, ByVal adminuser As String, ByVal adminpassword As String, Optional ByVal server As String = "") As ArrayList
        ThreadKill = False
        Try
            Dim DomainPath As String = get_Domain_Path(Domain)

            If server <> "" Then
                server = server + "/"
            End If


            Dim OUArray As New ArrayList

            'entry to AD 
            Dim entry As New System.DirectoryServices.DirectoryEntry("LDAP://" & server & DomainPath, adminuser, adminpassword, AuthenticationTypes.Secure)
            'Set search filter
            Dim DirectSearcher As New DirectorySearcher(entry)

            DirectSearcher.Filter = "objectClass=organizationalUnit"

            'Set search depth
            DirectSearcher.SearchScope = SearchScope.Subtree

            'Set what to retrieve
            DirectSearcher.PropertiesToLoad.Add("name")
            DirectSearcher.PropertiesToLoad.Add("distinguishedName")

            For Each searchresult As SearchResult In DirectSearcher.FindAll
                If ThreadKill = True Then GoTo kill
                Try
                    ' An entry whose distinguishedName cannot be read is skipped silently rather
                    ' than ending the listing.
                    OUArray.Add(searchresult.Properties("distinguishedName")(0))
                Catch ex As Exception

                End Try

            Next
kill:
            Return OUArray
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Find the children of an OU
    ''' </summary>
    ''' <param name="OUName"></param>
    ''' <param name="Domain"></param>
    ''' <param name="adminuser"></param>
    ''' <param name="adminpassword"></param>
    ''' <param name="server"></param>
    ''' <param name="mode">Mode 0 is for main directory structure server is used. Other mode is for group where server is not needed</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOUSub(ByVal OUName As String, ByVal Domain As String, ByVal adminuser As String, ByVal adminpassword As String, Optional ByVal server As String = "", Optional ByVal mode As Integer = 0) As List(Of String)
        ' Holds the distinguished names found by a subtree search rooted at OUName. Because a
        ' subtree search includes its base object, an OU passed in appears in its own result along
        ' with every OU nested below it at any depth. On error, whatever was gathered is returned,
        ' possibly nothing, which GetOUUsers treats as having no sub-OUs.
        Dim OUNameAndOUChildren As New List(Of String) 'Array Used to store OU name and and his children

        Try

            Dim DomainPath As String = get_Domain_Path(Domain)
            ' Only mode 0 appends "/" to the server; with any other mode the server string is
            ' placed in front of OUName unchanged, so it must already end in "/" or be empty.
            If mode = 0 Then
                If server <> "" Then
                    server = server + "/"
                End If
            End If

            ' OUName forms the LDAP path directly after the optional server, so it must be a full
            ' distinguished name such as OU=East,OU=Sales,DC=corp,DC=local; Domain is converted
            ' but not used in the path.
            Dim entry As New System.DirectoryServices.DirectoryEntry("LDAP://" & server & OUName _
            , adminuser, adminpassword, AuthenticationTypes.Secure)

            Dim DirectSearcher As New DirectorySearcher(entry)
            'Set search filter
            DirectSearcher.Filter = "(&(objectClass=organizationalUnit))"
            'Set search depth
            DirectSearcher.SearchScope = SearchScope.Subtree

            'Set what to retrieve
            DirectSearcher.PropertiesToLoad.Add("name")
            DirectSearcher.PropertiesToLoad.Add("distinguishedName")

            Dim searchResults As SearchResultCollection = DirectSearcher.FindAll

            Dim searchresult As SearchResult
            For Each searchresult In searchResults
                '// Sub OU Appating to List
                OUNameAndOUChildren.Add(searchresult.Properties("distinguishedName")(0))
            Next
        Catch ex As Exception

        End Try
        Return OUNameAndOUChildren
    End Function

    'Converting Domain name to domain path
    Public Function get_Domain_Path(ByVal domain As String) As String
        ' Builds an LDAP domain path by prefixing each dot-separated label with DC= and joining
        ' the labels with commas: "corp.local" gives "DC=corp,DC=local".
        Dim Domain_Path As String
        Dim Domain_Parts As Array
        Dim Domain_Path_Entry As String
        Try
            Domain_Path = ""
            Domain_Parts = Split(domain, ".")
            For Each Domain_Path_Entry In Domain_Parts
                Domain_Path = Domain_Path + "DC=" + Domain_Path_Entry + ","
            Next
            ' Mid keeps characters 1 to length-1, dropping the comma the loop appended after the
            ' last label.
            Domain_Path = Mid(Domain_Path, 1, Len(Domain_Path) - 1)
        Catch ex As Exception

        End Try
        Return Domain_Path
    End Function

    ''' <summary>
    ''' Flat record of the user attributes read by ListUsersInOU and List_Group_Users. Each field is
    ''' a string and stays Nothing when the attribute is missing from the search result; _Name holds
    ''' the surname (sn), and _objectGUID holds the GUID bytes as hyphen-separated hex pairs.
    ''' </summary>
    Public Structure UsersInformation
        Public _Username As String
        Public _Name As String
        Public _Givenname As String
        Public _distinguishedName As String
        Public _mail As String
        Public _Homephone As String
        Public _telephoneNumber As String
        Public _mobile As String
        Public _physicalDeliveryOfficeName As String
        Public _Description As String
        Public _objectGUID As String
        Public _EmployeeNumber As String
    End Structure

    'Geting users from a OU
    Public Function ListUsersInOU(ByVal OU As String, ByVal Domain As String, ByVal adminuser As String, ByVal adminpassword As String, Optional ByVal server As String = "", Optional ByVal EmployeeNumberSchemaName As String = "") As List(Of UsersInformation)
        ' Reads only the users directly inside OU (one-level scope), not those in nested OUs;
        ' GetOUUsers covers nested OUs by calling this once for every OU that GetOUSub returns. OU
        ' must be a full distinguished name, since it forms the LDAP path.
        Dim ALLUsersInformation As New List(Of UsersInformation)
        Dim Current_UsersInformation As UsersInformation
        ThreadKill = False
        Try
            Dim DomainPath As String = get_Domain_Path(Domain)
            If server <> "" Then
                server = server + "/"
            End If

            Dim entry As New System.DirectoryServices.DirectoryEntry("LDAP://" & server & OU _
                , adminuser, adminpassword, AuthenticationTypes.Secure)

            Dim DirectSearcher As New DirectorySearcher(entry)
            'Set search filter
            DirectSearcher.Filter = "(&(objectClass=user))"

            'Set search depth
            DirectSearcher.SearchScope = SearchScope.OneLevel
            ' Setting a page size makes the searcher request paged results, so an OU with more
            ' entries than one page still returns all of them across several pages.
            DirectSearcher.PageSize = 1000

            'Set what to retrieve
            DirectSearcher.PropertiesToLoad.Add("sn")
            DirectSearcher.PropertiesToLoad.Add("distinguishedName")
            DirectSearcher.PropertiesToLoad.Add("givenname")
            DirectSearcher.PropertiesToLoad.Add("sAMAccountName")
            DirectSearcher.PropertiesToLoad.Add("physicalDeliveryOfficeName")
            DirectSearcher.PropertiesToLoad.Add("mail")
            DirectSearcher.PropertiesToLoad.Add("homephone")
            DirectSearcher.PropertiesToLoad.Add("mobile")
            DirectSearcher.PropertiesToLoad.Add("telephoneNumber")
            DirectSearcher.PropertiesToLoad.Add("description")
            DirectSearcher.PropertiesToLoad.Add("objectGUID")
            Try
                ' The employee-number attribute name comes from the caller; if adding it fails,
                ' the error is ignored and that field is simply left empty for every user.
                DirectSearcher.PropertiesToLoad.Add(EmployeeNumberSchemaName)
            Catch ex As Exception

            End Try

            'Request Call back
            Dim searchResults As SearchResultCollection = DirectSearcher.FindAll
            Dim searchresult As SearchResult

            For Each searchresult In searchResults
                ' Counts each user read, across all OUs handled since GetOUUsers reset it to zero,
                ' so other code can follow progress.
                ThreadCounter = ThreadCounter + 1
                If ThreadKill = True Then GoTo kill
                Try
                    ' Each attribute is read in its own Try: Properties(name)(0) throws when the
                    ' result lacks that attribute, and catching it per field lets the remaining
                    ' fields still be filled.
                    Current_UsersInformation._EmployeeNumber = searchresult.Properties(EmployeeNumberSchemaName)(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._Username = searchresult.Properties("sAMAccountName")(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._Name = searchresult.Properties("sn")(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._Givenname = searchresult.Properties("givenname")(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._distinguishedName = searchresult.Properties("distinguishedName")(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._mail = searchresult.Properties("mail")(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._Homephone = searchresult.Properties("homephone")(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._telephoneNumber = searchresult.Properties("telephoneNumber")(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._mobile = searchresult.Properties("mobile")(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._physicalDeliveryOfficeName = searchresult.Properties("physicalDeliveryOfficeName")(0)
                Catch

                End Try
                Try
                    Current_UsersInformation._Description = searchresult.Properties("description")(0)
                Catch

                End Try
                Try
                    ' objectGUID comes back as a byte array; BitConverter.ToString renders it as
                    ' upper-case hex pairs joined by hyphens, in byte order.
                    Current_UsersInformation._objectGUID = BitConverter.ToString(searchresult.Properties("objectGUID")(0))
                Catch

                End Try

                ALLUsersInformation.Add(Current_UsersInformation)
                ' Add copied the structure into the list, so resetting it here clears every field;
                ' without this, a user missing an attribute would inherit the previous user's
                ' value.
                Current_UsersInformation = Nothing
            Next
kill:
        Catch ex As Exception

        End Try
        Return ALLUsersInformation
    End Function

    ''' <summary>
    ''' Gathers users from every OU in OUs and from all OUs nested beneath them, returning one
    ''' record per distinguished name in the order first found. ThreadKill is checked before each OU
    ''' query, and when it is set the users gathered so far are returned.
    ''' </summary>
    Public Function GetOUUsers(ByVal OUs As List(Of String), ByVal Domain As String, ByVal adminuser As String, ByVal adminpassword As String, Optional ByVal server As String = "", Optional ByVal EmployeeNumberSchemaName As String = "") As List(Of UsersInformation)
        ThreadCounter = 0
        ThreadKill = False
        Dim Users As New ArrayList
        Dim OUNameAndSubList As New List(Of String)
        Dim UsersInformation_Struct As UsersInformation
        Dim UserDistinguishedName As New List(Of UsersInformation)
        Dim UniqueUserDistinguishedName As New List(Of String)
        Dim UsersInformation_Struct_List As New List(Of UsersInformation)

        For Each OU In OUs
            ' GetOUSub normally includes OU itself, so the one-level reads below cover the OU and
            ' each nested OU, and each container is read only once.
            OUNameAndSubList = GetOUSub(OU, Domain, adminuser, adminpassword, server, 0) 'Get names of OU Servers and SubServers
            If OUNameAndSubList.Count > 0 Then  ' Loop throughout all subOU 
                For x As Integer = 0 To OUNameAndSubList.Count - 1
                    If ThreadKill = True Then Return UsersInformation_Struct_List
                    UserDistinguishedName = ListUsersInOU(OUNameAndSubList(x), Domain, adminuser, adminpassword, server, EmployeeNumberSchemaName)
                    For i As Integer = 0 To UserDistinguishedName.Count - 1
                        UsersInformation_Struct = UserDistinguishedName(i)
                        ' Duplicate check by distinguished name: when the OUs passed in overlap,
                        ' for example both OU=Sales and OU=East,OU=Sales, users in East are found
                        ' twice and only the first record is kept. Contains scans the whole list,
                        ' so the cost grows with the number of users already kept.
                        If UniqueUserDistinguishedName.Contains(UsersInformation_Struct._distinguishedName) = False Then
                            UniqueUserDistinguishedName.Add(UsersInformation_Struct._distinguishedName)
                            UsersInformation_Struct_List.Add(UsersInformation_Struct)
                        End If
                    Next i
                Next x
            Else 'Loop trhough User in Main OU
                ' Fallback when GetOUSub found nothing, such as a base that is not an
                ' organizationalUnit or a failed search: users directly under OU itself are read
                ' instead.
                If ThreadKill = True Then Return UsersInformation_Struct_List
                UserDistinguishedName = ListUsersInOU(OU, Domain, adminuser, adminpassword, server, EmployeeNumberSchemaName)
                For i As Integer = 0 To UserDistinguishedName.Count - 1
                    UsersInformation_Struct = UserDistinguishedName(i)
                    If UniqueUserDistinguishedName.Contains(UsersInformation_Struct._distinguishedName) = False Then
                        UniqueUserDistinguishedName.Add(UsersInformation_Struct._distinguishedName)
                        UsersInformation_Struct_List.Add(UsersInformation_Struct)
                    End If
                Next i
            End If
        Next
        Return UsersInformation_Struct_List
    End Function

    'Used to change OU to string
    Public Function ConvertToOU(ByVal OU As String) As String
        ' Turns a backslash path written from the top OU down into a distinguished-name fragment
        ' written from the bottom up: "Sales\East" gives "OU=East,OU=Sales". The result has no DC=
        ' part.
        Dim NewOU As String
        Try
            Dim OU_Parts As Array = Split(OU, "\")
            ' Walking the parts from last to first puts the innermost OU first, as distinguished
            ' names require.
            For I As Integer = OU_Parts.Length - 1 To 0 Step -1
                NewOU = NewOU & "OU=" + OU_Parts(I) + ","
            Next
            NewOU = Mid(NewOU, 1, Len(NewOU) - 1)

        Catch ex As Exception

        End Try
        Return NewOU
    End Function

    'Used to change Group to string
    Public Function ConvertToGroup(ByVal Group As String) As String
        ' Same conversion as ConvertToOU, except each part gets CN=: "Groups\Admins" gives
        ' "CN=Admins,CN=Groups".
        Dim NewGroup As String
        Try
            Dim Group_Parts As Array = Split(Group, "\")
            For I As Integer = Group_Parts.Length - 1 To 0 Step -1
                NewGroup = NewGroup & "CN=" + Group_Parts(I) + ","
            Next
            NewGroup = Mid(NewGroup, 1, Len(NewGroup) - 1)

        Catch ex As Exception

        End Try
        Return NewGroup
    End Function

    'list Groups from a domain'
    Public Function GetGroupList(ByVal Domain As String, ByVal adminuser As String, ByVal adminpassword As String, Optional ByVal server As String = "") As ArrayList
        ' Lists the distinguished name of every group under the domain root, reading at most 999
        ' per query and then starting a new query from the uSNCreated of the next result.
        ' ThreadCounter grows by one per query and by one per result.
        ThreadKill = False
        ThreadCounter = 0
        ' Starting at 0 makes the first query's uSNCreated>=0 condition match all groups.
        Dim uSNCreated As Integer = 0
        Dim Counter As Integer = 0
        Dim Loop_true As Boolean = True

        Try
            Dim DomainPath As String = get_Domain_Path(Domain)

            If server <> "" Then
                server = server + "/"
            End If


            Dim groupnname As String
            Dim GroupList As New ArrayList

            'entry to AD 
            Dim entry As New System.DirectoryServices.DirectoryEntry("LDAP://" & server & DomainPath, adminuser, adminpassword, AuthenticationTypes.Secure)
            'Set search filter
            Dim DirectSearcher As New DirectorySearcher(entry)
            DirectSearcher.CacheResults = False
            ' Sorting by uSNCreated ascending is what lets the restart point work, because each
            ' later query begins where the previous one stopped. Where Sort cannot be set, results
            ' come in server order and the restart point is just the USN of whichever result came
            ' thousandth.
            Try
                ' Mono's DirectorySearcher has no Sort and throws; there the server's order stands.
                DirectSearcher.Sort = New SortOption("uSNCreated", SortDirection.Ascending)
            Catch ex As NotImplementedException
            End Try
            DirectSearcher.Filter = "(&(objectClass=group)(uSNCreated>=" + uSNCreated.ToString + "))"

            'Search entire tree
            DirectSearcher.SearchScope = SearchScope.Subtree

            'Set what to retrieve
            DirectSearcher.PropertiesToLoad.Add("name")
            DirectSearcher.PropertiesToLoad.Add("distinguishedName")
            DirectSearcher.PropertiesToLoad.Add("uSNCreated")

            While Loop_true = True
                ThreadCounter = ThreadCounter + 1
                Counter = 0
                For Each searchresult As SearchResult In DirectSearcher.FindAll
                    If ThreadKill = True Then GoTo kill
                    ThreadCounter = ThreadCounter + 1
                    Counter = Counter + 1
                    ' On the 1000th result the loop stops without adding it and records its
                    ' uSNCreated; the next query uses >=, so that group comes back as its first
                    ' result. Trace for 2500 groups: pass one adds 999, pass two the next 999, and
                    ' pass three the last 502, ending with Counter 502.
                    If Counter > 999 Then
                        uSNCreated = searchresult.Properties("uSNCreated")(0)
                        GoTo kill
                    End If
                    Try
                        GroupList.Add(searchresult.Properties("distinguishedName")(0))
                    Catch ex As Exception

                    End Try
                    entry.RefreshCache()

                Next
kill:
                ' A Counter below 1000 means the query ran out of results or ThreadKill stopped
                ' it, so the loop ends; exactly 1000 means the per-pass limit was reached and
                ' another query is needed.
                If Counter = 0 Or Counter < 1000 Then
                    Exit While
                End If
                ' Only the lower bound changes; the searcher, scope and loaded properties are
                ' reused for the next pass.
                DirectSearcher.Filter = "(&(objectClass=group)(uSNCreated>=" + uSNCreated.ToString + "))"
            End While

            Return GroupList
        Catch ex As Exception

        End Try

    End Function

    'Function call sub groups. if hits 10 exit out
    Public Function GetGroupSub(ByVal GroupName As String, ByVal Domain As String, ByVal adminuser As String, ByVal adminpassword As String, Optional ByVal server As String = "", Optional ByVal mode As Integer = 0, Optional ByVal RecursiveCounter As Integer = 0) As List(Of String)
        'List Group Sub
        Try

            ' Expands a group into itself plus its nested groups, depth first, appending each
            ' distinguished name to GlobalGroupList and returning that same shared list. Example:
            ' if A contains groups B and C, and B contains D, the list becomes A, B, D, C.
            Dim DomainPath As String = get_Domain_Path(Domain)
            ' Recursive calls pass mode 1 with a server that already ends in "/", so the slash is
            ' added only at the top call.
            If mode = 0 Then
                If server <> "" Then
                    server = server + "/"
                End If
            End If

            ' Only the top call, made with RecursiveCounter = 1 as GetGroupUsers does, resets the
            ' nested-group count; recursive calls leave RecursiveCounter at 0, so the count runs
            ' across the whole expansion.
            If RecursiveCounter = 1 Then GlobalRecursiveCounter = 0


            ' The group is recorded before its members are read, so it appears in the list even if
            ' binding to it or reading its members fails.
            GlobalGroupList.Add(GroupName)

            Dim entry As New System.DirectoryServices.DirectoryEntry("LDAP://" & server & GroupName _
                    , adminuser, adminpassword, AuthenticationTypes.Secure)
            Try
                ' The member attribute holds the distinguished names of direct members; each one
                ' is bound separately to learn whether it is a group.
                For Each memberDn As Object In entry.Properties("member")
                    Dim member As New System.DirectoryServices.DirectoryEntry("LDAP://" & server & memberDn, adminuser, adminpassword, AuthenticationTypes.Secure)
                    ' A member counts as a group when the second value of its objectClass equals
                    ' "group"; users and other objects are passed over here and handled by
                    ' List_Group_Users.
                    If member.Properties("objectClass")(1).ToString() = "group" Then
                        GlobalRecursiveCounter = GlobalRecursiveCounter + 1
                        ' After more than 10 nested groups in one expansion, the current member
                        ' loop stops; outer levels keep looping but cannot recurse further, since
                        ' the count only grows.
                        If GlobalRecursiveCounter > 10 Then
                            GoTo Kill
                        Else
                            GetGroupSub(memberDn, Domain, adminuser, adminpassword, server, 1)
                        End If

                    End If

                Next
kill:
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try
        Return GlobalGroupList
    End Function


    ''' <summary>
    ''' Returns the direct members of one group that are user accounts of the person category,
    ''' looked up one by one by distinguished name under the domain root. Members that are groups or
    ''' other objects match no search and add nothing; nested groups arrive here separately through
    ''' GetGroupSub's list.
    ''' </summary>
    Private Function List_Group_Users(ByVal GroupName As String, ByVal Domain As String, ByVal adminuser As String, ByVal adminpassword As String, Optional ByVal server As String = "", Optional ByVal EmployeeNumberSchemaName As String = "") As List(Of UsersInformation)
        ThreadKill = False
        Dim ALLUsersInformation As New List(Of UsersInformation)
        Try
            Dim DomainPath As String = get_Domain_Path(Domain)

            If server <> "" Then
                server = server + "/"
            End If

            'entry to Group
            Dim entry As New System.DirectoryServices.DirectoryEntry("LDAP://" & server & GroupName _
            , adminuser, adminpassword, AuthenticationTypes.Secure)


            ' Searches start at the domain root because a member's distinguished name can lie
            ' anywhere in the domain, not only under the group.
            Dim SearchEntry As New System.DirectoryServices.DirectoryEntry("LDAP://" & server & DomainPath, adminuser, adminpassword, AuthenticationTypes.Secure)
            'Search using directory searcher
            Dim DirectSearcher As New DirectorySearcher(SearchEntry)
            For Each memberDn As Object In entry.Properties("member")
                ' Escaping the member's distinguished name keeps parentheses or asterisks in it
                ' from altering the filter, which matches at most the one entry with that exact
                ' name.
                DirectSearcher.Filter = "(&(objectCategory=person)(objectClass=user)(distinguishedName=" & EscapeLdapFilter(CStr(memberDn)) & "))"

                'Set what to retrieve
                DirectSearcher.PropertiesToLoad.Add("memberof")
                DirectSearcher.PropertiesToLoad.Add("sn")
                DirectSearcher.PropertiesToLoad.Add("distinguishedName")
                DirectSearcher.PropertiesToLoad.Add("givenname")
                DirectSearcher.PropertiesToLoad.Add("sAMAccountName")
                DirectSearcher.PropertiesToLoad.Add("physicalDeliveryOfficeName")
                DirectSearcher.PropertiesToLoad.Add("mail")
                DirectSearcher.PropertiesToLoad.Add("homephone")
                DirectSearcher.PropertiesToLoad.Add("mobile")
                DirectSearcher.PropertiesToLoad.Add("telephoneNumber")
                DirectSearcher.PropertiesToLoad.Add("description")
                DirectSearcher.PropertiesToLoad.Add("objectGUID")
                Try
                    DirectSearcher.PropertiesToLoad.Add(EmployeeNumberSchemaName)
                Catch ex As Exception

                End Try

                'Request Call back
                Dim Users_searchResults As SearchResultCollection = DirectSearcher.FindAll
                Dim searchresult As SearchResult
                Dim Current_UsersInformation As UsersInformation
                For Each searchresult In Users_searchResults
                    If ThreadKill = True Then GoTo kill
                    ThreadCounter = ThreadCounter + 1
                    Dim User_DirectoryEntry As DirectoryEntry = searchresult.GetDirectoryEntry

                    Try
                        ' As in ListUsersInOU, each attribute is read in its own Try, so a missing
                        ' attribute leaves only that field Nothing.
                        Current_UsersInformation._EmployeeNumber = searchresult.Properties(EmployeeNumberSchemaName)(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._Username = searchresult.Properties("sAMAccountName")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._Name = searchresult.Properties("sn")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._Givenname = searchresult.Properties("givenname")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._distinguishedName = searchresult.Properties("distinguishedName")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._mail = searchresult.Properties("mail")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._Homephone = searchresult.Properties("homephone")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._telephoneNumber = searchresult.Properties("telephoneNumber")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._mobile = searchresult.Properties("mobile")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._physicalDeliveryOfficeName = searchresult.Properties("physicalDeliveryOfficeName")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._Description = searchresult.Properties("description")(0)
                    Catch

                    End Try
                    Try
                        Current_UsersInformation._objectGUID = BitConverter.ToString(searchresult.Properties("objectGUID")(0))
                    Catch

                    End Try

                    ALLUsersInformation.Add(Current_UsersInformation)
                    ' Clearing the reused structure after it is copied into the list stops one
                    ' user's values from leaking into the next.
                    Current_UsersInformation = Nothing
                Next
kill:
                ' The result collection for this member is released before the next member's
                ' search.
                Users_searchResults.Dispose()
            Next
        Catch ex As Exception

        End Try
        Return ALLUsersInformation
    End Function

    ''' <summary>
    ''' Gathers users from each group in GroupName together with all groups nested in it, keeping
    ''' one record per distinguished name. ThreadCounter and ThreadKill are reset at the start, and
    ''' ThreadKill is checked before each group's users are read, returning what was gathered so
    ''' far.
    ''' </summary>
    Public Function GetGroupUsers(ByVal GroupName As List(Of String), ByVal Domain As String, ByVal adminuser As String, ByVal adminpassword As String, Optional ByVal server As String = "", Optional ByVal EmployeeNumberSchemaName As String = "") As List(Of UsersInformation)
        ThreadCounter = 0
        ThreadKill = False
        Dim Users As New ArrayList
        Dim UsersInformation_Struct As UsersInformation
        Dim UserDistinguishedName As New List(Of UsersInformation)

        Dim OUNameAndSubList As New List(Of String)
        Dim UniqueUserDistinguishedName As New List(Of String)
        Dim UsersInformation_Struct_List As New List(Of UsersInformation)

        Try
            For Each Group In GroupName
                Try
                    ' GlobalGroupList is shared state, so it is emptied before each requested
                    ' group; otherwise the groups from the previous expansion would be read again.
                    GlobalGroupList.Clear()
                    ' Passing RecursiveCounter 1 resets the nested-group cap, so each requested
                    ' group gets its own limit of 10.
                    OUNameAndSubList = GetGroupSub(Group, Domain, adminuser, adminpassword, server, 0, 1) 'Get names of OU Servers and SubServers
                    If OUNameAndSubList.Count > 0 Then  ' Loop throughout all subOU 
                        For x As Integer = 0 To OUNameAndSubList.Count - 1
                            Try
                                If ThreadKill = True Then Return UsersInformation_Struct_List
                                UserDistinguishedName = List_Group_Users(OUNameAndSubList(x), Domain, adminuser, adminpassword, server, EmployeeNumberSchemaName)
                            Catch

                            End Try


                            For i As Integer = 0 To UserDistinguishedName.Count - 1
                                Try
                                    UsersInformation_Struct = UserDistinguishedName(i)
                                    ' Users who belong to several of the groups, directly or
                                    ' through nesting, are kept once, and the first record found
                                    ' wins.
                                    If UniqueUserDistinguishedName.Contains(UsersInformation_Struct._distinguishedName) = False Then
                                        UniqueUserDistinguishedName.Add(UsersInformation_Struct._distinguishedName)
                                        UsersInformation_Struct_List.Add(UsersInformation_Struct)
                                    End If
                                Catch

                                End Try

                            Next i
                        Next x
                    Else 'Loop trhough User in Main OU
                        ' Fallback when the expansion returned nothing: the group's direct user
                        ' members are read on their own.
                        Try
                            If ThreadKill = True Then Return UsersInformation_Struct_List
                            UserDistinguishedName = List_Group_Users(Group, Domain, adminuser, adminpassword, server, EmployeeNumberSchemaName)

                        Catch

                        End Try
                        For i As Integer = 0 To UserDistinguishedName.Count - 1
                            Try
                                UsersInformation_Struct = UserDistinguishedName(i)
                                If UniqueUserDistinguishedName.Contains(UsersInformation_Struct._distinguishedName) = False Then
                                    UniqueUserDistinguishedName.Add(UsersInformation_Struct._distinguishedName)
                                    UsersInformation_Struct_List.Add(UsersInformation_Struct)
                                End If
                            Catch

                            End Try

                        Next i
                    End If
                Catch

                End Try
            Next
        Catch

        End Try

        Return UsersInformation_Struct_List
    End Function


End Class
