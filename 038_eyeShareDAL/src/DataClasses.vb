' Maps the SQL Server tables dbo.Accounts and dbo.Rules to LINQ to SQL entity classes. Each
' property reads and writes the private field named in its ColumnAttribute Storage. Every setter
' follows one pattern: compare the new value with the stored one, and only when they differ raise
' PropertyChanging, write the field, then raise PropertyChanged with the property's name. That
' sequence is how a DataContext's change tracker learns an entity has become dirty. Each class
' also owns a one-to-many EntitySet whose attach and detach callbacks keep the child's
' back-reference in step: Account to Duty_User through UserId, and Rule to Rulesc through Rnumber.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' Each Account instance stands for one row of dbo.Accounts. LINQ to SQL builds its SELECT, INSERT,
''' UPDATE and DELETE statements against the table named here. Because the class implements
''' INotifyPropertyChanging, a DataContext does not have to copy every loaded row up front. It can
''' snapshot an entity's original values only when PropertyChanging first fires for it.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Accounts")>
Public Class Account
    Implements INotifyPropertyChanging
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name is reused for every PropertyChanging event.
    ''' Handlers therefore learn only that this entity is about to change, not which member. Sharing
    ''' it saves an allocation on every setter call that actually changes something.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Backing field for the identity key. It holds the Integer default 0 on a new Account until an
    ''' insert is submitted and the database value is synced back.
    ''' </summary>
    Private _Unumber As Integer

    Private _Uname As String

    Private _FName As String

    Private _LName As String

    Private _Email As String

    Private _Pnumber1 As String

    Private _Pnumber2 As String

    Private _Descp As String

    ''' <summary>
    ''' Nullable Integer fields like this one map nullable Int columns. Nothing stands for SQL NULL
    ''' and is kept distinct from 0.
    ''' </summary>
    Private _Role As System.Nullable(Of Integer)

    Private _Password1 As String

    Private _Deleted As System.Nullable(Of Integer)

    Private _Allowsmsgw As System.Nullable(Of Integer)

    Private _Skypeuser As String

    Private _Msnuser As String

    Private _Icquser As String

    Private _Aoluser As String

    Private _Modulenumber As System.Nullable(Of Integer)

    Private _Getalerts As System.Nullable(Of Integer)

    Private _CurrentTAG As System.Nullable(Of Integer)

    Private _TagReset As System.Nullable(Of Integer)

    Private _SMSLength As System.Nullable(Of Integer)

    Private _Site As System.Nullable(Of Integer)

    Private _DashboardMode As System.Nullable(Of Integer)

    Private _UserColor As String

    Private _SitesInCycleRotation As System.Nullable(Of Integer)

    Private _SecondsPauseCycle As System.Nullable(Of Integer)

    Private _TableRowsMultiSitePage As System.Nullable(Of Integer)

    Private _TableRowsDefaultPage As System.Nullable(Of Integer)

    Private _ActiveDirectoryID As String

    Private _HomePhoneNumber As String

    Private _WorkPhoneNumber As String

    Private _MobilePhoneNumber As String

    Private _Office As String

    Private _ListenerClientIP As String

    Private _EmployeeNumber As String

    Private _ActiveDirectoryUpdate As String

    ''' <summary>
    ''' Child rows for the Account_Duty_User association. The constructor creates this object, and
    ''' the Duty_Users setter fills it through Assign rather than replacing the reference.
    ''' </summary>
    Private _Duty_Users As EntitySet(Of Duty_User)

    Public Sub New()
        MyBase.New()
        ' The two callbacks run whenever a Duty_User is added to or removed from the set, so
        ' account.Duty_Users.Add(x) also points x.Account at this account. Creating the set here
        ' means Duty_Users returns an object even on a fresh Account that no DataContext has seen.
        Me._Duty_Users = New EntitySet(Of Duty_User)(AddressOf Me.attach_Duty_Users, AddressOf Me.detach_Duty_Users)
    End Sub

    ''' <summary>
    ''' IsDbGenerated keeps this value out of the INSERT, so the column's IDENTITY supplies it.
    ''' AutoSync.OnInsert then reads the new value back into _Unumber: a new account that reads 0
    ''' before SubmitChanges reads, say, 42 afterwards. As primary key it also identifies the row in
    ''' UPDATE and DELETE statements and in the DataContext's identity cache.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Unumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>
    Public Property Unumber() As Integer
        Get
            Return Me._Unumber
        End Get
        Set
            ' A plain = comparison is enough because the column is NOT NULL. Assigning the current
            ' value, 5 over 5 for example, raises no events and leaves the entity unmodified.
            If ((Me._Unumber = value)  _
                        = false) Then
                ' PropertyChanging must fire before the field is written, so a tracker can capture
                ' the old value. If it fired after the assignment, the snapshot would already hold
                ' the new value and the change could go undetected.
                Me.SendPropertyChanging
                Me._Unumber = value
                Me.SendPropertyChanged("Unumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' NVarChar(MAX) puts no length limit on the text at this layer, so long strings are passed to
    ''' the database as they are.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Uname", DbType:="NVarChar(MAX)")>
    Public Property Uname() As String
        Get
            Return Me._Uname
        End Get
        Set
            ' The shared String.Equals overload accepts Nothing on either side and compares
            ' ordinally and case-sensitively. Nothing against Nothing is equal and raises nothing.
            ' Nothing against "a", or "bob" against "Bob", counts as a change and fires both
            ' events.
            If (String.Equals(Me._Uname, value) = false) Then
                Me.SendPropertyChanging
                Me._Uname = value
                ' The name passed must match the property name exactly, because listeners such as
                ' bound controls use it to decide which value to reread.
                Me.SendPropertyChanged("Uname")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FName", DbType:="NVarChar(MAX)")>
    Public Property FName() As String
        Get
            Return Me._FName
        End Get
        Set
            If (String.Equals(Me._FName, value) = false) Then
                Me.SendPropertyChanging
                Me._FName = value
                Me.SendPropertyChanged("FName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LName", DbType:="NVarChar(MAX)")>
    Public Property LName() As String
        Get
            Return Me._LName
        End Get
        Set
            If (String.Equals(Me._LName, value) = false) Then
                Me.SendPropertyChanging
                Me._LName = value
                Me.SendPropertyChanged("LName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Email", DbType:="NVarChar(MAX)")>
    Public Property Email() As String
        Get
            Return Me._Email
        End Get
        Set
            If (String.Equals(Me._Email, value) = false) Then
                Me.SendPropertyChanging
                Me._Email = value
                Me.SendPropertyChanged("Email")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Phone numbers are held as free text, and this setter applies no format check before storing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Pnumber1", DbType:="NVarChar(MAX)")>
    Public Property Pnumber1() As String
        Get
            Return Me._Pnumber1
        End Get
        Set
            If (String.Equals(Me._Pnumber1, value) = false) Then
                Me.SendPropertyChanging
                Me._Pnumber1 = value
                Me.SendPropertyChanged("Pnumber1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Pnumber2", DbType:="NVarChar(MAX)")>
    Public Property Pnumber2() As String
        Get
            Return Me._Pnumber2
        End Get
        Set
            If (String.Equals(Me._Pnumber2, value) = false) Then
                Me.SendPropertyChanging
                Me._Pnumber2 = value
                Me.SendPropertyChanged("Pnumber2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Descp", DbType:="NVarChar(MAX)")>
    Public Property Descp() As String
        Get
            Return Me._Descp
        End Get
        Set
            If (String.Equals(Me._Descp, value) = false) Then
                Me.SendPropertyChanging
                Me._Descp = value
                Me.SendPropertyChanged("Descp")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The role column is nullable both in SQL and here, so a row with no role reads as Nothing
    ''' rather than 0.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Role", DbType:="Int")>
    Public Property Role() As System.Nullable(Of Integer)
        Get
            Return Me._Role
        End Get
        Set
            ' Nullable(Of Integer).Equals treats two empty values as equal and an empty value as
            ' unequal to any number. Clearing an already cleared Role does nothing, while going
            ' from Nothing to 0 counts as a change and marks the entity modified.
            If (Me._Role.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Role = value
                Me.SendPropertyChanged("Role")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Password1", DbType:="NVarChar(MAX)")>
    Public Property Password1() As String
        Get
            Return Me._Password1
        End Get
        Set
            If (String.Equals(Me._Password1, value) = false) Then
                Me.SendPropertyChanging
                Me._Password1 = value
                Me.SendPropertyChanged("Password1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A nullable Int column. No query in this class filters on it, so rows come back whatever its
    ''' value unless a caller adds a condition.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Deleted", DbType:="Int")>
    Public Property Deleted() As System.Nullable(Of Integer)
        Get
            Return Me._Deleted
        End Get
        Set
            If (Me._Deleted.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Deleted = value
                Me.SendPropertyChanged("Deleted")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Allowsmsgw", DbType:="Int")>
    Public Property Allowsmsgw() As System.Nullable(Of Integer)
        Get
            Return Me._Allowsmsgw
        End Get
        Set
            If (Me._Allowsmsgw.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Allowsmsgw = value
                Me.SendPropertyChanged("Allowsmsgw")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Skypeuser", DbType:="NVarChar(MAX)")>
    Public Property Skypeuser() As String
        Get
            Return Me._Skypeuser
        End Get
        Set
            If (String.Equals(Me._Skypeuser, value) = false) Then
                Me.SendPropertyChanging
                Me._Skypeuser = value
                Me.SendPropertyChanged("Skypeuser")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Msnuser", DbType:="NVarChar(MAX)")>
    Public Property Msnuser() As String
        Get
            Return Me._Msnuser
        End Get
        Set
            If (String.Equals(Me._Msnuser, value) = false) Then
                Me.SendPropertyChanging
                Me._Msnuser = value
                Me.SendPropertyChanged("Msnuser")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Icquser", DbType:="NVarChar(MAX)")>
    Public Property Icquser() As String
        Get
            Return Me._Icquser
        End Get
        Set
            If (String.Equals(Me._Icquser, value) = false) Then
                Me.SendPropertyChanging
                Me._Icquser = value
                Me.SendPropertyChanged("Icquser")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Aoluser", DbType:="NVarChar(MAX)")>
    Public Property Aoluser() As String
        Get
            Return Me._Aoluser
        End Get
        Set
            If (String.Equals(Me._Aoluser, value) = false) Then
                Me.SendPropertyChanging
                Me._Aoluser = value
                Me.SendPropertyChanged("Aoluser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable Int like Role, with the same rules: Nothing is stored as NULL, and Nothing to 0
    ''' counts as a change.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Modulenumber", DbType:="Int")>
    Public Property Modulenumber() As System.Nullable(Of Integer)
        Get
            Return Me._Modulenumber
        End Get
        Set
            If (Me._Modulenumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Modulenumber = value
                Me.SendPropertyChanged("Modulenumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Getalerts", DbType:="Int")>
    Public Property Getalerts() As System.Nullable(Of Integer)
        Get
            Return Me._Getalerts
        End Get
        Set
            If (Me._Getalerts.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Getalerts = value
                Me.SendPropertyChanged("Getalerts")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CurrentTAG", DbType:="Int")>
    Public Property CurrentTAG() As System.Nullable(Of Integer)
        Get
            Return Me._CurrentTAG
        End Get
        Set
            If (Me._CurrentTAG.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._CurrentTAG = value
                Me.SendPropertyChanged("CurrentTAG")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TagReset", DbType:="Int")>
    Public Property TagReset() As System.Nullable(Of Integer)
        Get
            Return Me._TagReset
        End Get
        Set
            If (Me._TagReset.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._TagReset = value
                Me.SendPropertyChanged("TagReset")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMSLength", DbType:="Int")>
    Public Property SMSLength() As System.Nullable(Of Integer)
        Get
            Return Me._SMSLength
        End Get
        Set
            If (Me._SMSLength.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._SMSLength = value
                Me.SendPropertyChanged("SMSLength")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Site", DbType:="Int")>
    Public Property Site() As System.Nullable(Of Integer)
        Get
            Return Me._Site
        End Get
        Set
            If (Me._Site.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Site = value
                Me.SendPropertyChanged("Site")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DashboardMode", DbType:="Int")>
    Public Property DashboardMode() As System.Nullable(Of Integer)
        Get
            Return Me._DashboardMode
        End Get
        Set
            If (Me._DashboardMode.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._DashboardMode = value
                Me.SendPropertyChanged("DashboardMode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as free text. The setter does not parse or validate the value, so any string reaches
    ''' the column.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UserColor", DbType:="NVarChar(MAX)")>
    Public Property UserColor() As String
        Get
            Return Me._UserColor
        End Get
        Set
            If (String.Equals(Me._UserColor, value) = false) Then
                Me.SendPropertyChanging
                Me._UserColor = value
                Me.SendPropertyChanged("UserColor")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SitesInCycleRotation", DbType:="Int")>
    Public Property SitesInCycleRotation() As System.Nullable(Of Integer)
        Get
            Return Me._SitesInCycleRotation
        End Get
        Set
            If (Me._SitesInCycleRotation.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._SitesInCycleRotation = value
                Me.SendPropertyChanged("SitesInCycleRotation")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SecondsPauseCycle", DbType:="Int")>
    Public Property SecondsPauseCycle() As System.Nullable(Of Integer)
        Get
            Return Me._SecondsPauseCycle
        End Get
        Set
            If (Me._SecondsPauseCycle.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._SecondsPauseCycle = value
                Me.SendPropertyChanged("SecondsPauseCycle")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TableRowsMultiSitePage", DbType:="Int")>
    Public Property TableRowsMultiSitePage() As System.Nullable(Of Integer)
        Get
            Return Me._TableRowsMultiSitePage
        End Get
        Set
            If (Me._TableRowsMultiSitePage.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._TableRowsMultiSitePage = value
                Me.SendPropertyChanged("TableRowsMultiSitePage")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TableRowsDefaultPage", DbType:="Int")>
    Public Property TableRowsDefaultPage() As System.Nullable(Of Integer)
        Get
            Return Me._TableRowsDefaultPage
        End Get
        Set
            If (Me._TableRowsDefaultPage.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._TableRowsDefaultPage = value
                Me.SendPropertyChanged("TableRowsDefaultPage")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ActiveDirectoryID", DbType:="NVarChar(MAX)")>
    Public Property ActiveDirectoryID() As String
        Get
            Return Me._ActiveDirectoryID
        End Get
        Set
            If (String.Equals(Me._ActiveDirectoryID, value) = false) Then
                Me.SendPropertyChanging
                Me._ActiveDirectoryID = value
                Me.SendPropertyChanged("ActiveDirectoryID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_HomePhoneNumber", DbType:="NVarChar(MAX)")>
    Public Property HomePhoneNumber() As String
        Get
            Return Me._HomePhoneNumber
        End Get
        Set
            If (String.Equals(Me._HomePhoneNumber, value) = false) Then
                Me.SendPropertyChanging
                Me._HomePhoneNumber = value
                Me.SendPropertyChanged("HomePhoneNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkPhoneNumber", DbType:="NVarChar(MAX)")>
    Public Property WorkPhoneNumber() As String
        Get
            Return Me._WorkPhoneNumber
        End Get
        Set
            If (String.Equals(Me._WorkPhoneNumber, value) = false) Then
                Me.SendPropertyChanging
                Me._WorkPhoneNumber = value
                Me.SendPropertyChanged("WorkPhoneNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MobilePhoneNumber", DbType:="NVarChar(MAX)")>
    Public Property MobilePhoneNumber() As String
        Get
            Return Me._MobilePhoneNumber
        End Get
        Set
            If (String.Equals(Me._MobilePhoneNumber, value) = false) Then
                Me.SendPropertyChanging
                Me._MobilePhoneNumber = value
                Me.SendPropertyChanged("MobilePhoneNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Office", DbType:="NVarChar(MAX)")>
    Public Property Office() As String
        Get
            Return Me._Office
        End Get
        Set
            If (String.Equals(Me._Office, value) = false) Then
                Me.SendPropertyChanging
                Me._Office = value
                Me.SendPropertyChanged("Office")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as text rather than as a parsed address. Two strings that name the same address in
    ''' different spellings count as different values and trigger the events.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ListenerClientIP", DbType:="NVarChar(MAX)")>
    Public Property ListenerClientIP() As String
        Get
            Return Me._ListenerClientIP
        End Get
        Set
            If (String.Equals(Me._ListenerClientIP, value) = false) Then
                Me.SendPropertyChanging
                Me._ListenerClientIP = value
                Me.SendPropertyChanged("ListenerClientIP")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmployeeNumber", DbType:="NVarChar(MAX)")>
    Public Property EmployeeNumber() As String
        Get
            Return Me._EmployeeNumber
        End Get
        Set
            If (String.Equals(Me._EmployeeNumber, value) = false) Then
                Me.SendPropertyChanging
                Me._EmployeeNumber = value
                Me.SendPropertyChanged("EmployeeNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ActiveDirectoryUpdate", DbType:="NVarChar(MAX)")>
    Public Property ActiveDirectoryUpdate() As String
        Get
            Return Me._ActiveDirectoryUpdate
        End Get
        Set
            If (String.Equals(Me._ActiveDirectoryUpdate, value) = false) Then
                Me.SendPropertyChanging
                Me._ActiveDirectoryUpdate = value
                Me.SendPropertyChanged("ActiveDirectoryUpdate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ThisKey Unumber and OtherKey UserId pair each Account with the Duty_User rows whose UserId
    ''' equals its Unumber, so an account with Unumber 7 lists every Duty_User whose UserId is 7.
    ''' For an entity read through a DataContext with deferred loading, those rows are fetched the
    ''' first time the set is enumerated, not when the Account row itself is read.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Account_Duty_User", Storage:="_Duty_Users", ThisKey:="Unumber", OtherKey:="UserId")>
    Public Property Duty_Users() As EntitySet(Of Duty_User)
        Get
            Return Me._Duty_Users
        End Get
        Set
            ' Assign replaces the set's contents with the given sequence while keeping the same
            ' EntitySet object. The field, and the attach and detach callbacks wired in the
            ' constructor, therefore stay in place.
            Me._Duty_Users.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Raised with the shared empty-named args immediately before any column field or association
    ''' changes. A tracking DataContext listens here to take its snapshot.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    ''' <summary>
    ''' Raised only after the new value is stored in its field, carrying the name of the property
    ''' that changed.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter and both association callbacks call this before mutating. Because it is
    ''' Overridable, a subclass can hook every pending change in one place.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, Account.emptyChangingEventArgs)
    End Sub

    ''' <summary>
    ''' Unlike PropertyChanging, each notification here names its property, so a new args object is
    ''' built for every call.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Runs when a Duty_User joins Duty_Users. Raising PropertyChanging first tells a tracker this
    ''' account is changing; the child's Account is then pointed here so both ends of the relation
    ''' agree.
    ''' </summary>
    Private Sub attach_Duty_Users(ByVal entity As Duty_User)
        Me.SendPropertyChanging
        entity.Account = Me
    End Sub

    ''' <summary>
    ''' The counterpart of attach_Duty_Users. On removal the child's Account is set to Nothing, so
    ''' the child no longer refers to this account from its side either.
    ''' </summary>
    Private Sub detach_Duty_Users(ByVal entity As Duty_User)
        Me.SendPropertyChanging
        entity.Account = Nothing
    End Sub
End Class

''' <summary>
''' Each Rule instance maps one row of dbo.Rules, with the same notification pattern as Account.
''' Rnumber is the identity key, and Rulescs holds the matching child rows.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Rules")>
Public Class Rule
    Implements INotifyPropertyChanging
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Reused for every PropertyChanging raised by a Rule, so handlers receive an empty property
    ''' name here as well.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Stays 0 on a new Rule until an insert has been submitted and the identity value has been
    ''' synced back by AutoSync.
    ''' </summary>
    Private _Rnumber As Integer

    Private _Ronumber As System.Nullable(Of Integer)

    Private _Rname As String

    Private _Rdescp As String

    Private _Enabled As System.Nullable(Of Integer)

    Private _Lastrule As System.Nullable(Of Integer)

    ''' <summary>
    ''' The Date fields map DateTime columns. Being Nullable, an unset one reaches the database as
    ''' NULL rather than as a default date.
    ''' </summary>
    Private _Sdate As System.Nullable(Of Date)

    Private _Edate As System.Nullable(Of Date)

    Private _Stime As System.Nullable(Of Date)

    Private _Etime As System.Nullable(Of Date)

    Private _Days As String

    Private _Drop1 As System.Nullable(Of Integer)

    Private _Scheduled As System.Nullable(Of Integer)

    Private _Logs As System.Nullable(Of Integer)

    Private _Sdtime As System.Nullable(Of Date)

    Private _Edtime As System.Nullable(Of Date)

    Private _Templ As System.Nullable(Of Integer)

    Private _Severity As System.Nullable(Of Integer)

    Private _DateCreated As System.Nullable(Of Date)

    Private _DateModified As System.Nullable(Of Date)

    Private _DateCreatedUser As System.Nullable(Of Integer)

    Private _DateModifiedUser As System.Nullable(Of Integer)

    ''' <summary>
    ''' Child rows for the Rule_Rulesc association. The constructor creates this object once, and
    ''' the Rulescs setter only refills it.
    ''' </summary>
    Private _Rulescs As EntitySet(Of Rulesc)

    Public Sub New()
        MyBase.New()
        ' The attach and detach callbacks keep each Rulesc's Rule reference aligned with
        ' membership in this set. Building the set here means Rulescs returns an object on a
        ' freshly constructed Rule.
        Me._Rulescs = New EntitySet(Of Rulesc)(AddressOf Me.attach_Rulescs, AddressOf Me.detach_Rulescs)
    End Sub

    ''' <summary>
    ''' Same identity mapping as Account.Unumber: the database generates the value on insert, and
    ''' AutoSync.OnInsert copies it back into _Rnumber once SubmitChanges completes.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Rnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>
    Public Property Rnumber() As Integer
        Get
            Return Me._Rnumber
        End Get
        Set
            ' The NOT NULL Integer key can be compared with =, so reassigning the same number is a
            ' no-op.
            If ((Me._Rnumber = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Rnumber = value
                Me.SendPropertyChanged("Rnumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Ronumber", DbType:="Int")>
    Public Property Ronumber() As System.Nullable(Of Integer)
        Get
            Return Me._Ronumber
        End Get
        Set
            ' A nullable Int compared with Nullable.Equals, so Nothing to Nothing is ignored but
            ' Nothing to any number fires both events.
            If (Me._Ronumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Ronumber = value
                Me.SendPropertyChanged("Ronumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Rname", DbType:="NVarChar(MAX)")>
    Public Property Rname() As String
        Get
            Return Me._Rname
        End Get
        Set
            If (String.Equals(Me._Rname, value) = false) Then
                Me.SendPropertyChanging
                Me._Rname = value
                Me.SendPropertyChanged("Rname")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Rdescp", DbType:="NVarChar(MAX)")>
    Public Property Rdescp() As String
        Get
            Return Me._Rdescp
        End Get
        Set
            If (String.Equals(Me._Rdescp, value) = false) Then
                Me.SendPropertyChanging
                Me._Rdescp = value
                Me.SendPropertyChanged("Rdescp")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a nullable Int rather than a Boolean, so any integer or Nothing can be stored; the
    ''' setter does not restrict the range.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Enabled", DbType:="Int")>
    Public Property Enabled() As System.Nullable(Of Integer)
        Get
            Return Me._Enabled
        End Get
        Set
            If (Me._Enabled.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Enabled = value
                Me.SendPropertyChanged("Enabled")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Lastrule", DbType:="Int")>
    Public Property Lastrule() As System.Nullable(Of Integer)
        Get
            Return Me._Lastrule
        End Get
        Set
            If (Me._Lastrule.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Lastrule = value
                Me.SendPropertyChanged("Lastrule")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SQL Server's DateTime type covers dates from the year 1753 onward with about 3 ms precision.
    ''' An earlier Date, including Date.MinValue, fails when changes are submitted, and milliseconds
    ''' may come back rounded when the row is reread.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Sdate", DbType:="DateTime")>
    Public Property Sdate() As System.Nullable(Of Date)
        Get
            Return Me._Sdate
        End Get
        Set
            ' Nullable(Of Date).Equals compares the underlying ticks and ignores Kind. Two Dates
            ' for the same tick count with different Kind values are therefore equal and raise
            ' nothing, while Nothing against any date counts as a change.
            If (Me._Sdate.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Sdate = value
                Me.SendPropertyChanged("Sdate")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Edate", DbType:="DateTime")>
    Public Property Edate() As System.Nullable(Of Date)
        Get
            Return Me._Edate
        End Get
        Set
            If (Me._Edate.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Edate = value
                Me.SendPropertyChanged("Edate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter compares the whole DateTime, date part included, so 09:00 on two different days
    ''' counts as a change and fires both events.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Stime", DbType:="DateTime")>
    Public Property Stime() As System.Nullable(Of Date)
        Get
            Return Me._Stime
        End Get
        Set
            If (Me._Stime.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Stime = value
                Me.SendPropertyChanged("Stime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Etime", DbType:="DateTime")>
    Public Property Etime() As System.Nullable(Of Date)
        Get
            Return Me._Etime
        End Get
        Set
            If (Me._Etime.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Etime = value
                Me.SendPropertyChanged("Etime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as free text. This class does no parsing, so its format is whatever callers write and
    ''' read.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Days", DbType:="NVarChar(MAX)")>
    Public Property Days() As String
        Get
            Return Me._Days
        End Get
        Set
            If (String.Equals(Me._Days, value) = false) Then
                Me.SendPropertyChanging
                Me._Days = value
                Me.SendPropertyChanged("Days")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Drop1", DbType:="Int")>
    Public Property Drop1() As System.Nullable(Of Integer)
        Get
            Return Me._Drop1
        End Get
        Set
            If (Me._Drop1.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Drop1 = value
                Me.SendPropertyChanged("Drop1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Scheduled", DbType:="Int")>
    Public Property Scheduled() As System.Nullable(Of Integer)
        Get
            Return Me._Scheduled
        End Get
        Set
            If (Me._Scheduled.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Scheduled = value
                Me.SendPropertyChanged("Scheduled")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Logs", DbType:="Int")>
    Public Property Logs() As System.Nullable(Of Integer)
        Get
            Return Me._Logs
        End Get
        Set
            If (Me._Logs.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Logs = value
                Me.SendPropertyChanged("Logs")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Another nullable DateTime column, subject to the same 1753 lower bound and millisecond
    ''' rounding as Sdate.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Sdtime", DbType:="DateTime")>
    Public Property Sdtime() As System.Nullable(Of Date)
        Get
            Return Me._Sdtime
        End Get
        Set
            If (Me._Sdtime.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Sdtime = value
                Me.SendPropertyChanged("Sdtime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Edtime", DbType:="DateTime")>
    Public Property Edtime() As System.Nullable(Of Date)
        Get
            Return Me._Edtime
        End Get
        Set
            If (Me._Edtime.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Edtime = value
                Me.SendPropertyChanged("Edtime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Templ", DbType:="Int")>
    Public Property Templ() As System.Nullable(Of Integer)
        Get
            Return Me._Templ
        End Get
        Set
            If (Me._Templ.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Templ = value
                Me.SendPropertyChanged("Templ")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Severity", DbType:="Int")>
    Public Property Severity() As System.Nullable(Of Integer)
        Get
            Return Me._Severity
        End Get
        Set
            If (Me._Severity.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Severity = value
                Me.SendPropertyChanged("Severity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This class does not fill DateCreated or DateModified itself. They hold whatever a caller
    ''' assigns, and Nothing is written as NULL.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateCreated", DbType:="DateTime")>
    Public Property DateCreated() As System.Nullable(Of Date)
        Get
            Return Me._DateCreated
        End Get
        Set
            If (Me._DateCreated.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._DateCreated = value
                Me.SendPropertyChanged("DateCreated")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateModified", DbType:="DateTime")>
    Public Property DateModified() As System.Nullable(Of Date)
        Get
            Return Me._DateModified
        End Get
        Set
            If (Me._DateModified.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._DateModified = value
                Me.SendPropertyChanged("DateModified")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Despite the Date in its name this is an Int column, so it holds a number and never a date
    ''' value.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateCreatedUser", DbType:="Int")>
    Public Property DateCreatedUser() As System.Nullable(Of Integer)
        Get
            Return Me._DateCreatedUser
        End Get
        Set
            If (Me._DateCreatedUser.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._DateCreatedUser = value
                Me.SendPropertyChanged("DateCreatedUser")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateModifiedUser", DbType:="Int")>
    Public Property DateModifiedUser() As System.Nullable(Of Integer)
        Get
            Return Me._DateModifiedUser
        End Get
        Set
            If (Me._DateModifiedUser.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._DateModifiedUser = value
                Me.SendPropertyChanged("DateModifiedUser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both keys are named Rnumber: each Rulesc row whose Rnumber equals this rule's Rnumber
    ''' belongs to it, so rule 12 owns every Rulesc with Rnumber 12. With deferred loading the rows
    ''' are fetched on first enumeration of the set.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Rule_Rulesc", Storage:="_Rulescs", ThisKey:="Rnumber", OtherKey:="Rnumber")>
    Public Property Rulescs() As EntitySet(Of Rulesc)
        Get
            Return Me._Rulescs
        End Get
        Set
            ' Assign keeps the same EntitySet object and swaps its contents, so the callbacks
            ' registered in the constructor still fire for the items added or removed.
            Me._Rulescs.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Raised with the shared empty-named args before a column field or the Rulescs association
    ''' changes, giving a tracker the chance to snapshot the Rule first.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    ''' <summary>
    ''' Raised after the field holds its new value, naming the property so listeners know which
    ''' column to reread.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Called by every setter and by both Rulescs callbacks before they mutate anything. Overriding
    ''' it affects all of those paths at once.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, Rule.emptyChangingEventArgs)
    End Sub

    ''' <summary>
    ''' Builds fresh args for each call, because each notification carries a different property
    ''' name.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Runs when a Rulesc is added to Rulescs. It signals that this Rule is changing, then points
    ''' the child's Rule reference here so both ends of the relation agree.
    ''' </summary>
    Private Sub attach_Rulescs(ByVal entity As Rulesc)
        Me.SendPropertyChanging
        entity.Rule = Me
    End Sub

    ''' <summary>
    ''' Runs when a Rulesc leaves Rulescs. After signalling the change, it clears the child's Rule
    ''' reference so the child no longer points at this rule.
    ''' </summary>
    Private Sub detach_Rulescs(ByVal entity As Rulesc)
        Me.SendPropertyChanging
        entity.Rule = Nothing
    End Sub
End Class
