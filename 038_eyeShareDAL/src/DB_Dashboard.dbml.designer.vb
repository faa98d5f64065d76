Option Strict On
Option Explicit On

Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.ComponentModel


<Table(Name:="dbo.TBL_Dashboard_Settings")>  _
Public Class TBL_Dashboard_Setting
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private _number As Integer
	
	Private _UserNumber As System.Nullable(Of Integer)
	
	Private _Name As String
	
	Private _Value As String
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_number", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UserNumber", DbType:="Int")>  _
	Public Property UserNumber() As System.Nullable(Of Integer)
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Value", DbType:="NVarChar(MAX)")>  _
	Public Property Value() As String
		Get
			Return Me._Value
		End Get
		Set
			If (String.Equals(Me._Value, value) = false) Then
				Me.SendPropertyChanging
				Me._Value = value
				Me.SendPropertyChanged("Value")
			End If
		End Set
	End Property
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

<Table(Name:="dbo.TBL_TableColumns")>  _
Public Class TBL_TableColumn
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private _Number As Integer
	
	Private _UserNumber As System.Nullable(Of Integer)
	
	Private _DisplayName As String
	
	Private _Position As System.Nullable(Of Integer)
	
	Private _Size As System.Nullable(Of Integer)
	
	Private _Filter As System.Nullable(Of Integer)
	
	Private _Hidden As System.Nullable(Of Integer)
	
	Private _DBField As String
	
	Private _Sort As System.Nullable(Of Integer)
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UserNumber", DbType:="Int")>  _
	Public Property UserNumber() As System.Nullable(Of Integer)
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DisplayName", DbType:="NVarChar(MAX)")>  _
	Public Property DisplayName() As String
		Get
			Return Me._DisplayName
		End Get
		Set
			If (String.Equals(Me._DisplayName, value) = false) Then
				Me.SendPropertyChanging
				Me._DisplayName = value
				Me.SendPropertyChanged("DisplayName")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Position", DbType:="Int")>  _
	Public Property Position() As System.Nullable(Of Integer)
		Get
			Return Me._Position
		End Get
		Set
			If (Me._Position.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Position = value
				Me.SendPropertyChanged("Position")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Size", DbType:="Int")>  _
	Public Property Size() As System.Nullable(Of Integer)
		Get
			Return Me._Size
		End Get
		Set
			If (Me._Size.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Size = value
				Me.SendPropertyChanged("Size")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Filter", DbType:="Int")>  _
	Public Property Filter() As System.Nullable(Of Integer)
		Get
			Return Me._Filter
		End Get
		Set
			If (Me._Filter.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Filter = value
				Me.SendPropertyChanged("Filter")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Hidden", DbType:="Int")>  _
	Public Property Hidden() As System.Nullable(Of Integer)
		Get
			Return Me._Hidden
		End Get
		Set
			If (Me._Hidden.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Hidden = value
				Me.SendPropertyChanged("Hidden")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DBField", DbType:="NVarChar(MAX)")>  _
	Public Property DBField() As String
		Get
			Return Me._DBField
		End Get
		Set
			If (String.Equals(Me._DBField, value) = false) Then
				Me.SendPropertyChanging
				Me._DBField = value
				Me.SendPropertyChanged("DBField")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Sort", DbType:="Int")>  _
	Public Property Sort() As System.Nullable(Of Integer)
		Get
			Return Me._Sort
		End Get
		Set
			If (Me._Sort.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Sort = value
				Me.SendPropertyChanged("Sort")
			End If
		End Set
	End Property
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

<Table(Name:="dbo.Duty")>  _
Public Class Duty
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private _Dnumber As Integer
	
	Private _Dname As String
	
	Private _Ddescp As String
	
	Private _Site As System.Nullable(Of Integer)
	
	Private _DutyTimeFramesNumber As System.Nullable(Of Integer)
	
	Private _FollowTheSun As System.Nullable(Of Integer)
	
	Private _DefaultUserType As System.Nullable(Of Integer)
	
	Private _ObjectNumber As System.Nullable(Of Integer)
	
	Private _UseWhenShiftMissing As System.Nullable(Of Integer)
	
	Private _AlwaysUseThisContact As System.Nullable(Of Integer)
	
	Private _Duty_Users As EntitySet(Of Duty_User)
	
	Private _DutyDetails As EntitySet(Of DutyDetail)
	
	Private _DutyTimeFrames As EntitySet(Of DutyTimeFrame)
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Public Sub New()
		MyBase.New
		Me._Duty_Users = New EntitySet(Of Duty_User)(AddressOf Me.attach_Duty_Users, AddressOf Me.detach_Duty_Users)
		Me._DutyDetails = New EntitySet(Of DutyDetail)(AddressOf Me.attach_DutyDetails, AddressOf Me.detach_DutyDetails)
		Me._DutyTimeFrames = New EntitySet(Of DutyTimeFrame)(AddressOf Me.attach_DutyTimeFrames, AddressOf Me.detach_DutyTimeFrames)
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Dnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property Dnumber() As Integer
		Get
			Return Me._Dnumber
		End Get
		Set
			If ((Me._Dnumber = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Dnumber = value
				Me.SendPropertyChanged("Dnumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Dname", DbType:="NVarChar(MAX)")>  _
	Public Property Dname() As String
		Get
			Return Me._Dname
		End Get
		Set
			If (String.Equals(Me._Dname, value) = false) Then
				Me.SendPropertyChanging
				Me._Dname = value
				Me.SendPropertyChanged("Dname")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Ddescp", DbType:="NVarChar(MAX)")>  _
	Public Property Ddescp() As String
		Get
			Return Me._Ddescp
		End Get
		Set
			If (String.Equals(Me._Ddescp, value) = false) Then
				Me.SendPropertyChanging
				Me._Ddescp = value
				Me.SendPropertyChanged("Ddescp")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DutyTimeFramesNumber", DbType:="Int")>  _
	Public Property DutyTimeFramesNumber() As System.Nullable(Of Integer)
		Get
			Return Me._DutyTimeFramesNumber
		End Get
		Set
			If (Me._DutyTimeFramesNumber.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._DutyTimeFramesNumber = value
				Me.SendPropertyChanged("DutyTimeFramesNumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FollowTheSun", DbType:="Int")>  _
	Public Property FollowTheSun() As System.Nullable(Of Integer)
		Get
			Return Me._FollowTheSun
		End Get
		Set
			If (Me._FollowTheSun.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._FollowTheSun = value
				Me.SendPropertyChanged("FollowTheSun")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DefaultUserType", DbType:="Int")>  _
	Public Property DefaultUserType() As System.Nullable(Of Integer)
		Get
			Return Me._DefaultUserType
		End Get
		Set
			If (Me._DefaultUserType.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._DefaultUserType = value
				Me.SendPropertyChanged("DefaultUserType")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UseWhenShiftMissing", DbType:="Int")>  _
	Public Property UseWhenShiftMissing() As System.Nullable(Of Integer)
		Get
			Return Me._UseWhenShiftMissing
		End Get
		Set
			If (Me._UseWhenShiftMissing.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._UseWhenShiftMissing = value
				Me.SendPropertyChanged("UseWhenShiftMissing")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AlwaysUseThisContact", DbType:="Int")>  _
	Public Property AlwaysUseThisContact() As System.Nullable(Of Integer)
		Get
			Return Me._AlwaysUseThisContact
		End Get
		Set
			If (Me._AlwaysUseThisContact.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._AlwaysUseThisContact = value
				Me.SendPropertyChanged("AlwaysUseThisContact")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Duty_Duty_User", Storage:="_Duty_Users", ThisKey:="Dnumber", OtherKey:="DutyId")>  _
	Public Property Duty_Users() As EntitySet(Of Duty_User)
		Get
			Return Me._Duty_Users
		End Get
		Set
			Me._Duty_Users.Assign(value)
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Duty_DutyDetail", Storage:="_DutyDetails", ThisKey:="Dnumber", OtherKey:="DutyId")>  _
	Public Property DutyDetails() As EntitySet(Of DutyDetail)
		Get
			Return Me._DutyDetails
		End Get
		Set
			Me._DutyDetails.Assign(value)
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Duty_DutyTimeFrame", Storage:="_DutyTimeFrames", ThisKey:="Dnumber", OtherKey:="DutyId")>  _
	Public Property DutyTimeFrames() As EntitySet(Of DutyTimeFrame)
		Get
			Return Me._DutyTimeFrames
		End Get
		Set
			Me._DutyTimeFrames.Assign(value)
		End Set
	End Property
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	Private Sub attach_Duty_Users(ByVal entity As Duty_User)
		Me.SendPropertyChanging
		entity.Duty = Me
	End Sub
	
	Private Sub detach_Duty_Users(ByVal entity As Duty_User)
		Me.SendPropertyChanging
		entity.Duty = Nothing
	End Sub
	
	Private Sub attach_DutyDetails(ByVal entity As DutyDetail)
		Me.SendPropertyChanging
		entity.Duty = Me
	End Sub
	
	Private Sub detach_DutyDetails(ByVal entity As DutyDetail)
		Me.SendPropertyChanging
		entity.Duty = Nothing
	End Sub
	
	Private Sub attach_DutyTimeFrames(ByVal entity As DutyTimeFrame)
		Me.SendPropertyChanging
		entity.Duty = Me
	End Sub
	
	Private Sub detach_DutyTimeFrames(ByVal entity As DutyTimeFrame)
		Me.SendPropertyChanging
		entity.Duty = Nothing
	End Sub
End Class

<Table(Name:="dbo.Duty_Users")>  _
Public Class Duty_User
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private _ID As Integer
	
	Private _DutyId As System.Nullable(Of Integer)
	
	Private _UserId As System.Nullable(Of Integer)
	
	Private _PermissionId As System.Nullable(Of Integer)
	
	Private _Deleted As Integer
	
	Private _Account As EntityRef(Of Account)
	
	Private _Duty As EntityRef(Of Duty)
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Public Sub New()
		MyBase.New
		Me._Account = New EntityRef(Of Account)
		Me._Duty = New EntityRef(Of Duty)
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property ID() As Integer
		Get
			Return Me._ID
		End Get
		Set
			If ((Me._ID = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ID = value
				Me.SendPropertyChanged("ID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DutyId", DbType:="Int")>  _
	Public Property DutyId() As System.Nullable(Of Integer)
		Get
			Return Me._DutyId
		End Get
		Set
			If (Me._DutyId.Equals(value) = false) Then
				If Me._Duty.HasLoadedOrAssignedValue Then
					Throw New ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._DutyId = value
				Me.SendPropertyChanged("DutyId")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UserId", DbType:="Int")>  _
	Public Property UserId() As System.Nullable(Of Integer)
		Get
			Return Me._UserId
		End Get
		Set
			If (Me._UserId.Equals(value) = false) Then
				If Me._Account.HasLoadedOrAssignedValue Then
					Throw New ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._UserId = value
				Me.SendPropertyChanged("UserId")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PermissionId", DbType:="Int")>  _
	Public Property PermissionId() As System.Nullable(Of Integer)
		Get
			Return Me._PermissionId
		End Get
		Set
			If (Me._PermissionId.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._PermissionId = value
				Me.SendPropertyChanged("PermissionId")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Deleted", DbType:="Int NOT NULL")>  _
	Public Property Deleted() As Integer
		Get
			Return Me._Deleted
		End Get
		Set
			If ((Me._Deleted = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Deleted = value
				Me.SendPropertyChanged("Deleted")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Account_Duty_User", Storage:="_Account", ThisKey:="UserId", OtherKey:="Unumber", IsForeignKey:=true, DeleteRule:="CASCADE")>  _
	Friend Property Account() As Account
		Get
			Return Me._Account.Entity
		End Get
		Set
			Dim previousValue As Account = Me._Account.Entity
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._Account.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((Not (previousValue) Is Nothing)  _
							= true) Then
					Me._Account.Entity = Nothing
					previousValue.Duty_Users.Remove(Me)
				End If
				Me._Account.Entity = value
				If ((Not (value) Is Nothing)  _
							= true) Then
					value.Duty_Users.Add(Me)
					Me._UserId = value.Unumber
				Else
					Me._UserId = Nothing
				End If
				Me.SendPropertyChanged("Account")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Duty_Duty_User", Storage:="_Duty", ThisKey:="DutyId", OtherKey:="Dnumber", IsForeignKey:=true, DeleteRule:="CASCADE")>  _
	Friend Property Duty() As Duty
		Get
			Return Me._Duty.Entity
		End Get
		Set
			Dim previousValue As Duty = Me._Duty.Entity
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._Duty.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((Not (previousValue) Is Nothing)  _
							= true) Then
					Me._Duty.Entity = Nothing
					previousValue.Duty_Users.Remove(Me)
				End If
				Me._Duty.Entity = value
				If ((Not (value) Is Nothing)  _
							= true) Then
					value.Duty_Users.Add(Me)
					Me._DutyId = value.Dnumber
				Else
					Me._DutyId = Nothing
				End If
				Me.SendPropertyChanged("Duty")
			End If
		End Set
	End Property
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
