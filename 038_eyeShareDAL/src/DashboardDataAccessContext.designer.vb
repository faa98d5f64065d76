Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.Reflection


<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="eyeShare")> _
Partial Public Class DashboardDataAccessContext
	Inherits System.Data.Linq.DataContext
	
	Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New AttributeMappingSource()
	
	#Region "Extensibility Method Definitions"
	Partial Private Sub OnCreated()
	End Sub
	#End Region
	
	Public Sub New()
		MyBase.New(My.MySettings.Default.eyeShareConnectionString3, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As String)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public ReadOnly Property Accounts() As System.Data.Linq.Table(Of Account)
		Get
			Return Me.GetTable(Of Account)
		End Get
	End Property
	
	Public ReadOnly Property Rules() As System.Data.Linq.Table(Of Rule)
		Get
			Return Me.GetTable(Of Rule)
		End Get
	End Property
	
	Public ReadOnly Property Rulescs() As System.Data.Linq.Table(Of Rulesc)
		Get
			Return Me.GetTable(Of Rulesc)
		End Get
	End Property
	
	Public ReadOnly Property Modules() As System.Data.Linq.Table(Of [Module])
		Get
			Return Me.GetTable(Of [Module])
		End Get
	End Property
	
	Public ReadOnly Property Spellers() As System.Data.Linq.Table(Of Speller)
		Get
			Return Me.GetTable(Of Speller)
		End Get
	End Property
	
	Public ReadOnly Property TBL_Global_Parameters() As System.Data.Linq.Table(Of TBL_Global_Parameter)
		Get
			Return Me.GetTable(Of TBL_Global_Parameter)
		End Get
	End Property
	
	Public ReadOnly Property Classifications_types() As System.Data.Linq.Table(Of Classifications_type)
		Get
			Return Me.GetTable(Of Classifications_type)
		End Get
	End Property
	
	Public ReadOnly Property Hosts() As System.Data.Linq.Table(Of Host)
		Get
			Return Me.GetTable(Of Host)
		End Get
	End Property
	
	Public ReadOnly Property Incidents() As System.Data.Linq.Table(Of Incident)
		Get
			Return Me.GetTable(Of Incident)
		End Get
	End Property
	
	Public ReadOnly Property TBL_Commands() As System.Data.Linq.Table(Of TBL_Command)
		Get
			Return Me.GetTable(Of TBL_Command)
		End Get
	End Property
	
	Public ReadOnly Property TBL_Problems() As System.Data.Linq.Table(Of TBL_Problem)
		Get
			Return Me.GetTable(Of TBL_Problem)
		End Get
	End Property
	
	Public ReadOnly Property TBL_WebServices() As System.Data.Linq.Table(Of TBL_WebService)
		Get
			Return Me.GetTable(Of TBL_WebService)
		End Get
	End Property
	
	Public ReadOnly Property TimeFrames() As System.Data.Linq.Table(Of TimeFrame)
		Get
			Return Me.GetTable(Of TimeFrame)
		End Get
	End Property
	
	Public ReadOnly Property Templates() As System.Data.Linq.Table(Of Template)
		Get
			Return Me.GetTable(Of Template)
		End Get
	End Property
	
	Public ReadOnly Property TBL_Wavfiles() As System.Data.Linq.Table(Of TBL_Wavfile)
		Get
			Return Me.GetTable(Of TBL_Wavfile)
		End Get
	End Property
	
	Public ReadOnly Property Objects() As System.Data.Linq.Table(Of [Object])
		Get
			Return Me.GetTable(Of [Object])
		End Get
	End Property
	
	Public ReadOnly Property TBL_CompiledAssemblies() As System.Data.Linq.Table(Of TBL_CompiledAssembly)
		Get
			Return Me.GetTable(Of TBL_CompiledAssembly)
		End Get
	End Property
	
	Public ReadOnly Property TBL_Dashboard_Settings() As System.Data.Linq.Table(Of TBL_Dashboard_Setting)
		Get
			Return Me.GetTable(Of TBL_Dashboard_Setting)
		End Get
	End Property
	
	Public ReadOnly Property TBL_TableColumns() As System.Data.Linq.Table(Of TBL_TableColumn)
		Get
			Return Me.GetTable(Of TBL_TableColumn)
		End Get
	End Property
	
	Public ReadOnly Property Duties() As System.Data.Linq.Table(Of Duty)
		Get
			Return Me.GetTable(Of Duty)
		End Get
	End Property
	
	Public ReadOnly Property Duty_Users() As System.Data.Linq.Table(Of Duty_User)
		Get
			Return Me.GetTable(Of Duty_User)
		End Get
	End Property
	
	Public ReadOnly Property DutyDetails() As System.Data.Linq.Table(Of DutyDetail)
		Get
			Return Me.GetTable(Of DutyDetail)
		End Get
	End Property
	
	Public ReadOnly Property DutyTimeFrames() As System.Data.Linq.Table(Of DutyTimeFrame)
		Get
			Return Me.GetTable(Of DutyTimeFrame)
		End Get
	End Property
	
	Public ReadOnly Property Sites() As System.Data.Linq.Table(Of Site)
		Get
			Return Me.GetTable(Of Site)
		End Get
	End Property
	
	Public ReadOnly Property SitesOrders() As System.Data.Linq.Table(Of SitesOrder)
		Get
			Return Me.GetTable(Of SitesOrder)
		End Get
	End Property
	
	Public ReadOnly Property SitePrefixes() As System.Data.Linq.Table(Of SitePrefix)
		Get
			Return Me.GetTable(Of SitePrefix)
		End Get
	End Property
	
	Public ReadOnly Property Conditions() As System.Data.Linq.Table(Of Condition)
		Get
			Return Me.GetTable(Of Condition)
		End Get
	End Property
	
	Public ReadOnly Property Conditions_Arrays() As System.Data.Linq.Table(Of Conditions_Array)
		Get
			Return Me.GetTable(Of Conditions_Array)
		End Get
	End Property
	
	Public ReadOnly Property Users_Groups() As System.Data.Linq.Table(Of Users_Group)
		Get
			Return Me.GetTable(Of Users_Group)
		End Get
	End Property
	
	Public ReadOnly Property Users_Groups_Arrays() As System.Data.Linq.Table(Of Users_Groups_Array)
		Get
			Return Me.GetTable(Of Users_Groups_Array)
		End Get
	End Property
	
	Public ReadOnly Property TBL_Problems_Arrays() As System.Data.Linq.Table(Of TBL_Problems_Array)
		Get
			Return Me.GetTable(Of TBL_Problems_Array)
		End Get
	End Property
	
	Public ReadOnly Property logs() As System.Data.Linq.Table(Of log)
		Get
			Return Me.GetTable(Of log)
		End Get
	End Property
	
	Public ReadOnly Property TBL_Parameters_Sources() As System.Data.Linq.Table(Of TBL_Parameters_Source)
		Get
			Return Me.GetTable(Of TBL_Parameters_Source)
		End Get
	End Property
	
	Public ReadOnly Property TBL_ScheduleCategories_Relations() As System.Data.Linq.Table(Of TBL_ScheduleCategories_Relation)
		Get
			Return Me.GetTable(Of TBL_ScheduleCategories_Relation)
		End Get
	End Property
	
	Public ReadOnly Property TBL_RulesConditionsCategories_Relations() As System.Data.Linq.Table(Of TBL_RulesConditionsCategories_Relation)
		Get
			Return Me.GetTable(Of TBL_RulesConditionsCategories_Relation)
		End Get
	End Property
	
	Public ReadOnly Property Plans() As System.Data.Linq.Table(Of Plan)
		Get
			Return Me.GetTable(Of Plan)
		End Get
	End Property
	
	Public ReadOnly Property Solutions() As System.Data.Linq.Table(Of Solution)
		Get
			Return Me.GetTable(Of Solution)
		End Get
	End Property
	
	Public ReadOnly Property TBL_Incidents_Solutions() As System.Data.Linq.Table(Of TBL_Incidents_Solution)
		Get
			Return Me.GetTable(Of TBL_Incidents_Solution)
		End Get
	End Property
	
	Public ReadOnly Property TBL_IncidentAssigns() As System.Data.Linq.Table(Of TBL_IncidentAssign)
		Get
			Return Me.GetTable(Of TBL_IncidentAssign)
		End Get
	End Property
	
	Public ReadOnly Property TBL_EventLogs() As System.Data.Linq.Table(Of TBL_EventLog)
		Get
			Return Me.GetTable(Of TBL_EventLog)
		End Get
	End Property
	
	Public ReadOnly Property IncidentsViews() As System.Data.Linq.Table(Of IncidentsView)
		Get
			Return Me.GetTable(Of IncidentsView)
		End Get
	End Property
	
	Public ReadOnly Property LogsViews() As System.Data.Linq.Table(Of LogsView)
		Get
			Return Me.GetTable(Of LogsView)
		End Get
	End Property
	
	Public ReadOnly Property LogResultsViews() As System.Data.Linq.Table(Of LogResultsView)
		Get
			Return Me.GetTable(Of LogResultsView)
		End Get
	End Property
	
	Public ReadOnly Property SchedulerViews() As System.Data.Linq.Table(Of SchedulerView)
		Get
			Return Me.GetTable(Of SchedulerView)
		End Get
	End Property
	
	Public ReadOnly Property Parameters() As System.Data.Linq.Table(Of Parameter)
		Get
			Return Me.GetTable(Of Parameter)
		End Get
	End Property
	
	Public ReadOnly Property SchedulePlans() As System.Data.Linq.Table(Of SchedulePlan)
		Get
			Return Me.GetTable(Of SchedulePlan)
		End Get
	End Property
	
End Class
