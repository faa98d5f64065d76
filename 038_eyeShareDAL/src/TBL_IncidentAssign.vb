' Maps dbo.TBL_IncidentAssign to a LINQ to SQL entity that a DataContext can insert and update.
' Each setter compares the new value with the stored one. Only on a change does it raise
' PropertyChanging, write the field, and then raise PropertyChanged with the property name.
' Raising PropertyChanging before the write lets LINQ to SQL copy the original values and mark the
' object modified without keeping a snapshot of every row it loads.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TBL_IncidentAssign")>  _
Public Class TBL_IncidentAssign
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
#Region "Private Fields"

	Private _Number As Integer
    
	Private _IncidentNumber As Nullable(Of Integer)
    
	Private _WorkflowNumber As Nullable(Of Integer)
    
	Private _EventNumber As String
    
	Private _UserNumber As Nullable(Of Integer)
    
	Private _GroupNumber As Nullable(Of Integer)
    
	Private _Status As Nullable(Of Integer)

#End Region
    
    Public Sub New()
        MyBase.New
    End Sub
    
#Region "Database Columns"

    ''' <summary>
    ''' Number is an identity key, so it is left out of the INSERT and the database assigns it.
    ''' AutoSync.OnInsert makes LINQ to SQL read the new value back into _Number after
    ''' SubmitChanges, so a value set by hand on a new row is not what gets stored.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Number", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property Number() As Integer
        Get
            Return Me._Number
        End Get
        Set
            If ((Me._Number = value)  _
                        = false) Then
                ' This must run before the assignment. If it ran after, the tracker would record
                ' the new value as the original and the change could go unsaved.
                Me.SendPropertyChanging
                Me._Number = value
                Me.SendPropertyChanged("Number")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_IncidentNumber", DbType:="Int")>  _
    Public Property IncidentNumber() As Nullable(Of Integer)
        Get
            Return Me._IncidentNumber
        End Get
        Set
            ' Nullable Equals makes Nothing-to-Nothing a no-op, so no events fire and the row is
            ' not marked changed. Going from Nothing to 5 fires both events.
            If (Me._IncidentNumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._IncidentNumber = value
                Me.SendPropertyChanged("IncidentNumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkflowNumber", DbType:="Int")>  _
    Public Property WorkflowNumber() As Nullable(Of Integer)
        Get
            Return Me._WorkflowNumber
        End Get
        Set
            If (Me._WorkflowNumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._WorkflowNumber = value
                Me.SendPropertyChanged("WorkflowNumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EventNumber", DbType:="NVarChar(MAX)")> _
    Public Property EventNumber() As String
        Get
            Return Me._EventNumber
        End Get
        Set
            ' The shared String.Equals copes with Nothing on either side, and equal text raises no
            ' events.
            If (String.Equals(Me._EventNumber, value) = false) Then
                Me.SendPropertyChanging
                Me._EventNumber = value
                Me.SendPropertyChanged("EventNumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UserNumber", DbType:="Int")> _
    Public Property UserNumber() As Nullable(Of Integer)
        Get
            Return Me._UserNumber
        End Get
        Set
            If (Me._UserNumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._UserNumber = value
                Me.SendPropertyChanged("UserNumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_GroupNumber", DbType:="Int")> _
    Public Property GroupNumber() As Nullable(Of Integer)
        Get
            Return Me._GroupNumber
        End Get
        Set
            If (Me._GroupNumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._GroupNumber = value
                Me.SendPropertyChanged("GroupNumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Status", DbType:="Int")> _
    Public Property Status() As Nullable(Of Integer)
        Get
            Return Me._Status
        End Get
        Set
            If (Me._Status.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Status = value
                Me.SendPropertyChanged("Status")
            End If
        End Set
    End Property

#End Region
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' One shared args object with an empty name serves every change, so no object is allocated per
    ''' setter call. As a result, listeners cannot tell from these args which property is about to
    ''' change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Protected Overridable Sub SendPropertyChanging() 
        ' PropertyChangingEvent is the backing delegate VB generates for the event. It is Nothing
        ' while no handler is attached, and in that case nothing is raised.
        If ((Me.PropertyChangingEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String]) 
        ' The same check also skips creating PropertyChangedEventArgs when nobody is listening.
        If ((Me.PropertyChangedEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
