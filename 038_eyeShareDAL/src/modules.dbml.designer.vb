Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.Reflection


<Table(Name:="dbo.Rulesc")>  _
Public Class Rulesc
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _Rcnumber As Integer
    
    Private _Rnumber As System.Nullable(Of Integer)
    
    Private _CNumber As System.Nullable(Of Integer)
    
    Private _Condition As System.Nullable(Of Integer)
    
    Private _Workflow As System.Nullable(Of Integer)
    
    Private _TimeFrame As System.Nullable(Of Integer)
    
    Private _Terminate As System.Nullable(Of Integer)
    
    Private _TBL_RulesConditionsCategories_Relations As EntitySet(Of TBL_RulesConditionsCategories_Relation)
    
    Private _Rule As EntityRef(Of Rule)
    
    Public Sub New()
        MyBase.New
        Me._TBL_RulesConditionsCategories_Relations = New EntitySet(Of TBL_RulesConditionsCategories_Relation)(AddressOf Me.attach_TBL_RulesConditionsCategories_Relations, AddressOf Me.detach_TBL_RulesConditionsCategories_Relations)
        Me._Rule = Nothing
    End Sub
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Rcnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property Rcnumber() As Integer
        Get
            Return Me._Rcnumber
        End Get
        Set
            If ((Me._Rcnumber = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Rcnumber = value
                Me.SendPropertyChanged("Rcnumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Rnumber", DbType:="Int")>  _
    Public Property Rnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Rnumber
        End Get
        Set
            If (Me._Rnumber.Equals(value) = false) Then
                If Me._Rule.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._Rnumber = value
                Me.SendPropertyChanged("Rnumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CNumber", DbType:="Int")>  _
    Public Property CNumber() As System.Nullable(Of Integer)
        Get
            Return Me._CNumber
        End Get
        Set
            If (Me._CNumber.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._CNumber = value
                Me.SendPropertyChanged("CNumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Condition", DbType:="Int")>  _
    Public Property Condition() As System.Nullable(Of Integer)
        Get
            Return Me._Condition
        End Get
        Set
            If (Me._Condition.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Condition = value
                Me.SendPropertyChanged("Condition")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Workflow", DbType:="Int")>  _
    Public Property Workflow() As System.Nullable(Of Integer)
        Get
            Return Me._Workflow
        End Get
        Set
            If (Me._Workflow.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Workflow = value
                Me.SendPropertyChanged("Workflow")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TimeFrame", DbType:="Int")>  _
    Public Property TimeFrame() As System.Nullable(Of Integer)
        Get
            Return Me._TimeFrame
        End Get
        Set
            If (Me._TimeFrame.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._TimeFrame = value
                Me.SendPropertyChanged("TimeFrame")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Terminate", DbType:="Int")>  _
    Public Property Terminate() As System.Nullable(Of Integer)
        Get
            Return Me._Terminate
        End Get
        Set
            If (Me._Terminate.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._Terminate = value
                Me.SendPropertyChanged("Terminate")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Rulesc_TBL_RulesConditionsCategories_Relation", Storage:="_TBL_RulesConditionsCategories_Relations", ThisKey:="Rcnumber", OtherKey:="RuleConditionNumber")>  _
    Public Property TBL_RulesConditionsCategories_Relations() As EntitySet(Of TBL_RulesConditionsCategories_Relation)
        Get
            Return Me._TBL_RulesConditionsCategories_Relations
        End Get
        Set
            Me._TBL_RulesConditionsCategories_Relations.Assign(value)
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Rule_Rulesc", Storage:="_Rule", ThisKey:="Rnumber", OtherKey:="Rnumber", IsForeignKey:=true, DeleteRule:="CASCADE")>  _
    Friend Property Rule() As Rule
        Get
            Return Me._Rule.Entity
        End Get
        Set
            Dim previousValue As Rule = Me._Rule.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Rule.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((Not (previousValue) Is Nothing)  _
                            = true) Then
                    Me._Rule.Entity = Nothing
                    previousValue.Rulescs.Remove(Me)
                End If
                Me._Rule.Entity = value
                If ((Not (value) Is Nothing)  _
                            = true) Then
                    value.Rulescs.Add(Me)
                    Me._Rnumber = value.Rnumber
                Else
                    Me._Rnumber = CType(Nothing,Integer?)
                End If
                Me.SendPropertyChanged("Rule")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    Private Sub attach_TBL_RulesConditionsCategories_Relations(ByVal entity As TBL_RulesConditionsCategories_Relation)
        Me.SendPropertyChanging
        entity.Rulesc = Me
    End Sub
    
    Private Sub detach_TBL_RulesConditionsCategories_Relations(ByVal entity As TBL_RulesConditionsCategories_Relation)
        Me.SendPropertyChanging
        entity.Rulesc = Nothing
    End Sub
End Class

<Table(Name:="dbo.Modules")> _
Public Class [Module]
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _Mnumber As Integer

    Private _Mtype As System.Nullable(Of Integer)

    Private _Mname As String

    Private _Mdescp As String

    Private _Mip As String

    Private _Mport As String

    Private _Enabled As System.Nullable(Of Integer)

    Private _Monitored As System.Nullable(Of Integer)

    Private _Popserver As String

    Private _Popuser As String

    Private _Poppass As String

    Private _Smtpserver As String

    Private _Smtpout As String

    Private _Isavailable As System.Nullable(Of Integer)

    Private _Incom As String

    Private _Outcom As String

    Private _Voicerepeat As System.Nullable(Of Integer)

    Private _Voicespeed As System.Nullable(Of Integer)

    Private _Voicetype As String

    Private _Voicetypes As String

    Private _Voicevolume As System.Nullable(Of Integer)

    Private _Smscom As String

    Private _Lastupdate As System.Nullable(Of Date)

    Private _Reportt As System.Nullable(Of Integer)

    Private _Notactive As System.Nullable(Of Integer)

    Private _Lic1 As String

    Private _Lic2 As String

    Private _Keypress As String

    Private _Alerttype As System.Nullable(Of Integer)

    Private _moduledevices As String

    Private _reporttf As System.Nullable(Of Integer)

    Private _Deleted As System.Nullable(Of Integer)

    Private _PhoneLines As System.Nullable(Of Integer)

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Mnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)> _
    Public Property Mnumber() As Integer
        Get
            Return Me._Mnumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._Mnumber = value) _
                        = false) Then
                Me.SendPropertyChanging()
                Me._Mnumber = value
                Me.SendPropertyChanged("Mnumber")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Mtype", DbType:="Int")> _
    Public Property Mtype() As System.Nullable(Of Integer)
        Get
            Return Me._Mtype
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Mtype.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Mtype = value
                Me.SendPropertyChanged("Mtype")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Mname", DbType:="NVarChar(MAX)")> _
    Public Property Mname() As String
        Get
            Return Me._Mname
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Mname, value) = false) Then
                Me.SendPropertyChanging()
                Me._Mname = value
                Me.SendPropertyChanged("Mname")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Mdescp", DbType:="NVarChar(MAX)")> _
    Public Property Mdescp() As String
        Get
            Return Me._Mdescp
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Mdescp, value) = false) Then
                Me.SendPropertyChanging()
                Me._Mdescp = value
                Me.SendPropertyChanged("Mdescp")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Mip", DbType:="NVarChar(MAX)")> _
    Public Property Mip() As String
        Get
            Return Me._Mip
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Mip, value) = false) Then
                Me.SendPropertyChanging()
                Me._Mip = value
                Me.SendPropertyChanged("Mip")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Mport", DbType:="NVarChar(MAX)")> _
    Public Property Mport() As String
        Get
            Return Me._Mport
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Mport, value) = false) Then
                Me.SendPropertyChanging()
                Me._Mport = value
                Me.SendPropertyChanged("Mport")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Enabled", DbType:="Int")> _
    Public Property Enabled() As System.Nullable(Of Integer)
        Get
            Return Me._Enabled
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Enabled.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Enabled = value
                Me.SendPropertyChanged("Enabled")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Monitored", DbType:="Int")> _
    Public Property Monitored() As System.Nullable(Of Integer)
        Get
            Return Me._Monitored
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Monitored.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Monitored = value
                Me.SendPropertyChanged("Monitored")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Popserver", DbType:="NVarChar(MAX)")> _
    Public Property Popserver() As String
        Get
            Return Me._Popserver
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Popserver, value) = false) Then
                Me.SendPropertyChanging()
                Me._Popserver = value
                Me.SendPropertyChanged("Popserver")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Popuser", DbType:="NVarChar(MAX)")> _
    Public Property Popuser() As String
        Get
            Return Me._Popuser
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Popuser, value) = false) Then
                Me.SendPropertyChanging()
                Me._Popuser = value
                Me.SendPropertyChanged("Popuser")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Poppass", DbType:="NVarChar(MAX)")> _
    Public Property Poppass() As String
        Get
            Return Me._Poppass
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Poppass, value) = false) Then
                Me.SendPropertyChanging()
                Me._Poppass = value
                Me.SendPropertyChanged("Poppass")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Smtpserver", DbType:="NVarChar(MAX)")> _
    Public Property Smtpserver() As String
        Get
            Return Me._Smtpserver
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Smtpserver, value) = false) Then
                Me.SendPropertyChanging()
                Me._Smtpserver = value
                Me.SendPropertyChanged("Smtpserver")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Smtpout", DbType:="NVarChar(MAX)")> _
    Public Property Smtpout() As String
        Get
            Return Me._Smtpout
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Smtpout, value) = false) Then
                Me.SendPropertyChanging()
                Me._Smtpout = value
                Me.SendPropertyChanged("Smtpout")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Isavailable", DbType:="Int")> _
    Public Property Isavailable() As System.Nullable(Of Integer)
        Get
            Return Me._Isavailable
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Isavailable.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Isavailable = value
                Me.SendPropertyChanged("Isavailable")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Incom", DbType:="NVarChar(MAX)")> _
    Public Property Incom() As String
        Get
            Return Me._Incom
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Incom, value) = false) Then
                Me.SendPropertyChanging()
                Me._Incom = value
                Me.SendPropertyChanged("Incom")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Outcom", DbType:="NVarChar(MAX)")> _
    Public Property Outcom() As String
        Get
            Return Me._Outcom
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Outcom, value) = false) Then
                Me.SendPropertyChanging()
                Me._Outcom = value
                Me.SendPropertyChanged("Outcom")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Voicerepeat", DbType:="Int")> _
    Public Property Voicerepeat() As System.Nullable(Of Integer)
        Get
            Return Me._Voicerepeat
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Voicerepeat.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Voicerepeat = value
                Me.SendPropertyChanged("Voicerepeat")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Voicespeed", DbType:="Int")> _
    Public Property Voicespeed() As System.Nullable(Of Integer)
        Get
            Return Me._Voicespeed
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Voicespeed.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Voicespeed = value
                Me.SendPropertyChanged("Voicespeed")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Voicetype", DbType:="NVarChar(MAX)")> _
    Public Property Voicetype() As String
        Get
            Return Me._Voicetype
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Voicetype, value) = false) Then
                Me.SendPropertyChanging()
                Me._Voicetype = value
                Me.SendPropertyChanged("Voicetype")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Voicetypes", DbType:="NVarChar(MAX)")> _
    Public Property Voicetypes() As String
        Get
            Return Me._Voicetypes
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Voicetypes, value) = false) Then
                Me.SendPropertyChanging()
                Me._Voicetypes = value
                Me.SendPropertyChanged("Voicetypes")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Voicevolume", DbType:="Int")> _
    Public Property Voicevolume() As System.Nullable(Of Integer)
        Get
            Return Me._Voicevolume
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Voicevolume.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Voicevolume = value
                Me.SendPropertyChanged("Voicevolume")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Smscom", DbType:="NVarChar(MAX)")> _
    Public Property Smscom() As String
        Get
            Return Me._Smscom
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Smscom, value) = false) Then
                Me.SendPropertyChanging()
                Me._Smscom = value
                Me.SendPropertyChanged("Smscom")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Lastupdate", DbType:="DateTime")> _
    Public Property Lastupdate() As System.Nullable(Of Date)
        Get
            Return Me._Lastupdate
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._Lastupdate.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Lastupdate = value
                Me.SendPropertyChanged("Lastupdate")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Reportt", DbType:="Int")> _
    Public Property Reportt() As System.Nullable(Of Integer)
        Get
            Return Me._Reportt
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Reportt.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Reportt = value
                Me.SendPropertyChanged("Reportt")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Notactive", DbType:="Int")> _
    Public Property Notactive() As System.Nullable(Of Integer)
        Get
            Return Me._Notactive
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Notactive.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Notactive = value
                Me.SendPropertyChanged("Notactive")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Lic1", DbType:="NVarChar(MAX)")> _
    Public Property Lic1() As String
        Get
            Return Me._Lic1
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Lic1, value) = false) Then
                Me.SendPropertyChanging()
                Me._Lic1 = value
                Me.SendPropertyChanged("Lic1")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Lic2", DbType:="NVarChar(MAX)")> _
    Public Property Lic2() As String
        Get
            Return Me._Lic2
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Lic2, value) = false) Then
                Me.SendPropertyChanging()
                Me._Lic2 = value
                Me.SendPropertyChanged("Lic2")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Keypress", DbType:="NVarChar(MAX)")> _
    Public Property Keypress() As String
        Get
            Return Me._Keypress
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Keypress, value) = false) Then
                Me.SendPropertyChanging()
                Me._Keypress = value
                Me.SendPropertyChanged("Keypress")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Alerttype", DbType:="Int")> _
    Public Property Alerttype() As System.Nullable(Of Integer)
        Get
            Return Me._Alerttype
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Alerttype.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Alerttype = value
                Me.SendPropertyChanged("Alerttype")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_moduledevices", DbType:="NVarChar(MAX)")> _
    Public Property moduledevices() As String
        Get
            Return Me._moduledevices
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._moduledevices, value) = false) Then
                Me.SendPropertyChanging()
                Me._moduledevices = value
                Me.SendPropertyChanged("moduledevices")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_reporttf", DbType:="Int")> _
    Public Property reporttf() As System.Nullable(Of Integer)
        Get
            Return Me._reporttf
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._reporttf.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._reporttf = value
                Me.SendPropertyChanged("reporttf")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Deleted", DbType:="Int")> _
    Public Property Deleted() As System.Nullable(Of Integer)
        Get
            Return Me._Deleted
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Deleted.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Deleted = value
                Me.SendPropertyChanged("Deleted")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PhoneLines", DbType:="Int")> _
    Public Property PhoneLines() As System.Nullable(Of Integer)
        Get
            Return Me._PhoneLines
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._PhoneLines.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._PhoneLines = value
                Me.SendPropertyChanged("PhoneLines")
            End If
        End Set
    End Property

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<Table(Name:="dbo.Speller")> _
Public Class Speller
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _Snumber As Integer

    Private _Source As String

    Private _Target As String

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Snumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)> _
    Public Property Snumber() As Integer
        Get
            Return Me._Snumber
        End Get
        Set(ByVal value As Integer)
            If ((Me._Snumber = value) _
                        = false) Then
                Me.SendPropertyChanging()
                Me._Snumber = value
                Me.SendPropertyChanged("Snumber")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Source", DbType:="NVarChar(MAX)")> _
    Public Property Source() As String
        Get
            Return Me._Source
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Source, value) = false) Then
                Me.SendPropertyChanging()
                Me._Source = value
                Me.SendPropertyChanged("Source")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Target", DbType:="NVarChar(MAX)")> _
    Public Property Target() As String
        Get
            Return Me._Target
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Target, value) = false) Then
                Me.SendPropertyChanging()
                Me._Target = value
                Me.SendPropertyChanged("Target")
            End If
        End Set
    End Property

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<Table(Name:="dbo.TBL_Global_Parameters")> _
Public Class TBL_Global_Parameter
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _Number As Integer

    Private _Name As String

    Private _Type As System.Nullable(Of Integer)

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Number", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)> _
    Public Property Number() As Integer
        Get
            Return Me._Number
        End Get
        Set(ByVal value As Integer)
            If ((Me._Number = value) _
                        = false) Then
                Me.SendPropertyChanging()
                Me._Number = value
                Me.SendPropertyChanged("Number")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Name", DbType:="NVarChar(100)")> _
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Name, value) = false) Then
                Me.SendPropertyChanging()
                Me._Name = value
                Me.SendPropertyChanged("Name")
            End If
        End Set
    End Property

    <System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Type", DbType:="Int")> _
    Public Property Type() As System.Nullable(Of Integer)
        Get
            Return Me._Type
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Type.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._Type = value
                Me.SendPropertyChanged("Type")
            End If
        End Set
    End Property

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
