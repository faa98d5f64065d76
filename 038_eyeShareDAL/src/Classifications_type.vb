' Maps one row of the dbo.Classifications_type table to an object that LINQ to SQL can load, track
' and write back. Each Column attribute names a private field through Storage, so rows read by a
' DataContext fill those fields directly and skip the setters, while later edits go through the
' setters. Every setter runs the same sequence on a real change: partial Changing hook,
' PropertyChanging, field write, PropertyChanged with the property name, partial Changed hook. The
' two events are how a tracking DataContext and bound controls learn of edits, so that sequence is
' what gets a change saved.
Imports System
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Table(Name:="dbo.Classifications_type")> _
Partial Public Class Classifications_type
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name serves every PropertyChanging raise, so no
    ''' object is allocated per set; handlers learn only that the entity is about to change, not
    ''' which column.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _Cnumber As Integer

    Private _cname As String

    Private _Description As String

    ''' <summary>
    ''' Nullable because the Int column allows NULL; Nothing is written as NULL, and a NULL read
    ''' leaves HasValue False.
    ''' </summary>
    Private _Severity As System.Nullable(Of Integer)

    Private _Deleted As System.Nullable(Of Integer)

    Private _IsEventNumber As System.Nullable(Of Integer)

    Private _IncidentNumber As System.Nullable(Of Integer)

#Region "Extensibility Method Definitions"
    Partial Private Sub OnLoaded()
    End Sub
    Partial Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
    End Sub
    Partial Private Sub OnCreated()
    End Sub
    Partial Private Sub OnCnumberChanging(value As Integer)
    End Sub
    Partial Private Sub OnCnumberChanged()
    End Sub
    Partial Private Sub OnCnameChanging(value As String)
    End Sub
    Partial Private Sub OnCnameChanged()
    End Sub
    Partial Private Sub OnDescriptionChanging(value As String)
    End Sub
    Partial Private Sub OnDescriptionChanged()
    End Sub
    Partial Private Sub OnSeverityChanging(value As System.Nullable(Of Integer))
    End Sub
    Partial Private Sub OnSeverityChanged()
    End Sub
    Partial Private Sub OnDeletedChanging(value As System.Nullable(Of Integer))
    End Sub
    Partial Private Sub OnDeletedChanged()
    End Sub
    Partial Private Sub OnIsEventNumberChanging(value As System.Nullable(Of Integer))
    End Sub
    Partial Private Sub OnIsEventNumberChanged()
    End Sub
    Partial Private Sub OnIncidentNumberChanging(value As System.Nullable(Of Integer))
    End Sub
    Partial Private Sub OnIncidentNumberChanged()
    End Sub
#End Region

    ''' <summary>
    ''' OnCreated runs on every construction; with no implementation in another part of the class
    ''' the call does nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        OnCreated()
    End Sub

    ''' <summary>
    ''' IsDbGenerated with AutoSync.OnInsert means the database assigns the identity on insert and
    ''' the new number is copied back into _Cnumber after submit, so a number assigned beforehand
    ''' does not reach the inserted row.
    ''' </summary>
    <Column(Storage:="_Cnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property Cnumber() As Integer
        Get
            Return Me._Cnumber
        End Get
        Set(value As Integer)
            ' Writing the value already held raises nothing and calls no hook, so a no-op write
            ' such as setting Cnumber to 7 when it is 7 does not mark the entity changed.
            If ((Me._Cnumber = value) = False) Then
                Me.OnCnumberChanging(value)
                ' Raised before the field write so a tracking DataContext can record the original
                ' values while they are still in place.
                Me.SendPropertyChanging()
                Me._Cnumber = value
                Me.SendPropertyChanged("Cnumber")
                Me.OnCnumberChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_cname", DbType:="NVarChar(MAX)")> _
    Public Property cname() As String
        Get
            Return Me._cname
        End Get
        Set(value As String)
            ' Shared String.Equals accepts Nothing on either side: Nothing against Nothing is
            ' equal, but Nothing against an empty string is not, so replacing Nothing with an
            ' empty string fires the full sequence. The comparison is ordinal and case-sensitive.
            If (String.Equals(Me._cname, value) = False) Then
                Me.OnCnameChanging(value)
                Me.SendPropertyChanging()
                Me._cname = value
                Me.SendPropertyChanged("cname")
                Me.OnCnameChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Description", DbType:="NVarChar(MAX)")> _
    Public Property Description() As String
        Get
            Return Me._Description
        End Get
        Set(value As String)
            If (String.Equals(Me._Description, value) = False) Then
                Me.OnDescriptionChanging(value)
                Me.SendPropertyChanging()
                Me._Description = value
                Me.SendPropertyChanged("Description")
                Me.OnDescriptionChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Severity", DbType:="Int")> _
    Public Property Severity() As System.Nullable(Of Integer)
        Get
            Return Me._Severity
        End Get
        Set(value As System.Nullable(Of Integer))
            ' Nullable.Equals treats two Nothing values as equal and Nothing against a value as
            ' unequal, so setting Severity from Nothing to 0 still fires the change sequence.
            If (Me._Severity.Equals(value) = False) Then
                Me.OnSeverityChanging(value)
                Me.SendPropertyChanging()
                Me._Severity = value
                Me.SendPropertyChanged("Severity")
                Me.OnSeverityChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Deleted", DbType:="Int")> _
    Public Property Deleted() As System.Nullable(Of Integer)
        Get
            Return Me._Deleted
        End Get
        Set(value As System.Nullable(Of Integer))
            If (Me._Deleted.Equals(value) = False) Then
                Me.OnDeletedChanging(value)
                Me.SendPropertyChanging()
                Me._Deleted = value
                Me.SendPropertyChanged("Deleted")
                Me.OnDeletedChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_IsEventNumber", DbType:="Int")> _
    Public Property IsEventNumber() As System.Nullable(Of Integer)
        Get
            Return Me._IsEventNumber
        End Get
        Set(value As System.Nullable(Of Integer))
            If (Me._IsEventNumber.Equals(value) = False) Then
                Me.OnIsEventNumberChanging(value)
                Me.SendPropertyChanging()
                Me._IsEventNumber = value
                Me.SendPropertyChanged("IsEventNumber")
                Me.OnIsEventNumberChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_IncidentNumber", DbType:="Int")> _
    Public Property IncidentNumber() As System.Nullable(Of Integer)
        Get
            Return Me._IncidentNumber
        End Get
        Set(value As System.Nullable(Of Integer))
            If (Me._IncidentNumber.Equals(value) = False) Then
                Me.OnIncidentNumberChanging(value)
                Me.SendPropertyChanging()
                Me._IncidentNumber = value
                Me.SendPropertyChanged("IncidentNumber")
                Me.OnIncidentNumberChanged()
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the delegate field Visual Basic declares behind the event; it
        ' stays Nothing while no handler is attached.
        If (Me.PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(propertyName As [String])
        ' Skipping when nobody listens avoids building a PropertyChangedEventArgs that no one
        ' reads.
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
