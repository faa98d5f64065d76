Option Strict On
Option Explicit On


<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.[log]")>  _
Public Class log
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _Number As Integer
    
    Private _Eventnumber As String
    
    Private _Linenumber As System.Nullable(Of Integer)
    
    Private _Date1 As System.Nullable(Of Date)
    
    Private _Time1 As System.Nullable(Of Date)
    
    Private _Eventtype As System.Nullable(Of Integer)
    
    Private _Sourcemodule As System.Nullable(Of Integer)
    
    Private _Emailfrom As String
    
    Private _Emailto As String
    
    Private _Emailsubject As String
    
    Private _Emailbody As String
    
    Private _Status As System.Nullable(Of Integer)
    
    Private _Targetmodule As System.Nullable(Of Integer)
    
    Private _Remark1 As String
    
    Private _Rulenumber As String
    
    Private _Unumber As System.Nullable(Of Integer)
    
    Private _Ugnumber As System.Nullable(Of Integer)
    
    Private _Mnumber As System.Nullable(Of Integer)
    
    Private _Mgnumber As System.Nullable(Of Integer)
    
    Private _Dnumber As System.Nullable(Of Integer)
    
    Private _Showlog As System.Nullable(Of Integer)
    
    Private _Tmanswer As String
    
    Private _Waitforrespondtime As String
    
    Private _Object_Number As System.Nullable(Of Integer)
    
    Private _Incident_Number As System.Nullable(Of Integer)
    
    Private _Object_Type As System.Nullable(Of Integer)
    
    Private _Object_Name As String
    
    Private _WorkflowID As System.Nullable(Of Integer)
    
    Private _WorkflowName As String
    
    Private _BranchName As String
    
    Private _ActivityName As String
    
    Private _Site As System.Nullable(Of Integer)
    
    Private _ResultType As System.Nullable(Of Integer)
    
    Private _TagName As String
    
    Private _LastModify As System.Nullable(Of Date)
    
    Private _RecordOrder As System.Nullable(Of Integer)
    
    Private _ActivityGuid As String
    
    Private _TBL_EventLog As System.Data.Linq.EntityRef(Of TBL_EventLog)
    
    Public Sub New()
        MyBase.New
        Me._TBL_EventLog = CType(Nothing,System.Data.Linq.EntityRef(Of TBL_EventLog))
    End Sub
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Number", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property Number() As Integer
        Get
            Return Me._Number
        End Get
        Set
            If ((Me._Number = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Number = value
                Me.SendPropertyChanged("Number")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Eventnumber", DbType:="NVarChar(32)")>  _
    Public Property Eventnumber() As String
        Get
            Return Me._Eventnumber
        End Get
        Set
            If (String.Equals(Me._Eventnumber, value) = false) Then
                If Me._TBL_EventLog.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._Eventnumber = value
                Me.SendPropertyChanged("Eventnumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Linenumber", DbType:="Int")>  _
    Public Property Linenumber() As System.Nullable(Of Integer)
        Get
            Return Me._Linenumber
        End Get
        Set
            If (Me._Linenumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Linenumber = value
                Me.SendPropertyChanged("Linenumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Date1", DbType:="DateTime")>  _
    Public Property Date1() As System.Nullable(Of Date)
        Get
            Return Me._Date1
        End Get
        Set
            If (Me._Date1.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Date1 = value
                Me.SendPropertyChanged("Date1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Time1", DbType:="DateTime")>  _
    Public Property Time1() As System.Nullable(Of Date)
        Get
            Return Me._Time1
        End Get
        Set
            If (Me._Time1.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Time1 = value
                Me.SendPropertyChanged("Time1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Eventtype", DbType:="Int")>  _
    Public Property Eventtype() As System.Nullable(Of Integer)
        Get
            Return Me._Eventtype
        End Get
        Set
            If (Me._Eventtype.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Eventtype = value
                Me.SendPropertyChanged("Eventtype")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Sourcemodule", DbType:="Int")>  _
    Public Property Sourcemodule() As System.Nullable(Of Integer)
        Get
            Return Me._Sourcemodule
        End Get
        Set
            If (Me._Sourcemodule.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Sourcemodule = value
                Me.SendPropertyChanged("Sourcemodule")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Emailfrom", DbType:="NVarChar(MAX)")>  _
    Public Property Emailfrom() As String
        Get
            Return Me._Emailfrom
        End Get
        Set
            If (String.Equals(Me._Emailfrom, value) = false) Then
                Me.SendPropertyChanging
                Me._Emailfrom = value
                Me.SendPropertyChanged("Emailfrom")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Emailto", DbType:="NVarChar(MAX)")>  _
    Public Property Emailto() As String
        Get
            Return Me._Emailto
        End Get
        Set
            If (String.Equals(Me._Emailto, value) = false) Then
                Me.SendPropertyChanging
                Me._Emailto = value
                Me.SendPropertyChanged("Emailto")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Emailsubject", DbType:="NVarChar(MAX)")>  _
    Public Property Emailsubject() As String
        Get
            Return Me._Emailsubject
        End Get
        Set
            If (String.Equals(Me._Emailsubject, value) = false) Then
                Me.SendPropertyChanging
                Me._Emailsubject = value
                Me.SendPropertyChanged("Emailsubject")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Emailbody", DbType:="NVarChar(MAX)")>  _
    Public Property Emailbody() As String
        Get
            Return Me._Emailbody
        End Get
        Set
            If (String.Equals(Me._Emailbody, value) = false) Then
                Me.SendPropertyChanging
                Me._Emailbody = value
                Me.SendPropertyChanged("Emailbody")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Status", DbType:="Int")>  _
    Public Property Status() As System.Nullable(Of Integer)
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Targetmodule", DbType:="Int")>  _
    Public Property Targetmodule() As System.Nullable(Of Integer)
        Get
            Return Me._Targetmodule
        End Get
        Set
            If (Me._Targetmodule.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Targetmodule = value
                Me.SendPropertyChanged("Targetmodule")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Remark1", DbType:="NVarChar(MAX)")>  _
    Public Property Remark1() As String
        Get
            Return Me._Remark1
        End Get
        Set
            If (String.Equals(Me._Remark1, value) = false) Then
                Me.SendPropertyChanging
                Me._Remark1 = value
                Me.SendPropertyChanged("Remark1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Rulenumber", DbType:="NVarChar(MAX)")>  _
    Public Property Rulenumber() As String
        Get
            Return Me._Rulenumber
        End Get
        Set
            If (String.Equals(Me._Rulenumber, value) = false) Then
                Me.SendPropertyChanging
                Me._Rulenumber = value
                Me.SendPropertyChanged("Rulenumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Unumber", DbType:="Int")>  _
    Public Property Unumber() As System.Nullable(Of Integer)
        Get
            Return Me._Unumber
        End Get
        Set
            If (Me._Unumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Unumber = value
                Me.SendPropertyChanged("Unumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Ugnumber", DbType:="Int")>  _
    Public Property Ugnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Ugnumber
        End Get
        Set
            If (Me._Ugnumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Ugnumber = value
                Me.SendPropertyChanged("Ugnumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Mnumber", DbType:="Int")>  _
    Public Property Mnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Mnumber
        End Get
        Set
            If (Me._Mnumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Mnumber = value
                Me.SendPropertyChanged("Mnumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Mgnumber", DbType:="Int")>  _
    Public Property Mgnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Mgnumber
        End Get
        Set
            If (Me._Mgnumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Mgnumber = value
                Me.SendPropertyChanged("Mgnumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Dnumber", DbType:="Int")>  _
    Public Property Dnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Dnumber
        End Get
        Set
            If (Me._Dnumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Dnumber = value
                Me.SendPropertyChanged("Dnumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Showlog", DbType:="Int")>  _
    Public Property Showlog() As System.Nullable(Of Integer)
        Get
            Return Me._Showlog
        End Get
        Set
            If (Me._Showlog.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Showlog = value
                Me.SendPropertyChanged("Showlog")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Tmanswer", DbType:="NVarChar(MAX)")>  _
    Public Property Tmanswer() As String
        Get
            Return Me._Tmanswer
        End Get
        Set
            If (String.Equals(Me._Tmanswer, value) = false) Then
                Me.SendPropertyChanging
                Me._Tmanswer = value
                Me.SendPropertyChanged("Tmanswer")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Waitforrespondtime", DbType:="NVarChar(MAX)")>  _
    Public Property Waitforrespondtime() As String
        Get
            Return Me._Waitforrespondtime
        End Get
        Set
            If (String.Equals(Me._Waitforrespondtime, value) = false) Then
                Me.SendPropertyChanging
                Me._Waitforrespondtime = value
                Me.SendPropertyChanged("Waitforrespondtime")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Object_Number", DbType:="Int")>  _
    Public Property Object_Number() As System.Nullable(Of Integer)
        Get
            Return Me._Object_Number
        End Get
        Set
            If (Me._Object_Number.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Object_Number = value
                Me.SendPropertyChanged("Object_Number")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Incident_Number", DbType:="Int")>  _
    Public Property Incident_Number() As System.Nullable(Of Integer)
        Get
            Return Me._Incident_Number
        End Get
        Set
            If (Me._Incident_Number.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Incident_Number = value
                Me.SendPropertyChanged("Incident_Number")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Object_Type", DbType:="Int")>  _
    Public Property Object_Type() As System.Nullable(Of Integer)
        Get
            Return Me._Object_Type
        End Get
        Set
            If (Me._Object_Type.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Object_Type = value
                Me.SendPropertyChanged("Object_Type")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Object_Name", DbType:="NVarChar(MAX)")>  _
    Public Property Object_Name() As String
        Get
            Return Me._Object_Name
        End Get
        Set
            If (String.Equals(Me._Object_Name, value) = false) Then
                Me.SendPropertyChanging
                Me._Object_Name = value
                Me.SendPropertyChanged("Object_Name")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkflowID", DbType:="Int")>  _
    Public Property WorkflowID() As System.Nullable(Of Integer)
        Get
            Return Me._WorkflowID
        End Get
        Set
            If (Me._WorkflowID.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._WorkflowID = value
                Me.SendPropertyChanged("WorkflowID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkflowName", DbType:="NVarChar(MAX)")>  _
    Public Property WorkflowName() As String
        Get
            Return Me._WorkflowName
        End Get
        Set
            If (String.Equals(Me._WorkflowName, value) = false) Then
                Me.SendPropertyChanging
                Me._WorkflowName = value
                Me.SendPropertyChanged("WorkflowName")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BranchName", DbType:="NVarChar(MAX)")>  _
    Public Property BranchName() As String
        Get
            Return Me._BranchName
        End Get
        Set
            If (String.Equals(Me._BranchName, value) = false) Then
                Me.SendPropertyChanging
                Me._BranchName = value
                Me.SendPropertyChanged("BranchName")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ActivityName", DbType:="NVarChar(MAX)")>  _
    Public Property ActivityName() As String
        Get
            Return Me._ActivityName
        End Get
        Set
            If (String.Equals(Me._ActivityName, value) = false) Then
                Me.SendPropertyChanging
                Me._ActivityName = value
                Me.SendPropertyChanged("ActivityName")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Site", DbType:="Int")>  _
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ResultType", DbType:="Int")>  _
    Public Property ResultType() As System.Nullable(Of Integer)
        Get
            Return Me._ResultType
        End Get
        Set
            If (Me._ResultType.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._ResultType = value
                Me.SendPropertyChanged("ResultType")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TagName", DbType:="NVarChar(MAX)")>  _
    Public Property TagName() As String
        Get
            Return Me._TagName
        End Get
        Set
            If (String.Equals(Me._TagName, value) = false) Then
                Me.SendPropertyChanging
                Me._TagName = value
                Me.SendPropertyChanged("TagName")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LastModify", DbType:="DateTime")>  _
    Public Property LastModify() As System.Nullable(Of Date)
        Get
            Return Me._LastModify
        End Get
        Set
            If (Me._LastModify.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._LastModify = value
                Me.SendPropertyChanged("LastModify")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RecordOrder", DbType:="Int")>  _
    Public Property RecordOrder() As System.Nullable(Of Integer)
        Get
            Return Me._RecordOrder
        End Get
        Set
            If (Me._RecordOrder.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._RecordOrder = value
                Me.SendPropertyChanged("RecordOrder")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ActivityGuid", DbType:="NVarChar(100)")>  _
    Public Property ActivityGuid() As String
        Get
            Return Me._ActivityGuid
        End Get
        Set
            If (String.Equals(Me._ActivityGuid, value) = false) Then
                Me.SendPropertyChanging
                Me._ActivityGuid = value
                Me.SendPropertyChanged("ActivityGuid")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="TBL_EventLog_log", Storage:="_TBL_EventLog", ThisKey:="Eventnumber", OtherKey:="EventNumber", IsForeignKey:=true, DeleteRule:="CASCADE")>  _
    Public Property TBL_EventLog() As TBL_EventLog
        Get
            Return Me._TBL_EventLog.Entity
        End Get
        Set
            Dim previousValue As TBL_EventLog = Me._TBL_EventLog.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._TBL_EventLog.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    Me._TBL_EventLog.Entity = Nothing
                    previousValue.logs.Remove(Me)
                End If
                Me._TBL_EventLog.Entity = value
                If (Not (value) Is Nothing) Then
                    value.logs.Add(Me)
                    Me._Eventnumber = value.EventNumber
                Else
                    Me._Eventnumber = Nothing
                End If
                Me.SendPropertyChanged("TBL_EventLog")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, log.emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TBL_Parameters_Sources")>  _
Public Class TBL_Parameters_Source
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _number As Integer
    
    Private _Pnumber As System.Nullable(Of Integer)
    
    Private _Snumber As System.Nullable(Of Integer)
    
    Private _Otype As System.Nullable(Of Integer)
    
    Private _Part As System.Nullable(Of Integer)
    
    Private _Parameter As System.Data.Linq.EntityRef(Of Parameter)
    
    Public Sub New()
        MyBase.New
        Me._Parameter = CType(Nothing,System.Data.Linq.EntityRef(Of Parameter))
    End Sub
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_number", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property number() As Integer
        Get
            Return Me._number
        End Get
        Set
            If ((Me._number = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._number = value
                Me.SendPropertyChanged("number")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Pnumber", DbType:="Int")>  _
    Public Property Pnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Pnumber
        End Get
        Set
            If (Me._Pnumber.Equals(value) = false) Then
                If Me._Parameter.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._Pnumber = value
                Me.SendPropertyChanged("Pnumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Snumber", DbType:="Int")>  _
    Public Property Snumber() As System.Nullable(Of Integer)
        Get
            Return Me._Snumber
        End Get
        Set
            If (Me._Snumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Snumber = value
                Me.SendPropertyChanged("Snumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Otype", DbType:="Int")>  _
    Public Property Otype() As System.Nullable(Of Integer)
        Get
            Return Me._Otype
        End Get
        Set
            If (Me._Otype.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Otype = value
                Me.SendPropertyChanged("Otype")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Part", DbType:="Int")>  _
    Public Property Part() As System.Nullable(Of Integer)
        Get
            Return Me._Part
        End Get
        Set
            If (Me._Part.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Part = value
                Me.SendPropertyChanged("Part")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Parameter_TBL_Parameters_Source", Storage:="_Parameter", ThisKey:="Pnumber", OtherKey:="pnumber", IsForeignKey:=true, DeleteRule:="CASCADE")>  _
    Public Property Parameter() As Parameter
        Get
            Return Me._Parameter.Entity
        End Get
        Set
            Dim previousValue As Parameter = Me._Parameter.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Parameter.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    Me._Parameter.Entity = Nothing
                    previousValue.TBL_Parameters_Sources.Remove(Me)
                End If
                Me._Parameter.Entity = value
                If (Not (value) Is Nothing) Then
                    value.TBL_Parameters_Sources.Add(Me)
                    Me._Pnumber = value.pnumber
                Else
                    Me._Pnumber = CType(Nothing,Integer?)
                End If
                Me.SendPropertyChanged("Parameter")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, TBL_Parameters_Source.emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TBL_ScheduleCategories_Relation")>  _
Public Class TBL_ScheduleCategories_Relation
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _ScheduleNumber As Integer
    
    Private _CategoryID As Integer
    
    Private _SchedulePlan As System.Data.Linq.EntityRef(Of SchedulePlan)
    
    Public Sub New()
        MyBase.New
        Me._SchedulePlan = CType(Nothing,System.Data.Linq.EntityRef(Of SchedulePlan))
    End Sub
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ScheduleNumber", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property ScheduleNumber() As Integer
        Get
            Return Me._ScheduleNumber
        End Get
        Set
            If ((Me._ScheduleNumber = value)  _
                        = false) Then
                If Me._SchedulePlan.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._ScheduleNumber = value
                Me.SendPropertyChanged("ScheduleNumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CategoryID", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property CategoryID() As Integer
        Get
            Return Me._CategoryID
        End Get
        Set
            If ((Me._CategoryID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CategoryID = value
                Me.SendPropertyChanged("CategoryID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="SchedulePlan_TBL_ScheduleCategories_Relation", Storage:="_SchedulePlan", ThisKey:="ScheduleNumber", OtherKey:="Number", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>  _
    Public Property SchedulePlan() As SchedulePlan
        Get
            Return Me._SchedulePlan.Entity
        End Get
        Set
            Dim previousValue As SchedulePlan = Me._SchedulePlan.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._SchedulePlan.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    Me._SchedulePlan.Entity = Nothing
                    previousValue.TBL_ScheduleCategories_Relations.Remove(Me)
                End If
                Me._SchedulePlan.Entity = value
                If (Not (value) Is Nothing) Then
                    value.TBL_ScheduleCategories_Relations.Add(Me)
                    Me._ScheduleNumber = value.Number
                Else
                    Me._ScheduleNumber = CType(Nothing,Integer)
                End If
                Me.SendPropertyChanged("SchedulePlan")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, TBL_ScheduleCategories_Relation.emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
