' Maps three database tables to LINQ to SQL entity classes that a DataContext can query, track and
' save. Each class keeps column values in private fields behind properties whose setters compare
' the old and new value, raise PropertyChanging, write the field and then raise PropertyChanged
' with the property name. The DataContext relies on that order to snapshot original values before
' an entity is modified. TBL_WebService and TimeFrame are flat rows. TBL_Problem also links to one
' parent Incident through IncidentNumber and to a set of TBL_Problems_Array children keyed by its
' pnumber, and its association setters and collection callbacks keep both ends of each link and
' the key field consistent.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
''' <summary>
''' Row of dbo.TBL_WebServices; the Table attribute lets a DataContext using attribute mapping
''' resolve this class to that table without a separate mapping file.
''' </summary>
<Table(Name:="dbo.TBL_WebServices")> _
Public Class TBL_WebService
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name is passed for every PropertyChanging event
    ''' in this class, so handlers learn that the object is about to change but not which property,
    ''' and no new args object is allocated per set.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ID As Integer

    Private _Name As String

    Private _Description As String

    Private _Url As String

    Private _Username As String

    Private _Password As String

    Private _ProtocolName As String

    Private _ServiceClassName As String

    Private _ServiceMethodName As String

    Private _ParamsString As String

    Private _OutputType As String

    Private _CompiledAssemblyAsString As String

    ''' <summary>
    ''' LINQ to SQL needs a parameterless constructor to materialize rows; fields start as Nothing
    ''' or zero until populated.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' IDENTITY key produced by the database: IsDbGenerated keeps it out of INSERT statements and
    ''' AutoSync.OnInsert copies the new value back into _ID after SubmitChanges, so a new instance
    ''' reads 0 until it has been inserted.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set(ByVal value As Integer)
            ' Plain integer comparison; assigning the same value, e.g. 3 over 3, raises no events
            ' and leaves the entity unmodified in change tracking.
            If ((Me._ID = value) _
                        = False) Then
                ' Must come before the write: the DataContext handles PropertyChanging to capture
                ' the original state, and those original values feed the UPDATE and its
                ' concurrency check.
                Me.SendPropertyChanging()
                Me._ID = value
                Me.SendPropertyChanged("ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CanBeNull False mirrors the NOT NULL column, but the setter does not reject Nothing or check
    ''' the 128-character limit, so a missing or over-long Name surfaces only when the row reaches
    ''' the database.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Name", DbType:="NVarChar(128) NOT NULL", CanBeNull:=False)> _
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            ' Shared String.Equals compares ordinally and accepts Nothing on either side; Nothing
            ' over Nothing is equal, but Nothing replaced by an empty string counts as a change
            ' and raises both events.
            If (String.Equals(Me._Name, value) = False) Then
                Me.SendPropertyChanging()
                Me._Name = value
                Me.SendPropertyChanged("Name")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Description", DbType:="NVarChar(1024)")> _
    Public Property Description() As String
        Get
            Return Me._Description
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Description, value) = False) Then
                Me.SendPropertyChanging()
                Me._Description = value
                Me.SendPropertyChanged("Description")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Url", DbType:="NVarChar(128) NOT NULL", CanBeNull:=False)> _
    Public Property Url() As String
        Get
            Return Me._Url
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Url, value) = False) Then
                Me.SendPropertyChanging()
                Me._Url = value
                Me.SendPropertyChanged("Url")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Username", DbType:="NVarChar(128)")> _
    Public Property Username() As String
        Get
            Return Me._Username
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Username, value) = False) Then
                Me.SendPropertyChanging()
                Me._Username = value
                Me.SendPropertyChanged("Username")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the string exactly as assigned, within the column's 500-character size,
    ''' and applies no transformation.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Password", DbType:="NVarChar(500)")> _
    Public Property Password() As String
        Get
            Return Me._Password
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Password, value) = False) Then
                Me.SendPropertyChanging()
                Me._Password = value
                Me.SendPropertyChanged("Password")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProtocolName, ServiceClassName and ServiceMethodName are NOT NULL columns; like Name, their
    ''' setters accept Nothing and leave enforcement to the database.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ProtocolName", DbType:="NVarChar(32) NOT NULL", CanBeNull:=False)> _
    Public Property ProtocolName() As String
        Get
            Return Me._ProtocolName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ProtocolName, value) = False) Then
                Me.SendPropertyChanging()
                Me._ProtocolName = value
                Me.SendPropertyChanged("ProtocolName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ServiceClassName", DbType:="NVarChar(100) NOT NULL", CanBeNull:=False)> _
    Public Property ServiceClassName() As String
        Get
            Return Me._ServiceClassName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ServiceClassName, value) = False) Then
                Me.SendPropertyChanging()
                Me._ServiceClassName = value
                Me.SendPropertyChanged("ServiceClassName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ServiceMethodName", DbType:="NVarChar(100) NOT NULL", CanBeNull:=False)> _
    Public Property ServiceMethodName() As String
        Get
            Return Me._ServiceMethodName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ServiceMethodName, value) = False) Then
                Me.SendPropertyChanging()
                Me._ServiceMethodName = value
                Me.SendPropertyChanged("ServiceMethodName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Up to 4000 characters of parameter text held as one string; this class does not parse or
    ''' validate it.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ParamsString", DbType:="NVarChar(4000)")> _
    Public Property ParamsString() As String
        Get
            Return Me._ParamsString
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ParamsString, value) = False) Then
                Me.SendPropertyChanging()
                Me._ParamsString = value
                Me.SendPropertyChanged("ParamsString")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OutputType", DbType:="NVarChar(50)")> _
    Public Property OutputType() As String
        Get
            Return Me._OutputType
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._OutputType, value) = False) Then
                Me.SendPropertyChanging()
                Me._OutputType = value
                Me.SendPropertyChanged("OutputType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' NVarChar(MAX) NOT NULL text column; the property only stores and returns the string, so any
    ''' conversion to or from another form happens in callers.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompiledAssemblyAsString", DbType:="NVarChar(MAX) NOT NULL", CanBeNull:=False)> _
    Public Property CompiledAssemblyAsString() As String
        Get
            Return Me._CompiledAssemblyAsString
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CompiledAssemblyAsString, value) = False) Then
                Me.SendPropertyChanging()
                Me._CompiledAssemblyAsString = value
                Me.SendPropertyChanged("CompiledAssemblyAsString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DataContext subscribes to this event when it attaches an instance for change tracking;
    ''' it fires before each field write.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Skips raising when no handler is attached; Overridable lets a derived class intercept or
    ''' extend the notification.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the changing event, a new args object carrying the property name is created per call,
    ''' so listeners can tell which property now holds a new value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Row of dbo.TimeFrames; same setter and notification pattern as TBL_WebService, with Nullable(Of
''' Date) fields for the DateTime columns that allow NULL.
''' </summary>
<Table(Name:="dbo.TimeFrames")> _
Public Class TimeFrame
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' Separate shared empty-name args for this class, reused by every PropertyChanging raised
    ''' here.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _tnumber As Integer

    Private _Name As String

    Private _Description As String

    Private _Sdate As System.Nullable(Of Date)

    Private _Edate As System.Nullable(Of Date)

    Private _Days As String

    Private _Stime As System.Nullable(Of Date)

    Private _Etime As System.Nullable(Of Date)

    Private _TimeZone As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' tnumber is this table's IDENTITY key, written back after insert exactly as ID is in
    ''' TBL_WebService.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_tnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property tnumber() As Integer
        Get
            Return Me._tnumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._tnumber = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._tnumber = value
                Me.SendPropertyChanged("tnumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike TBL_WebService.Name this column is nullable and unbounded, so Nothing is a valid
    ''' stored value.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Name", DbType:="NVarChar(MAX)")> _
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Name, value) = False) Then
                Me.SendPropertyChanging()
                Me._Name = value
                Me.SendPropertyChanged("Name")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Description", DbType:="NVarChar(MAX)")> _
    Public Property Description() As String
        Get
            Return Me._Description
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Description, value) = False) Then
                Me.SendPropertyChanging()
                Me._Description = value
                Me.SendPropertyChanged("Description")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column mapped to Nullable(Of Date): Nothing stands for NULL in the database.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Sdate", DbType:="DateTime")> _
    Public Property Sdate() As System.Nullable(Of Date)
        Get
            Return Me._Sdate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' Nullable Equals treats two empty values as equal and otherwise compares the dates;
            ' Nothing over Nothing raises no events, while Nothing replaced by a date, or two
            ' dates differing only in ticks, counts as a change.
            If (Me._Sdate.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._Sdate = value
                Me.SendPropertyChanged("Sdate")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Edate", DbType:="DateTime")> _
    Public Property Edate() As System.Nullable(Of Date)
        Get
            Return Me._Edate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._Edate.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._Edate = value
                Me.SendPropertyChanged("Edate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as free text; no format is checked here.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Days", DbType:="NVarChar(MAX)")> _
    Public Property Days() As String
        Get
            Return Me._Days
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Days, value) = False) Then
                Me.SendPropertyChanging()
                Me._Days = value
                Me.SendPropertyChanged("Days")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stime and Etime use the same full DateTime type as Sdate and Edate; nothing here strips the
    ''' date part or checks that a start precedes its end.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Stime", DbType:="DateTime")> _
    Public Property Stime() As System.Nullable(Of Date)
        Get
            Return Me._Stime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._Stime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._Stime = value
                Me.SendPropertyChanged("Stime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Etime", DbType:="DateTime")> _
    Public Property Etime() As System.Nullable(Of Date)
        Get
            Return Me._Etime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._Etime.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._Etime = value
                Me.SendPropertyChanged("Etime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text up to 100 characters; this class does no conversion of the stored times.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TimeZone", DbType:="NVarChar(100)")> _
    Public Property TimeZone() As String
        Get
            Return Me._TimeZone
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TimeZone, value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeZone = value
                Me.SendPropertyChanged("TimeZone")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Row of dbo.TBL_Problems; besides its own columns it carries a many-to-one link to Incident and a
''' one-to-many link to TBL_Problems_Array rows, held in EntityRef and EntitySet.
''' </summary>
<Table(Name:="dbo.TBL_Problems")> _
Public Class TBL_Problem
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _pnumber As Integer

    ''' <summary>
    ''' Foreign key column of the Incident association; it and _Incident must describe the same
    ''' parent, which the two setters below maintain.
    ''' </summary>
    Private _IncidentNumber As System.Nullable(Of Integer)

    Private _Name As String

    Private _Description As String

    Private _CriticalMessage As String

    Private _WarningMessage As String

    Private _RecoveryMessage As String

    ''' <summary>
    ''' Mapped only as a nullable integer column; no association to the TimeFrame class is declared,
    ''' so no object navigation or key sync happens for it.
    ''' </summary>
    Private _TimeFrame As System.Nullable(Of Integer)

    Private _CriticalMin As System.Nullable(Of Integer)

    Private _CriticalPer As System.Nullable(Of Integer)

    Private _RecoveryPer As System.Nullable(Of Integer)

    ''' <summary>
    ''' Child rows whose Pnumber equals this pnumber; the DataContext can load them on first access.
    ''' </summary>
    Private _TBL_Problems_Arrays As EntitySet(Of TBL_Problems_Array)

    Private _Incident As EntityRef(Of Incident)

    Public Sub New()
        ' The set gets attach and detach callbacks so that adding or removing a child here also
        ' updates that child's TBL_Problem reference; both fields are created before any property
        ' can be used.
        Me._TBL_Problems_Arrays = New EntitySet(Of TBL_Problems_Array)(AddressOf Me.attach_TBL_Problems_Arrays, AddressOf Me.detach_TBL_Problems_Arrays)
        Me._Incident = New EntityRef(Of Incident)()
    End Sub

    ''' <summary>
    ''' Database-generated key referenced by children through their Pnumber column; it is 0 on a new
    ''' instance until SubmitChanges writes back the inserted value.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_pnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property pnumber() As Integer
        Get
            Return Me._pnumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._pnumber = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._pnumber = value
                Me.SendPropertyChanged("pnumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_IncidentNumber", DbType:="Int")> _
    Public Property IncidentNumber() As System.Nullable(Of Integer)
        Get
            Return Me._IncidentNumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._IncidentNumber.Equals(value) = False) Then
                ' Once the Incident reference is loaded or assigned, changing only the raw key
                ' would leave the object and the number out of step, so the exception is thrown;
                ' change the parent through Incident instead.
                If Me._Incident.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._IncidentNumber = value
                Me.SendPropertyChanged("IncidentNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Name", DbType:="NVarChar(MAX)")> _
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Name, value) = False) Then
                Me.SendPropertyChanging()
                Me._Name = value
                Me.SendPropertyChanged("Name")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Description", DbType:="NVarChar(MAX)")> _
    Public Property Description() As String
        Get
            Return Me._Description
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Description, value) = False) Then
                Me.SendPropertyChanging()
                Me._Description = value
                Me.SendPropertyChanged("Description")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CriticalMessage", DbType:="NVarChar(MAX)")> _
    Public Property CriticalMessage() As String
        Get
            Return Me._CriticalMessage
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CriticalMessage, value) = False) Then
                Me.SendPropertyChanging()
                Me._CriticalMessage = value
                Me.SendPropertyChanged("CriticalMessage")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WarningMessage", DbType:="NVarChar(MAX)")> _
    Public Property WarningMessage() As String
        Get
            Return Me._WarningMessage
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._WarningMessage, value) = False) Then
                Me.SendPropertyChanging()
                Me._WarningMessage = value
                Me.SendPropertyChanged("WarningMessage")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RecoveryMessage", DbType:="NVarChar(MAX)")> _
    Public Property RecoveryMessage() As String
        Get
            Return Me._RecoveryMessage
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._RecoveryMessage, value) = False) Then
                Me.SendPropertyChanging()
                Me._RecoveryMessage = value
                Me.SendPropertyChanged("RecoveryMessage")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TimeFrame", DbType:="Int")> _
    Public Property TimeFrame() As System.Nullable(Of Integer)
        Get
            Return Me._TimeFrame
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._TimeFrame.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TimeFrame = value
                Me.SendPropertyChanged("TimeFrame")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CriticalMin, CriticalPer and RecoveryPer are plain nullable integers; this class gives them
    ''' no range and does not relate them to each other.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CriticalMin", DbType:="Int")> _
    Public Property CriticalMin() As System.Nullable(Of Integer)
        Get
            Return Me._CriticalMin
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._CriticalMin.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._CriticalMin = value
                Me.SendPropertyChanged("CriticalMin")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CriticalPer", DbType:="Int")> _
    Public Property CriticalPer() As System.Nullable(Of Integer)
        Get
            Return Me._CriticalPer
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._CriticalPer.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._CriticalPer = value
                Me.SendPropertyChanged("CriticalPer")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RecoveryPer", DbType:="Int")> _
    Public Property RecoveryPer() As System.Nullable(Of Integer)
        Get
            Return Me._RecoveryPer
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._RecoveryPer.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._RecoveryPer = value
                Me.SendPropertyChanged("RecoveryPer")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ThisKey pnumber is matched to the child's Pnumber; the setter replaces the contents through
    ''' Assign rather than swapping the collection instance, so the attach and detach callbacks stay
    ''' in effect.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="TBL_Problem_TBL_Problems_Array", Storage:="_TBL_Problems_Arrays", ThisKey:="pnumber", OtherKey:="Pnumber")> _
    Public Property TBL_Problems_Arrays() As EntitySet(Of TBL_Problems_Array)
        Get
            Return Me._TBL_Problems_Arrays
        End Get
        Set(ByVal value As EntitySet(Of TBL_Problems_Array))
            Me._TBL_Problems_Arrays.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' IsForeignKey marks this side as holding the key; DeleteRule CASCADE goes into the constraint
    ''' when the database is created from this mapping and does not make the DataContext delete
    ''' problems itself. Friend keeps this navigation inside the assembly.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Incident_TBL_Problem", Storage:="_Incident", ThisKey:="IncidentNumber", OtherKey:="Number", IsForeignKey:=True, DeleteRule:="CASCADE")> _
    Friend Property Incident() As Incident
        Get
            Return Me._Incident.Entity
        End Get
        Set(ByVal value As Incident)
            Dim previousValue As Incident = Me._Incident.Entity
            ' Proceeds when the parent differs or the reference was never loaded or assigned, so
            ' even a first assignment of Nothing marks the reference as assigned.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Incident.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' Detach from the old parent: the reference is cleared first, then this problem is
                ' removed from the old incident's TBL_Problems collection.
                If (Not (previousValue) Is Nothing) Then
                    Me._Incident.Entity = Nothing
                    previousValue.TBL_Problems.Remove(Me)
                End If
                ' Example: moving from an incident with Number 5 to one with Number 7 removes this
                ' problem from the first collection, adds it to the second and sets
                ' _IncidentNumber to 7; assigning Nothing leaves _IncidentNumber empty.
                Me._Incident.Entity = value
                If (Not (value) Is Nothing) Then
                    value.TBL_Problems.Add(Me)
                    ' Writes the field directly because the IncidentNumber setter would now throw,
                    ' the reference having just been assigned.
                    Me._IncidentNumber = value.Number
                Else
                    Me._IncidentNumber = Nothing
                End If
                Me.SendPropertyChanged("Incident")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Runs when a child is added to the set; PropertyChanging is raised first so tracking records
    ''' this parent as changing, then the child's TBL_Problem is pointed here so the child's side of
    ''' the link agrees.
    ''' </summary>
    Private Sub attach_TBL_Problems_Arrays(ByVal entity As TBL_Problems_Array)
        Me.SendPropertyChanging()
        entity.TBL_Problem = Me
    End Sub

    ''' <summary>
    ''' Runs when a child is removed from the set; clearing the child's TBL_Problem breaks the link
    ''' from its side as well.
    ''' </summary>
    Private Sub detach_TBL_Problems_Arrays(ByVal entity As TBL_Problems_Array)
        Me.SendPropertyChanging()
        entity.TBL_Problem = Nothing
    End Sub
End Class
