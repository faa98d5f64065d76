' Maps one row of dbo.Hosts to a LINQ to SQL entity with ten columns: an identity key Hnumber, six
' NVarChar(MAX) strings and three nullable Int values. Rows loaded by a DataContext fill the
' private fields named in each Column's Storage, bypassing the setters, while later edits go
' through the setters. Each setter compares old and new values and, only on a real change, calls
' its partial Changing hook, raises PropertyChanging, writes the field, raises PropertyChanged
' with the property's name and calls its partial Changed hook. Change tracking and data binding
' depend on that order being kept when columns are added or edited.
Imports System
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Table(Name:="dbo.Hosts")> _
Partial Public Class Host
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' Reused for every PropertyChanging raise; its empty name tells listeners that the Host is
    ''' about to change without naming the column.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _Hnumber As Integer

    Private _Hname As String

    Private _Hdescription As String

    Private _Adminu As String

    Private _Adminp As String

    ''' <summary>
    ''' Int NULL columns map to Nullable(Of Integer); Deleted, DeviceType and Site hold whatever
    ''' integers are stored, with Nothing for NULL.
    ''' </summary>
    Private _Deleted As System.Nullable(Of Integer)

    Private _DeviceType As System.Nullable(Of Integer)

    Private _Site As System.Nullable(Of Integer)

    ''' <summary>
    ''' Plain string with no parsing or validation in the setter; whatever text is assigned is what
    ''' gets written to the column.
    ''' </summary>
    Private _IPAddress As String

    Private _Platform As String

#Region "Extensibility Method Definitions"
    Partial Private Sub OnLoaded()
    End Sub
    Partial Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
    End Sub
    Partial Private Sub OnCreated()
    End Sub
    Partial Private Sub OnHnumberChanging(value As Integer)
    End Sub
    Partial Private Sub OnHnumberChanged()
    End Sub
    Partial Private Sub OnHnameChanging(value As String)
    End Sub
    Partial Private Sub OnHnameChanged()
    End Sub
    Partial Private Sub OnHdescriptionChanging(value As String)
    End Sub
    Partial Private Sub OnHdescriptionChanged()
    End Sub
    Partial Private Sub OnAdminuChanging(value As String)
    End Sub
    Partial Private Sub OnAdminuChanged()
    End Sub
    Partial Private Sub OnAdminpChanging(value As String)
    End Sub
    Partial Private Sub OnAdminpChanged()
    End Sub
    Partial Private Sub OnDeletedChanging(value As System.Nullable(Of Integer))
    End Sub
    Partial Private Sub OnDeletedChanged()
    End Sub
    Partial Private Sub OnDeviceTypeChanging(value As System.Nullable(Of Integer))
    End Sub
    Partial Private Sub OnDeviceTypeChanged()
    End Sub
    Partial Private Sub OnSiteChanging(value As System.Nullable(Of Integer))
    End Sub
    Partial Private Sub OnSiteChanged()
    End Sub
    Partial Private Sub OnIPAddressChanging(value As String)
    End Sub
    Partial Private Sub OnIPAddressChanged()
    End Sub
    Partial Private Sub OnPlatformChanging(value As String)
    End Sub
    Partial Private Sub OnPlatformChanged()
    End Sub
#End Region

    ''' <summary>
    ''' OnCreated is a partial hook; with no implementation in another part of the class the call
    ''' has no effect.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        OnCreated()
    End Sub

    ''' <summary>
    ''' Identity primary key: the database generates the number on insert, and AutoSync.OnInsert
    ''' reads it back into _Hnumber afterwards, so a new Host reports its real key only after
    ''' submit.
    ''' </summary>
    <Column(Storage:="_Hnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property Hnumber() As Integer
        Get
            Return Me._Hnumber
        End Get
        Set(value As Integer)
            ' The integer comparison guards the whole sequence; writing the current number, for
            ' example 12 over 12, raises no events and leaves the entity unchanged for tracking.
            If ((Me._Hnumber = value) = False) Then
                ' The Changing hook sees the incoming value while the field still holds the old
                ' one; an implementation that throws stops the assignment before any event is
                ' raised.
                Me.OnHnumberChanging(value)
                Me.SendPropertyChanging()
                ' The field is written between the two events, so PropertyChanging handlers read
                ' the old Hnumber and PropertyChanged handlers the new one.
                Me._Hnumber = value
                Me.SendPropertyChanged("Hnumber")
                Me.OnHnumberChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Hname", DbType:="NVarChar(MAX)")> _
    Public Property Hname() As String
        Get
            Return Me._Hname
        End Get
        Set(value As String)
            ' String.Equals is ordinal, so "Srv1" over "srv1" counts as a change and fires both
            ' events, while Nothing over Nothing does not.
            If (String.Equals(Me._Hname, value) = False) Then
                Me.OnHnameChanging(value)
                Me.SendPropertyChanging()
                Me._Hname = value
                Me.SendPropertyChanged("Hname")
                Me.OnHnameChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Hdescription", DbType:="NVarChar(MAX)")> _
    Public Property Hdescription() As String
        Get
            Return Me._Hdescription
        End Get
        Set(value As String)
            If (String.Equals(Me._Hdescription, value) = False) Then
                Me.OnHdescriptionChanging(value)
                Me.SendPropertyChanging()
                Me._Hdescription = value
                Me.SendPropertyChanged("Hdescription")
                Me.OnHdescriptionChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Adminu", DbType:="NVarChar(MAX)")> _
    Public Property Adminu() As String
        Get
            Return Me._Adminu
        End Get
        Set(value As String)
            If (String.Equals(Me._Adminu, value) = False) Then
                Me.OnAdminuChanging(value)
                Me.SendPropertyChanging()
                Me._Adminu = value
                Me.SendPropertyChanged("Adminu")
                Me.OnAdminuChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Adminp", DbType:="NVarChar(MAX)")> _
    Public Property Adminp() As String
        Get
            Return Me._Adminp
        End Get
        Set(value As String)
            If (String.Equals(Me._Adminp, value) = False) Then
                Me.OnAdminpChanging(value)
                Me.SendPropertyChanging()
                Me._Adminp = value
                Me.SendPropertyChanged("Adminp")
                Me.OnAdminpChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Deleted", DbType:="Int")> _
    Public Property Deleted() As System.Nullable(Of Integer)
        Get
            Return Me._Deleted
        End Get
        Set(value As System.Nullable(Of Integer))
            ' Nullable.Equals: Nothing against Nothing is equal, Nothing against 0 is not, so
            ' clearing Deleted from 0 to Nothing raises both events.
            If (Me._Deleted.Equals(value) = False) Then
                Me.OnDeletedChanging(value)
                Me.SendPropertyChanging()
                Me._Deleted = value
                Me.SendPropertyChanged("Deleted")
                Me.OnDeletedChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_DeviceType", DbType:="Int")> _
    Public Property DeviceType() As System.Nullable(Of Integer)
        Get
            Return Me._DeviceType
        End Get
        Set(value As System.Nullable(Of Integer))
            If (Me._DeviceType.Equals(value) = False) Then
                Me.OnDeviceTypeChanging(value)
                Me.SendPropertyChanging()
                Me._DeviceType = value
                Me.SendPropertyChanged("DeviceType")
                Me.OnDeviceTypeChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Site", DbType:="Int")> _
    Public Property Site() As System.Nullable(Of Integer)
        Get
            Return Me._Site
        End Get
        Set(value As System.Nullable(Of Integer))
            If (Me._Site.Equals(value) = False) Then
                Me.OnSiteChanging(value)
                Me.SendPropertyChanging()
                Me._Site = value
                Me.SendPropertyChanged("Site")
                Me.OnSiteChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_IPAddress", DbType:="NVarChar(MAX)")> _
    Public Property IPAddress() As String
        Get
            Return Me._IPAddress
        End Get
        Set(value As String)
            If (String.Equals(Me._IPAddress, value) = False) Then
                Me.OnIPAddressChanging(value)
                Me.SendPropertyChanging()
                Me._IPAddress = value
                Me.SendPropertyChanged("IPAddress")
                Me.OnIPAddressChanged()
            End If
        End Set
    End Property

    <Column(Storage:="_Platform", DbType:="NVarChar(MAX)")> _
    Public Property Platform() As String
        Get
            Return Me._Platform
        End Get
        Set(value As String)
            If (String.Equals(Me._Platform, value) = False) Then
                Me.OnPlatformChanging(value)
                Me.SendPropertyChanging()
                Me._Platform = value
                Me.SendPropertyChanged("Platform")
                Me.OnPlatformChanged()
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        ' Reads the delegate field behind the event, which stays Nothing until a handler is added
        ' with AddHandler or Handles.
        If (Me.PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(propertyName As [String])
        ' A fresh args object per raise carries the property name, so listeners such as bindings
        ' can refresh just that column; the strings the setters pass must match the property names
        ' exactly.
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
