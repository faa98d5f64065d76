Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.DutyTimeFrames")> _
Public Partial Class DutyTimeFrame
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ID As Integer

    Private _DutyId As Integer

    Private _TimeFrameIndex As Integer

    Private _StartTime As Date

    Private _EndTime As Date

    Private _Duty As EntityRef(Of Duty)

    Public Sub New()
        MyBase.New()
        Me._Duty = CType(Nothing, EntityRef(Of Duty))
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)> _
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

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DutyId", DbType:="Int NOT NULL", IsPrimaryKey:=true)> _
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

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TimeFrameIndex", DbType:="Int NOT NULL", IsPrimaryKey:=true)> _
    Public Property TimeFrameIndex() As Integer
        Get
            Return Me._TimeFrameIndex
        End Get
        Set(ByVal value As Integer)
            If ((Me._TimeFrameIndex = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TimeFrameIndex = value
                Me.SendPropertyChanged("TimeFrameIndex")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_StartTime", DbType:="DateTime NOT NULL")> _
    Public Property StartTime() As Date
        Get
            Return Me._StartTime
        End Get
        Set(ByVal value As Date)
            If ((Me._StartTime = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._StartTime = value
                Me.SendPropertyChanged("StartTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EndTime", DbType:="DateTime NOT NULL")> _
    Public Property EndTime() As Date
        Get
            Return Me._EndTime
        End Get
        Set(ByVal value As Date)
            If ((Me._EndTime = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._EndTime = value
                Me.SendPropertyChanged("EndTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Duty_DutyTimeFrame", Storage:="_Duty", ThisKey:="DutyId", OtherKey:="Dnumber", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")> _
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
                    previousValue.DutyTimeFrames.Remove(Me)
                End If
                Me._Duty.Entity = value
                If (Not (value) Is Nothing) Then
                    value.DutyTimeFrames.Add(Me)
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
