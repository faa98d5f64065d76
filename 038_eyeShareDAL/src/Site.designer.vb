Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Sites")> _
Public Partial Class Site
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _Number As Integer

    Private _Name As String

    Private _Description As String

    Private _Status As System.Nullable(Of Integer)

    Private _TimeZone As String

    Private _SitesOrders As EntitySet(Of SitesOrder)

    Private _SitePrefixes As EntitySet(Of SitePrefix)

    Public Sub New()
        MyBase.New()
        Me._SitesOrders = New EntitySet(Of SitesOrder)(AddressOf Me.attach_SitesOrders, AddressOf Me.detach_SitesOrders)
        Me._SitePrefixes = New EntitySet(Of SitePrefix)(AddressOf Me.attach_SitePrefixes, AddressOf Me.detach_SitePrefixes)
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Number", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)> _
    Public Property Number() As Integer
        Get
            Return Me._Number
        End Get
        Set(ByVal value As Integer)
            If ((Me._Number = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Number = value
                Me.SendPropertyChanged("Number")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Name", DbType:="NVarChar(MAX)")> _
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Name, value) = false) Then
                Me.SendPropertyChanging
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
            If (String.Equals(Me._Description, value) = false) Then
                Me.SendPropertyChanging
                Me._Description = value
                Me.SendPropertyChanged("Description")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Status", DbType:="Int")> _
    Public Property Status() As System.Nullable(Of Integer)
        Get
            Return Me._Status
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Status.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Status = value
                Me.SendPropertyChanged("Status")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TimeZone", DbType:="NVarChar(100)")> _
    Public Property TimeZone() As String
        Get
            Return Me._TimeZone
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TimeZone, value) = false) Then
                Me.SendPropertyChanging
                Me._TimeZone = value
                Me.SendPropertyChanged("TimeZone")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Site_SitesOrder", Storage:="_SitesOrders", ThisKey:="Number", OtherKey:="SiteNumber")> _
    Public Property SitesOrders() As EntitySet(Of SitesOrder)
        Get
            Return Me._SitesOrders
        End Get
        Set(ByVal value As EntitySet(Of SitesOrder))
            Me._SitesOrders.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Site_SitePrefix", Storage:="_SitePrefixes", ThisKey:="Number", OtherKey:="SiteNumber")> _
    Public Property SitePrefixes() As EntitySet(Of SitePrefix)
        Get
            Return Me._SitePrefixes
        End Get
        Set(ByVal value As EntitySet(Of SitePrefix))
            Me._SitePrefixes.Assign(value)
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Private Sub attach_SitesOrders(ByVal entity As SitesOrder)
        Me.SendPropertyChanging
        entity.Site = Me
    End Sub

    Private Sub detach_SitesOrders(ByVal entity As SitesOrder)
        Me.SendPropertyChanging
        entity.Site = Nothing
    End Sub

    Private Sub attach_SitePrefixes(ByVal entity As SitePrefix)
        Me.SendPropertyChanging
        entity.Site = Me
    End Sub

    Private Sub detach_SitePrefixes(ByVal entity As SitePrefix)
        Me.SendPropertyChanging
        entity.Site = Nothing
    End Sub
End Class
