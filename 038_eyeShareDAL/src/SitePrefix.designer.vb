Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.SitePrefix")> _
Public Partial Class SitePrefix
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _Number As Integer

    Private _SiteNumber As System.Nullable(Of Integer)

    Private _PrefixType As System.Nullable(Of Integer)

    Private _Prefix As String

    Private _Site As EntityRef(Of Site)

    Public Sub New()
        MyBase.New()
        Me._Site = CType(Nothing, EntityRef(Of Site))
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

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SiteNumber", DbType:="Int")> _
    Public Property SiteNumber() As System.Nullable(Of Integer)
        Get
            Return Me._SiteNumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._SiteNumber.Equals(value) = false) Then
                If Me._Site.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging
                Me._SiteNumber = value
                Me.SendPropertyChanged("SiteNumber")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PrefixType", DbType:="Int")> _
    Public Property PrefixType() As System.Nullable(Of Integer)
        Get
            Return Me._PrefixType
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._PrefixType.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._PrefixType = value
                Me.SendPropertyChanged("PrefixType")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Prefix", DbType:="NVarChar(MAX)")> _
    Public Property Prefix() As String
        Get
            Return Me._Prefix
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Prefix, value) = false) Then
                Me.SendPropertyChanging
                Me._Prefix = value
                Me.SendPropertyChanged("Prefix")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Site_SitePrefix", Storage:="_Site", ThisKey:="SiteNumber", OtherKey:="Number", IsForeignKey:=true, DeleteRule:="CASCADE")> _
    Friend Property Site() As Site
        Get
            Return Me._Site.Entity
        End Get
        Set(ByVal value As Site)
            Dim previousValue As Site = Me._Site.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Site.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    Me._Site.Entity = Nothing
                    previousValue.SitePrefixes.Remove(Me)
                End If
                Me._Site.Entity = value
                If (Not (value) Is Nothing) Then
                    value.SitePrefixes.Add(Me)
                    Me._SiteNumber = value.Number
                Else
                    Me._SiteNumber = CType(Nothing, System.Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("Site")
            End If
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
End Class
