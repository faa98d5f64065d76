Option Strict On
Option Explicit On



<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TBL_RulesConditionsCategories_Relation")>  _
Partial Public Class TBL_RulesConditionsCategories_Relation
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _RuleConditionNumber As Integer
	
	Private _CategoryID As Integer
	
	Private _Rulesc As System.Data.Linq.EntityRef(Of Rulesc)
	
	#Region "Extensibility Method Definitions"
	Partial Private Sub OnLoaded()
	End Sub
	Partial Private Sub OnValidate(ByVal action As System.Data.Linq.ChangeAction)
	End Sub
	Partial Private Sub OnCreated()
	End Sub
	#End Region
	
	Public Sub New()
		MyBase.New
		Me._Rulesc = New System.Data.Linq.EntityRef(Of Rulesc)()
		OnCreated
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RuleConditionNumber", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
	Public Property RuleConditionNumber() As Integer
		Get
			Return Me._RuleConditionNumber
		End Get
		Set
			If ((Me._RuleConditionNumber = value)  _
						= false) Then
				If Me._Rulesc.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._RuleConditionNumber = value
				Me.SendPropertyChanged("RuleConditionNumber")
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
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Rulesc_TBL_RulesConditionsCategories_Relation", Storage:="_Rulesc", ThisKey:="RuleConditionNumber", OtherKey:="Rcnumber", IsForeignKey:=true, DeleteRule:="CASCADE", DeleteOnNull:=true)>  _
	Friend Property Rulesc() As Rulesc
		Get
			Return Me._Rulesc.Entity
		End Get
		Set
			Dim previousValue As Rulesc = Me._Rulesc.Entity
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._Rulesc.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
							= false) Then
					Me._Rulesc.Entity = Nothing
					previousValue.TBL_RulesConditionsCategories_Relations.Remove(Me)
				End If
				Me._Rulesc.Entity = value
				If ((value Is Nothing)  _
							= false) Then
					value.TBL_RulesConditionsCategories_Relations.Add(Me)
					Me._RuleConditionNumber = value.Rcnumber
				Else
					Me._RuleConditionNumber = CType(Nothing,Integer)
				End If
				Me.SendPropertyChanged("Rulesc")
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
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Plans")>  _
Partial Public Class Plan
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _Pnumber As Integer
	
	Private _Name As String
	
	Private _Description As String
	
	Private _Xoml As String
	
	Private _XomlStatus As System.Nullable(Of Integer)
	
	Private _Details As String
	
	Private _DateCreated As System.Nullable(Of Date)
	
	Private _DateModified As System.Nullable(Of Date)
	
	Private _DateCreatedUser As System.Nullable(Of Integer)
	
	Private _DateModifiedUser As System.Nullable(Of Integer)
	
	Private _DateLic As String
	
	Private _WorkflowType As System.Nullable(Of Integer)
	
	Private _WorkflowFolderID As System.Nullable(Of Integer)
	
	#Region "Extensibility Method Definitions"
	Partial Private Sub OnLoaded()
	End Sub
	Partial Private Sub OnValidate(ByVal action As System.Data.Linq.ChangeAction)
	End Sub
	Partial Private Sub OnCreated()
	End Sub
	#End Region
	
	Public Sub New()
		MyBase.New
		OnCreated
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Pnumber", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property Pnumber() As Integer
		Get
			Return Me._Pnumber
		End Get
		Set
			If ((Me._Pnumber = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Pnumber = value
				Me.SendPropertyChanged("Pnumber")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Xoml", DbType:="NVarChar(MAX)")>  _
	Public Property Xoml() As String
		Get
			Return Me._Xoml
		End Get
		Set
			If (String.Equals(Me._Xoml, value) = false) Then
				Me.SendPropertyChanging
				Me._Xoml = value
				Me.SendPropertyChanged("Xoml")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_XomlStatus", DbType:="Int")>  _
	Public Property XomlStatus() As System.Nullable(Of Integer)
		Get
			Return Me._XomlStatus
		End Get
		Set
			If (Me._XomlStatus.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._XomlStatus = value
				Me.SendPropertyChanged("XomlStatus")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Details", DbType:="NVarChar(MAX)")>  _
	Public Property Details() As String
		Get
			Return Me._Details
		End Get
		Set
			If (String.Equals(Me._Details, value) = false) Then
				Me.SendPropertyChanging
				Me._Details = value
				Me.SendPropertyChanged("Details")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateCreated", DbType:="DateTime")>  _
	Public Property DateCreated() As System.Nullable(Of Date)
		Get
			Return Me._DateCreated
		End Get
		Set
			If (Me._DateCreated.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._DateCreated = value
				Me.SendPropertyChanged("DateCreated")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateModified", DbType:="DateTime")>  _
	Public Property DateModified() As System.Nullable(Of Date)
		Get
			Return Me._DateModified
		End Get
		Set
			If (Me._DateModified.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._DateModified = value
				Me.SendPropertyChanged("DateModified")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateCreatedUser", DbType:="Int")>  _
	Public Property DateCreatedUser() As System.Nullable(Of Integer)
		Get
			Return Me._DateCreatedUser
		End Get
		Set
			If (Me._DateCreatedUser.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._DateCreatedUser = value
				Me.SendPropertyChanged("DateCreatedUser")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateModifiedUser", DbType:="Int")>  _
	Public Property DateModifiedUser() As System.Nullable(Of Integer)
		Get
			Return Me._DateModifiedUser
		End Get
		Set
			If (Me._DateModifiedUser.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._DateModifiedUser = value
				Me.SendPropertyChanged("DateModifiedUser")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateLic", DbType:="NVarChar(MAX)")>  _
	Public Property DateLic() As String
		Get
			Return Me._DateLic
		End Get
		Set
			If (String.Equals(Me._DateLic, value) = false) Then
				Me.SendPropertyChanging
				Me._DateLic = value
				Me.SendPropertyChanged("DateLic")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkflowType", DbType:="Int")>  _
	Public Property WorkflowType() As System.Nullable(Of Integer)
		Get
			Return Me._WorkflowType
		End Get
		Set
			If (Me._WorkflowType.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._WorkflowType = value
				Me.SendPropertyChanged("WorkflowType")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkflowFolderID", DbType:="Int")>  _
	Public Property WorkflowFolderID() As System.Nullable(Of Integer)
		Get
			Return Me._WorkflowFolderID
		End Get
		Set
			If (Me._WorkflowFolderID.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._WorkflowFolderID = value
				Me.SendPropertyChanged("WorkflowFolderID")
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
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Solutions")>  _
Partial Public Class Solution
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _Snumber As Integer
	
	Private _Sname As String
	
	Private _Date_Open As System.Nullable(Of Date)
	
	Private _Date_Modify As System.Nullable(Of Date)
	
	Private _Unumber_Author As System.Nullable(Of Integer)
	
	Private _Unumber_Modify As System.Nullable(Of Integer)
	
	Private _Shortdesc As String
	
	Private _Longdesc As String
	
	Private _State As System.Nullable(Of Integer)
	
	Private _TBL_Incidents_Solutions As System.Data.Linq.EntitySet(Of TBL_Incidents_Solution)
	
	#Region "Extensibility Method Definitions"
	Partial Private Sub OnLoaded()
	End Sub
	Partial Private Sub OnValidate(ByVal action As System.Data.Linq.ChangeAction)
	End Sub
	Partial Private Sub OnCreated()
	End Sub
	#End Region
	
	Public Sub New()
		MyBase.New
		Me._TBL_Incidents_Solutions = New System.Data.Linq.EntitySet(Of TBL_Incidents_Solution)(AddressOf Me.attach_TBL_Incidents_Solutions, AddressOf Me.detach_TBL_Incidents_Solutions)
		OnCreated
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Snumber", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property Snumber() As Integer
		Get
			Return Me._Snumber
		End Get
		Set
			If ((Me._Snumber = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Snumber = value
				Me.SendPropertyChanged("Snumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Sname", DbType:="NVarChar(MAX)")>  _
	Public Property Sname() As String
		Get
			Return Me._Sname
		End Get
		Set
			If (String.Equals(Me._Sname, value) = false) Then
				Me.SendPropertyChanging
				Me._Sname = value
				Me.SendPropertyChanged("Sname")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Date_Open", DbType:="DateTime")>  _
	Public Property Date_Open() As System.Nullable(Of Date)
		Get
			Return Me._Date_Open
		End Get
		Set
			If (Me._Date_Open.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Date_Open = value
				Me.SendPropertyChanged("Date_Open")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Date_Modify", DbType:="DateTime")>  _
	Public Property Date_Modify() As System.Nullable(Of Date)
		Get
			Return Me._Date_Modify
		End Get
		Set
			If (Me._Date_Modify.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Date_Modify = value
				Me.SendPropertyChanged("Date_Modify")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Unumber_Author", DbType:="Int")>  _
	Public Property Unumber_Author() As System.Nullable(Of Integer)
		Get
			Return Me._Unumber_Author
		End Get
		Set
			If (Me._Unumber_Author.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Unumber_Author = value
				Me.SendPropertyChanged("Unumber_Author")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Unumber_Modify", DbType:="Int")>  _
	Public Property Unumber_Modify() As System.Nullable(Of Integer)
		Get
			Return Me._Unumber_Modify
		End Get
		Set
			If (Me._Unumber_Modify.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Unumber_Modify = value
				Me.SendPropertyChanged("Unumber_Modify")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Shortdesc", DbType:="NVarChar(MAX)")>  _
	Public Property Shortdesc() As String
		Get
			Return Me._Shortdesc
		End Get
		Set
			If (String.Equals(Me._Shortdesc, value) = false) Then
				Me.SendPropertyChanging
				Me._Shortdesc = value
				Me.SendPropertyChanged("Shortdesc")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Longdesc", DbType:="NVarChar(MAX)")>  _
	Public Property Longdesc() As String
		Get
			Return Me._Longdesc
		End Get
		Set
			If (String.Equals(Me._Longdesc, value) = false) Then
				Me.SendPropertyChanging
				Me._Longdesc = value
				Me.SendPropertyChanged("Longdesc")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_State", DbType:="Int")>  _
	Public Property State() As System.Nullable(Of Integer)
		Get
			Return Me._State
		End Get
		Set
			If (Me._State.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._State = value
				Me.SendPropertyChanged("State")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Solution_TBL_Incidents_Solution", Storage:="_TBL_Incidents_Solutions", ThisKey:="Snumber", OtherKey:="SolutionNumber")>  _
	Public Property TBL_Incidents_Solutions() As System.Data.Linq.EntitySet(Of TBL_Incidents_Solution)
		Get
			Return Me._TBL_Incidents_Solutions
		End Get
		Set
			Me._TBL_Incidents_Solutions.Assign(value)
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
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	Private Sub attach_TBL_Incidents_Solutions(ByVal entity As TBL_Incidents_Solution)
		Me.SendPropertyChanging
		entity.Solution = Me
	End Sub
	
	Private Sub detach_TBL_Incidents_Solutions(ByVal entity As TBL_Incidents_Solution)
		Me.SendPropertyChanging
		entity.Solution = Nothing
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TBL_Incidents_Solutions")>  _
Partial Public Class TBL_Incidents_Solution
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _Number As Integer
	
	Private _SolutionNumber As System.Nullable(Of Integer)
	
	Private _Type As System.Nullable(Of Integer)
	
	Private _ObjectNumber As System.Nullable(Of Integer)
	
	Private _Rank As System.Nullable(Of Integer)
	
	Private _Solution As System.Data.Linq.EntityRef(Of Solution)
	
	#Region "Extensibility Method Definitions"
	Partial Private Sub OnLoaded()
	End Sub
	Partial Private Sub OnValidate(ByVal action As System.Data.Linq.ChangeAction)
	End Sub
	Partial Private Sub OnCreated()
	End Sub
	#End Region
	
	Public Sub New()
		MyBase.New
		Me._Solution = New System.Data.Linq.EntityRef(Of Solution)()
		OnCreated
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SolutionNumber", DbType:="Int")>  _
	Public Property SolutionNumber() As System.Nullable(Of Integer)
		Get
			Return Me._SolutionNumber
		End Get
		Set
			If (Me._SolutionNumber.Equals(value) = false) Then
				If Me._Solution.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._SolutionNumber = value
				Me.SendPropertyChanged("SolutionNumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Type", DbType:="Int")>  _
	Public Property Type() As System.Nullable(Of Integer)
		Get
			Return Me._Type
		End Get
		Set
			If (Me._Type.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Type = value
				Me.SendPropertyChanged("Type")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ObjectNumber", DbType:="Int")>  _
	Public Property ObjectNumber() As System.Nullable(Of Integer)
		Get
			Return Me._ObjectNumber
		End Get
		Set
			If (Me._ObjectNumber.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._ObjectNumber = value
				Me.SendPropertyChanged("ObjectNumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Rank", DbType:="Int")>  _
	Public Property Rank() As System.Nullable(Of Integer)
		Get
			Return Me._Rank
		End Get
		Set
			If (Me._Rank.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Rank = value
				Me.SendPropertyChanged("Rank")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Solution_TBL_Incidents_Solution", Storage:="_Solution", ThisKey:="SolutionNumber", OtherKey:="Snumber", IsForeignKey:=true, DeleteRule:="CASCADE")>  _
	Friend Property Solution() As Solution
		Get
			Return Me._Solution.Entity
		End Get
		Set
			Dim previousValue As Solution = Me._Solution.Entity
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._Solution.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
							= false) Then
					Me._Solution.Entity = Nothing
					previousValue.TBL_Incidents_Solutions.Remove(Me)
				End If
				Me._Solution.Entity = value
				If ((value Is Nothing)  _
							= false) Then
					value.TBL_Incidents_Solutions.Add(Me)
					Me._SolutionNumber = value.Snumber
				Else
					Me._SolutionNumber = CType(Nothing, System.Nullable(Of Integer))
				End If
				Me.SendPropertyChanged("Solution")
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
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
