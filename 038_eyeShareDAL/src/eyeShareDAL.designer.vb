Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping



<Table(Name:="dbo.Incidents")>  _
Public Class Incident
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _Number As Integer
	
	Private _DateOpen As Nullable(Of Date)
	
	Private _Eventnumber As String
	
	Private _Host_number As Nullable(Of Integer)
	
	Private _Class_number As Nullable(Of Integer)
	
	Private _Theevent As String
	
	Private _Severity As Nullable(Of Integer)
	
	Private _State1 As Nullable(Of Integer)
	
	Private _Status1 As Nullable(Of Integer)
	
	Private _AlertMethod As Nullable(Of Integer)
	
	Private _AlertTimes As Nullable(Of Integer)
	
	Private _AlertMinutes As Nullable(Of Integer)
	
	Private _AlertSuccess As Nullable(Of Integer)
	
	Private _AlertMax As Nullable(Of Integer)
	
	Private _AlertInitiated As Nullable(Of Integer)
	
	Private _AlertInCount As Nullable(Of Integer)
	
	Private _Last_update_date As Nullable(Of Date)
	
	Private _SolutionRequest As Nullable(Of Integer)
	
	Private _Update_Dashboard As Nullable(Of Integer)
	
	Private _AlertIfResponded As Nullable(Of Integer)
	
	Private _Alert_eventnumber As String
	
	Private _IsProblem As Nullable(Of Integer)
	
	Private _AlertAllReceptions As Nullable(Of Integer)
	
	Private _TTRAVG As Nullable(Of Integer)
	
	Private _CurrentAssignObject As Nullable(Of Integer)
	
	Private _CurrentAssignStatus As Nullable(Of Integer)
	
	Private _Object_Name As String
	
	Private _Class_Name As String
	
	Private _Object_Type As Nullable(Of Integer)
	
	Private _AlertInitiatedTime As Nullable(Of Date)
	
	Private _Last_Template As Nullable(Of Integer)
	
	Private _GroupNumber As Nullable(Of Integer)
	
	Private _ResetAfter As Nullable(Of Integer)
	
	Private _ResetAfterMinutes As Nullable(Of Integer)
	
	Private _StatusMessage As String
	
	Private _TagUsed As Nullable(Of Integer)
	
	Private _Site As Nullable(Of Integer)
	
	Private _Hash As String
	
	Private _ConditionNumber As Nullable(Of Integer)
	
	Private _CurrentHistoryID As Nullable(Of Integer)
	
	Private _SourceModule As Nullable(Of Integer)
	
	Private _ExternalID As String
	
	Private _TBL_Problems As EntitySet(Of TBL_Problem)
	
	Public Sub New()
		Me._TBL_Problems = New EntitySet(Of TBL_Problem)(AddressOf Me.attach_TBL_Problems, AddressOf Me.detach_TBL_Problems)
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Number", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateOpen", DbType:="DateTime")>  _
	Public Property DateOpen() As Nullable(Of Date)
		Get
			Return Me._DateOpen
		End Get
		Set
			If (Me._DateOpen.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._DateOpen = value
				Me.SendPropertyChanged("DateOpen")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Eventnumber", DbType:="NVarChar(30)")>  _
	Public Property Eventnumber() As String
		Get
			Return Me._Eventnumber
		End Get
		Set
			If (String.Equals(Me._Eventnumber, value) = false) Then
				Me.SendPropertyChanging
				Me._Eventnumber = value
				Me.SendPropertyChanged("Eventnumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Host_number", DbType:="Int")>  _
	Public Property Host_number() As Nullable(Of Integer)
		Get
			Return Me._Host_number
		End Get
		Set
			If (Me._Host_number.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Host_number = value
				Me.SendPropertyChanged("Host_number")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Class_number", DbType:="Int")>  _
	Public Property Class_number() As Nullable(Of Integer)
		Get
			Return Me._Class_number
		End Get
		Set
			If (Me._Class_number.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Class_number = value
				Me.SendPropertyChanged("Class_number")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Theevent", DbType:="NVarChar(MAX)")>  _
	Public Property Theevent() As String
		Get
			Return Me._Theevent
		End Get
		Set
			If (String.Equals(Me._Theevent, value) = false) Then
				Me.SendPropertyChanging
				Me._Theevent = value
				Me.SendPropertyChanged("Theevent")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Severity", DbType:="Int")>  _
	Public Property Severity() As Nullable(Of Integer)
		Get
			Return Me._Severity
		End Get
		Set
			If (Me._Severity.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Severity = value
				Me.SendPropertyChanged("Severity")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_State1", DbType:="Int")>  _
	Public Property State1() As Nullable(Of Integer)
		Get
			Return Me._State1
		End Get
		Set
			If (Me._State1.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._State1 = value
				Me.SendPropertyChanged("State1")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Status1", DbType:="Int")>  _
	Public Property Status1() As Nullable(Of Integer)
		Get
			Return Me._Status1
		End Get
		Set
			If (Me._Status1.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Status1 = value
				Me.SendPropertyChanged("Status1")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertMethod", DbType:="Int")>  _
	Public Property AlertMethod() As Nullable(Of Integer)
		Get
			Return Me._AlertMethod
		End Get
		Set
			If (Me._AlertMethod.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertMethod = value
				Me.SendPropertyChanged("AlertMethod")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertTimes", DbType:="Int")>  _
	Public Property AlertTimes() As Nullable(Of Integer)
		Get
			Return Me._AlertTimes
		End Get
		Set
			If (Me._AlertTimes.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertTimes = value
				Me.SendPropertyChanged("AlertTimes")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertMinutes", DbType:="Int")>  _
	Public Property AlertMinutes() As Nullable(Of Integer)
		Get
			Return Me._AlertMinutes
		End Get
		Set
			If (Me._AlertMinutes.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertMinutes = value
				Me.SendPropertyChanged("AlertMinutes")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertSuccess", DbType:="Int")>  _
	Public Property AlertSuccess() As Nullable(Of Integer)
		Get
			Return Me._AlertSuccess
		End Get
		Set
			If (Me._AlertSuccess.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertSuccess = value
				Me.SendPropertyChanged("AlertSuccess")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertMax", DbType:="Int")>  _
	Public Property AlertMax() As Nullable(Of Integer)
		Get
			Return Me._AlertMax
		End Get
		Set
			If (Me._AlertMax.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertMax = value
				Me.SendPropertyChanged("AlertMax")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertInitiated", DbType:="Int")>  _
	Public Property AlertInitiated() As Nullable(Of Integer)
		Get
			Return Me._AlertInitiated
		End Get
		Set
			If (Me._AlertInitiated.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertInitiated = value
				Me.SendPropertyChanged("AlertInitiated")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertInCount", DbType:="Int")>  _
	Public Property AlertInCount() As Nullable(Of Integer)
		Get
			Return Me._AlertInCount
		End Get
		Set
			If (Me._AlertInCount.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertInCount = value
				Me.SendPropertyChanged("AlertInCount")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Last_update_date", DbType:="DateTime")>  _
	Public Property Last_update_date() As Nullable(Of Date)
		Get
			Return Me._Last_update_date
		End Get
		Set
			If (Me._Last_update_date.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Last_update_date = value
				Me.SendPropertyChanged("Last_update_date")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SolutionRequest", DbType:="Int")>  _
	Public Property SolutionRequest() As Nullable(Of Integer)
		Get
			Return Me._SolutionRequest
		End Get
		Set
			If (Me._SolutionRequest.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._SolutionRequest = value
				Me.SendPropertyChanged("SolutionRequest")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Update_Dashboard", DbType:="Int")>  _
	Public Property Update_Dashboard() As Nullable(Of Integer)
		Get
			Return Me._Update_Dashboard
		End Get
		Set
			If (Me._Update_Dashboard.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Update_Dashboard = value
				Me.SendPropertyChanged("Update_Dashboard")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertIfResponded", DbType:="Int")>  _
	Public Property AlertIfResponded() As Nullable(Of Integer)
		Get
			Return Me._AlertIfResponded
		End Get
		Set
			If (Me._AlertIfResponded.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertIfResponded = value
				Me.SendPropertyChanged("AlertIfResponded")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Alert_eventnumber", DbType:="NVarChar(30)")>  _
	Public Property Alert_eventnumber() As String
		Get
			Return Me._Alert_eventnumber
		End Get
		Set
			If (String.Equals(Me._Alert_eventnumber, value) = false) Then
				Me.SendPropertyChanging
				Me._Alert_eventnumber = value
				Me.SendPropertyChanged("Alert_eventnumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_IsProblem", DbType:="Int")>  _
	Public Property IsProblem() As Nullable(Of Integer)
		Get
			Return Me._IsProblem
		End Get
		Set
			If (Me._IsProblem.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._IsProblem = value
				Me.SendPropertyChanged("IsProblem")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertAllReceptions", DbType:="Int")>  _
	Public Property AlertAllReceptions() As Nullable(Of Integer)
		Get
			Return Me._AlertAllReceptions
		End Get
		Set
			If (Me._AlertAllReceptions.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertAllReceptions = value
				Me.SendPropertyChanged("AlertAllReceptions")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TTRAVG", DbType:="Int")>  _
	Public Property TTRAVG() As Nullable(Of Integer)
		Get
			Return Me._TTRAVG
		End Get
		Set
			If (Me._TTRAVG.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._TTRAVG = value
				Me.SendPropertyChanged("TTRAVG")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CurrentAssignObject", DbType:="Int")>  _
	Public Property CurrentAssignObject() As Nullable(Of Integer)
		Get
			Return Me._CurrentAssignObject
		End Get
		Set
			If (Me._CurrentAssignObject.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._CurrentAssignObject = value
				Me.SendPropertyChanged("CurrentAssignObject")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CurrentAssignStatus", DbType:="Int")>  _
	Public Property CurrentAssignStatus() As Nullable(Of Integer)
		Get
			Return Me._CurrentAssignStatus
		End Get
		Set
			If (Me._CurrentAssignStatus.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._CurrentAssignStatus = value
				Me.SendPropertyChanged("CurrentAssignStatus")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Class_Name", DbType:="NVarChar(MAX)")>  _
	Public Property Class_Name() As String
		Get
			Return Me._Class_Name
		End Get
		Set
			If (String.Equals(Me._Class_Name, value) = false) Then
				Me.SendPropertyChanging
				Me._Class_Name = value
				Me.SendPropertyChanged("Class_Name")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Object_Type", DbType:="Int")>  _
	Public Property Object_Type() As Nullable(Of Integer)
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlertInitiatedTime", DbType:="DateTime")>  _
	Public Property AlertInitiatedTime() As Nullable(Of Date)
		Get
			Return Me._AlertInitiatedTime
		End Get
		Set
			If (Me._AlertInitiatedTime.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlertInitiatedTime = value
				Me.SendPropertyChanged("AlertInitiatedTime")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Last_Template", DbType:="Int")>  _
	Public Property Last_Template() As Nullable(Of Integer)
		Get
			Return Me._Last_Template
		End Get
		Set
			If (Me._Last_Template.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Last_Template = value
				Me.SendPropertyChanged("Last_Template")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_GroupNumber", DbType:="Int")>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ResetAfter", DbType:="Int")>  _
	Public Property ResetAfter() As Nullable(Of Integer)
		Get
			Return Me._ResetAfter
		End Get
		Set
			If (Me._ResetAfter.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._ResetAfter = value
				Me.SendPropertyChanged("ResetAfter")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ResetAfterMinutes", DbType:="Int")>  _
	Public Property ResetAfterMinutes() As Nullable(Of Integer)
		Get
			Return Me._ResetAfterMinutes
		End Get
		Set
			If (Me._ResetAfterMinutes.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._ResetAfterMinutes = value
				Me.SendPropertyChanged("ResetAfterMinutes")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_StatusMessage", DbType:="NVarChar(MAX)")>  _
	Public Property StatusMessage() As String
		Get
			Return Me._StatusMessage
		End Get
		Set
			If (String.Equals(Me._StatusMessage, value) = false) Then
				Me.SendPropertyChanging
				Me._StatusMessage = value
				Me.SendPropertyChanged("StatusMessage")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TagUsed", DbType:="Int")>  _
	Public Property TagUsed() As Nullable(Of Integer)
		Get
			Return Me._TagUsed
		End Get
		Set
			If (Me._TagUsed.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._TagUsed = value
				Me.SendPropertyChanged("TagUsed")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Site", DbType:="Int")>  _
	Public Property Site() As Nullable(Of Integer)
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Hash", DbType:="NVarChar(MAX)")>  _
	Public Property Hash() As String
		Get
			Return Me._Hash
		End Get
		Set
			If (String.Equals(Me._Hash, value) = false) Then
				Me.SendPropertyChanging
				Me._Hash = value
				Me.SendPropertyChanged("Hash")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ConditionNumber", DbType:="Int")>  _
	Public Property ConditionNumber() As Nullable(Of Integer)
		Get
			Return Me._ConditionNumber
		End Get
		Set
			If (Me._ConditionNumber.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._ConditionNumber = value
				Me.SendPropertyChanged("ConditionNumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CurrentHistoryID", DbType:="Int")>  _
	Public Property CurrentHistoryID() As Nullable(Of Integer)
		Get
			Return Me._CurrentHistoryID
		End Get
		Set
			If (Me._CurrentHistoryID.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._CurrentHistoryID = value
				Me.SendPropertyChanged("CurrentHistoryID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SourceModule", DbType:="Int")>  _
	Public Property SourceModule() As Nullable(Of Integer)
		Get
			Return Me._SourceModule
		End Get
		Set
			If (Me._SourceModule.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._SourceModule = value
				Me.SendPropertyChanged("SourceModule")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ExternalID", DbType:="NVarChar(100)")>  _
	Public Property ExternalID() As String
		Get
			Return Me._ExternalID
		End Get
		Set
			If (String.Equals(Me._ExternalID, value) = false) Then
				Me.SendPropertyChanging
				Me._ExternalID = value
				Me.SendPropertyChanged("ExternalID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Incident_TBL_Problem", Storage:="_TBL_Problems", ThisKey:="Number", OtherKey:="IncidentNumber")>  _
	Public Property TBL_Problems() As EntitySet(Of TBL_Problem)
		Get
			Return Me._TBL_Problems
		End Get
		Set
			Me._TBL_Problems.Assign(value)
		End Set
	End Property
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If ((Me.PropertyChangedEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	Private Sub attach_TBL_Problems(ByVal entity As TBL_Problem)
		Me.SendPropertyChanging
		entity.Incident = Me
	End Sub
	
	Private Sub detach_TBL_Problems(ByVal entity As TBL_Problem)
		Me.SendPropertyChanging
		entity.Incident = Nothing
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TBL_Commands")>  _
Public Class TBL_Command
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _Number As Integer
	
	Private _Name As String
	
	Private _Description As String
	
	Private _Commandrun As String
	
	Private _CommandParameters As String
	
	Private _Administrator As String
	
	Private _Password As String
	
	Private _DeviceNumber As Nullable(Of Integer)
	
	Private _OutputMode As Nullable(Of Integer)
	
	Private _UNC As Nullable(Of Integer)
	
	Private _CMD As Nullable(Of Integer)
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Number", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Name", DbType:="NVarChar(MAX)")>  _
	Public Property Name() As String
		Get
			Return Me._Name
		End Get
		Set
			If (String.Equals(Me._Name, value) = false) Then
				Me.SendPropertyChanging
				Me._Name = value
				Me.SendPropertyChanged("Name")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Description", DbType:="NVarChar(MAX)")>  _
	Public Property Description() As String
		Get
			Return Me._Description
		End Get
		Set
			If (String.Equals(Me._Description, value) = false) Then
				Me.SendPropertyChanging
				Me._Description = value
				Me.SendPropertyChanged("Description")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Commandrun", DbType:="NVarChar(MAX)")>  _
	Public Property Commandrun() As String
		Get
			Return Me._Commandrun
		End Get
		Set
			If (String.Equals(Me._Commandrun, value) = false) Then
				Me.SendPropertyChanging
				Me._Commandrun = value
				Me.SendPropertyChanged("Commandrun")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CommandParameters", DbType:="NVarChar(MAX)")>  _
	Public Property CommandParameters() As String
		Get
			Return Me._CommandParameters
		End Get
		Set
			If (String.Equals(Me._CommandParameters, value) = false) Then
				Me.SendPropertyChanging
				Me._CommandParameters = value
				Me.SendPropertyChanged("CommandParameters")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Administrator", DbType:="NVarChar(MAX)")>  _
	Public Property Administrator() As String
		Get
			Return Me._Administrator
		End Get
		Set
			If (String.Equals(Me._Administrator, value) = false) Then
				Me.SendPropertyChanging
				Me._Administrator = value
				Me.SendPropertyChanged("Administrator")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Password", DbType:="NVarChar(MAX)")>  _
	Public Property Password() As String
		Get
			Return Me._Password
		End Get
		Set
			If (String.Equals(Me._Password, value) = false) Then
				Me.SendPropertyChanging
				Me._Password = value
				Me.SendPropertyChanged("Password")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DeviceNumber", DbType:="Int")>  _
	Public Property DeviceNumber() As Nullable(Of Integer)
		Get
			Return Me._DeviceNumber
		End Get
		Set
			If (Me._DeviceNumber.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._DeviceNumber = value
				Me.SendPropertyChanged("DeviceNumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OutputMode", DbType:="Int")>  _
	Public Property OutputMode() As Nullable(Of Integer)
		Get
			Return Me._OutputMode
		End Get
		Set
			If (Me._OutputMode.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._OutputMode = value
				Me.SendPropertyChanged("OutputMode")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UNC", DbType:="Int")>  _
	Public Property UNC() As Nullable(Of Integer)
		Get
			Return Me._UNC
		End Get
		Set
			If (Me._UNC.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._UNC = value
				Me.SendPropertyChanged("UNC")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMD", DbType:="Int")>  _
	Public Property CMD() As Nullable(Of Integer)
		Get
			Return Me._CMD
		End Get
		Set
			If (Me._CMD.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._CMD = value
				Me.SendPropertyChanged("CMD")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If ((Me.PropertyChangedEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
