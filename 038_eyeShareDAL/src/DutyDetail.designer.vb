Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.DutyDetails")> _
Public Partial Class DutyDetail
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ID As Integer

    Private _DutyId As Integer

    Private _UserId As Integer

    Private _UserLevel As System.Nullable(Of Integer)

    Private _StartTime As System.Nullable(Of Date)

    Private _EndTime As System.Nullable(Of Date)

    Private _Duty As EntityRef(Of Duty)

    Public Sub New()
        MyBase.New()
        Me._Duty = CType(Nothing, EntityRef(Of Duty))
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)> _
    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set(ByVal value As Integer)
            If ((Me._ID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ID = value
                Me.SendPropertyChanged("ID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DutyId", DbType:="Int NOT NULL")> _
    Public Property DutyId() As Integer
        Get
            Return Me._DutyId
        End Get
        Set(ByVal value As Integer)
            If ((Me._DutyId = value)  _
                        = false) Then
                If Me._Duty.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging
                Me._DutyId = value
                Me.SendPropertyChanged("DutyId")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UserId", DbType:="Int NOT NULL")> _
    Public Property UserId() As Integer
        Get
            Return Me._UserId
        End Get
        Set(ByVal value As Integer)
            If ((Me._UserId = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._UserId = value
                Me.SendPropertyChanged("UserId")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UserLevel", DbType:="Int")> _
    Public Property UserLevel() As System.Nullable(Of Integer)
        Get
            Return Me._UserLevel
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._UserLevel.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._UserLevel = value
                Me.SendPropertyChanged("UserLevel")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_StartTime", DbType:="DateTime")> _
    Public Property StartTime() As System.Nullable(Of Date)
        Get
            Return Me._StartTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._StartTime.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._StartTime = value
                Me.SendPropertyChanged("StartTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EndTime", DbType:="DateTime")> _
    Public Property EndTime() As System.Nullable(Of Date)
        Get
            Return Me._EndTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._EndTime.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._EndTime = value
                Me.SendPropertyChanged("EndTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Duty_DutyDetail", Storage:="_Duty", ThisKey:="DutyId", OtherKey:="Dnumber", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")> _
    Friend Property Duty() As Duty
        Get
            Return Me._Duty.Entity
        End Get
        Set(ByVal value As Duty)
            Dim previousValue As Duty = Me._Duty.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Duty.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    Me._Duty.Entity = Nothing
                    previousValue.DutyDetails.Remove(Me)
                End If
                Me._Duty.Entity = value
                If (Not (value) Is Nothing) Then
                    value.DutyDetails.Add(Me)
                    Me._DutyId = value.Dnumber
                Else
                    Me._DutyId = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("Duty")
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
