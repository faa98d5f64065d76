Option Strict On
Option Explicit On



<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Templates")>  _
Public Class Template
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _Tnumber As Integer
	
	Private _Tname As String
	
	Private _Tdescription As String
	
	Private _TemplEmailDown As String
	
	Private _TemplSubjectDown As String
	
	Private _TemplSMSDown As String
	
	Private _Onumber As System.Nullable(Of Integer)
	
	Private _Transparent As System.Nullable(Of Integer)
	
	Private _TemplVoiceDown As String
	
	Private _TemplSubjectWarning As String
	
	Private _TemplEmailWarning As String
	
	Private _TemplSMSWarning As String
	
	Private _TemplVoiceWarning As String
	
	Private _TemplSubjectRecovery As String
	
	Private _TemplEmailRecovery As String
	
	Private _TemplSMSRecovery As String
	
	Private _TemplVoiceRecovery As String
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Tnumber", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property Tnumber() As Integer
		Get
			Return Me._Tnumber
		End Get
		Set
			If ((Me._Tnumber = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Tnumber = value
				Me.SendPropertyChanged("Tnumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Tname", DbType:="NVarChar(MAX)")>  _
	Public Property Tname() As String
		Get
			Return Me._Tname
		End Get
		Set
			If (String.Equals(Me._Tname, value) = false) Then
				Me.SendPropertyChanging
				Me._Tname = value
				Me.SendPropertyChanged("Tname")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Tdescription", DbType:="NVarChar(MAX)")>  _
	Public Property Tdescription() As String
		Get
			Return Me._Tdescription
		End Get
		Set
			If (String.Equals(Me._Tdescription, value) = false) Then
				Me.SendPropertyChanging
				Me._Tdescription = value
				Me.SendPropertyChanged("Tdescription")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplEmailDown", DbType:="NVarChar(MAX)")>  _
	Public Property TemplEmailDown() As String
		Get
			Return Me._TemplEmailDown
		End Get
		Set
			If (String.Equals(Me._TemplEmailDown, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplEmailDown = value
				Me.SendPropertyChanged("TemplEmailDown")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplSubjectDown", DbType:="NVarChar(MAX)")>  _
	Public Property TemplSubjectDown() As String
		Get
			Return Me._TemplSubjectDown
		End Get
		Set
			If (String.Equals(Me._TemplSubjectDown, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplSubjectDown = value
				Me.SendPropertyChanged("TemplSubjectDown")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplSMSDown", DbType:="NVarChar(MAX)")>  _
	Public Property TemplSMSDown() As String
		Get
			Return Me._TemplSMSDown
		End Get
		Set
			If (String.Equals(Me._TemplSMSDown, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplSMSDown = value
				Me.SendPropertyChanged("TemplSMSDown")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Onumber", DbType:="Int")>  _
	Public Property Onumber() As System.Nullable(Of Integer)
		Get
			Return Me._Onumber
		End Get
		Set
			If (Me._Onumber.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Onumber = value
				Me.SendPropertyChanged("Onumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Transparent", DbType:="Int")>  _
	Public Property Transparent() As System.Nullable(Of Integer)
		Get
			Return Me._Transparent
		End Get
		Set
			If (Me._Transparent.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Transparent = value
				Me.SendPropertyChanged("Transparent")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplVoiceDown", DbType:="NVarChar(MAX)")>  _
	Public Property TemplVoiceDown() As String
		Get
			Return Me._TemplVoiceDown
		End Get
		Set
			If (String.Equals(Me._TemplVoiceDown, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplVoiceDown = value
				Me.SendPropertyChanged("TemplVoiceDown")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplSubjectWarning", DbType:="NVarChar(MAX)")>  _
	Public Property TemplSubjectWarning() As String
		Get
			Return Me._TemplSubjectWarning
		End Get
		Set
			If (String.Equals(Me._TemplSubjectWarning, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplSubjectWarning = value
				Me.SendPropertyChanged("TemplSubjectWarning")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplEmailWarning", DbType:="NVarChar(MAX)")>  _
	Public Property TemplEmailWarning() As String
		Get
			Return Me._TemplEmailWarning
		End Get
		Set
			If (String.Equals(Me._TemplEmailWarning, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplEmailWarning = value
				Me.SendPropertyChanged("TemplEmailWarning")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplSMSWarning", DbType:="NVarChar(MAX)")>  _
	Public Property TemplSMSWarning() As String
		Get
			Return Me._TemplSMSWarning
		End Get
		Set
			If (String.Equals(Me._TemplSMSWarning, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplSMSWarning = value
				Me.SendPropertyChanged("TemplSMSWarning")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplVoiceWarning", DbType:="NVarChar(MAX)")>  _
	Public Property TemplVoiceWarning() As String
		Get
			Return Me._TemplVoiceWarning
		End Get
		Set
			If (String.Equals(Me._TemplVoiceWarning, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplVoiceWarning = value
				Me.SendPropertyChanged("TemplVoiceWarning")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplSubjectRecovery", DbType:="NVarChar(MAX)")>  _
	Public Property TemplSubjectRecovery() As String
		Get
			Return Me._TemplSubjectRecovery
		End Get
		Set
			If (String.Equals(Me._TemplSubjectRecovery, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplSubjectRecovery = value
				Me.SendPropertyChanged("TemplSubjectRecovery")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplEmailRecovery", DbType:="NVarChar(MAX)")>  _
	Public Property TemplEmailRecovery() As String
		Get
			Return Me._TemplEmailRecovery
		End Get
		Set
			If (String.Equals(Me._TemplEmailRecovery, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplEmailRecovery = value
				Me.SendPropertyChanged("TemplEmailRecovery")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplSMSRecovery", DbType:="NVarChar(MAX)")>  _
	Public Property TemplSMSRecovery() As String
		Get
			Return Me._TemplSMSRecovery
		End Get
		Set
			If (String.Equals(Me._TemplSMSRecovery, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplSMSRecovery = value
				Me.SendPropertyChanged("TemplSMSRecovery")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TemplVoiceRecovery", DbType:="NVarChar(MAX)")>  _
	Public Property TemplVoiceRecovery() As String
		Get
			Return Me._TemplVoiceRecovery
		End Get
		Set
			If (String.Equals(Me._TemplVoiceRecovery, value) = false) Then
				Me.SendPropertyChanging
				Me._TemplVoiceRecovery = value
				Me.SendPropertyChanged("TemplVoiceRecovery")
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

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TBL_Wavfile")>  _
Public Class TBL_Wavfile
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _ID As Integer
	
	Private _Name As String
	
	Private _FileName As String
	
	Private _Description As String
	
	Private _Binary As System.Data.Linq.Binary
	
	Private _WaveDate As String
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FileName", DbType:="NVarChar(MAX)")>  _
	Public Property FileName() As String
		Get
			Return Me._FileName
		End Get
		Set
			If (String.Equals(Me._FileName, value) = false) Then
				Me.SendPropertyChanging
				Me._FileName = value
				Me.SendPropertyChanged("FileName")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Binary", DbType:="Image", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
	Public Property Binary() As System.Data.Linq.Binary
		Get
			Return Me._Binary
		End Get
		Set
			If (Object.Equals(Me._Binary, value) = false) Then
				Me.SendPropertyChanging
				Me._Binary = value
				Me.SendPropertyChanged("Binary")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WaveDate", DbType:="NVarChar(MAX)")>  _
	Public Property WaveDate() As String
		Get
			Return Me._WaveDate
		End Get
		Set
			If (String.Equals(Me._WaveDate, value) = false) Then
				Me.SendPropertyChanging
				Me._WaveDate = value
				Me.SendPropertyChanged("WaveDate")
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

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Objects")>  _
Public Class [Object]
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _onumber As Integer
	
	Private _Otype As System.Nullable(Of Integer)
	
	Private _Tobject As String
	
	Private _Odescp As String
	
	Private _Enabled As System.Nullable(Of Integer)
	
	Private _Monitored As System.Nullable(Of Integer)
	
	Private _Monitort As System.Nullable(Of Integer)
	
	Private _Corlt As System.Nullable(Of Integer)
	
	Private _Mtype As System.Nullable(Of Integer)
	
	Private _Ctype As System.Nullable(Of Integer)
	
	Private _Robject As String
	
	Private _Objecttime As System.Nullable(Of Date)
	
	Private _Reportt As System.Nullable(Of Integer)
	
	Private _ObjectCount As String
	
	Private _Olevel As System.Nullable(Of Integer)
	
	Private _Tname As String
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_onumber", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property onumber() As Integer
		Get
			Return Me._onumber
		End Get
		Set
			If ((Me._onumber = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._onumber = value
				Me.SendPropertyChanged("onumber")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Tobject", DbType:="NVarChar(MAX)")>  _
	Public Property Tobject() As String
		Get
			Return Me._Tobject
		End Get
		Set
			If (String.Equals(Me._Tobject, value) = false) Then
				Me.SendPropertyChanging
				Me._Tobject = value
				Me.SendPropertyChanged("Tobject")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Odescp", DbType:="NVarChar(MAX)")>  _
	Public Property Odescp() As String
		Get
			Return Me._Odescp
		End Get
		Set
			If (String.Equals(Me._Odescp, value) = false) Then
				Me.SendPropertyChanging
				Me._Odescp = value
				Me.SendPropertyChanged("Odescp")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Enabled", DbType:="Int")>  _
	Public Property Enabled() As System.Nullable(Of Integer)
		Get
			Return Me._Enabled
		End Get
		Set
			If (Me._Enabled.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Enabled = value
				Me.SendPropertyChanged("Enabled")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Monitored", DbType:="Int")>  _
	Public Property Monitored() As System.Nullable(Of Integer)
		Get
			Return Me._Monitored
		End Get
		Set
			If (Me._Monitored.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Monitored = value
				Me.SendPropertyChanged("Monitored")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Monitort", DbType:="Int")>  _
	Public Property Monitort() As System.Nullable(Of Integer)
		Get
			Return Me._Monitort
		End Get
		Set
			If (Me._Monitort.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Monitort = value
				Me.SendPropertyChanged("Monitort")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Corlt", DbType:="Int")>  _
	Public Property Corlt() As System.Nullable(Of Integer)
		Get
			Return Me._Corlt
		End Get
		Set
			If (Me._Corlt.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Corlt = value
				Me.SendPropertyChanged("Corlt")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Mtype", DbType:="Int")>  _
	Public Property Mtype() As System.Nullable(Of Integer)
		Get
			Return Me._Mtype
		End Get
		Set
			If (Me._Mtype.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Mtype = value
				Me.SendPropertyChanged("Mtype")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Name:="Ctype", Storage:="_Ctype", DbType:="Int")>  _
	Public Property [Ctype]() As System.Nullable(Of Integer)
		Get
			Return Me._Ctype
		End Get
		Set
			If (Me._Ctype.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Ctype = value
				Me.SendPropertyChanged("Ctype")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Robject", DbType:="NVarChar(MAX)")>  _
	Public Property Robject() As String
		Get
			Return Me._Robject
		End Get
		Set
			If (String.Equals(Me._Robject, value) = false) Then
				Me.SendPropertyChanging
				Me._Robject = value
				Me.SendPropertyChanged("Robject")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Objecttime", DbType:="DateTime")>  _
	Public Property Objecttime() As System.Nullable(Of Date)
		Get
			Return Me._Objecttime
		End Get
		Set
			If (Me._Objecttime.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Objecttime = value
				Me.SendPropertyChanged("Objecttime")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Reportt", DbType:="Int")>  _
	Public Property Reportt() As System.Nullable(Of Integer)
		Get
			Return Me._Reportt
		End Get
		Set
			If (Me._Reportt.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Reportt = value
				Me.SendPropertyChanged("Reportt")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ObjectCount", DbType:="NVarChar(MAX)")>  _
	Public Property ObjectCount() As String
		Get
			Return Me._ObjectCount
		End Get
		Set
			If (String.Equals(Me._ObjectCount, value) = false) Then
				Me.SendPropertyChanging
				Me._ObjectCount = value
				Me.SendPropertyChanged("ObjectCount")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Olevel", DbType:="Int")>  _
	Public Property Olevel() As System.Nullable(Of Integer)
		Get
			Return Me._Olevel
		End Get
		Set
			If (Me._Olevel.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._Olevel = value
				Me.SendPropertyChanged("Olevel")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Tname", DbType:="NVarChar(MAX)")>  _
	Public Property Tname() As String
		Get
			Return Me._Tname
		End Get
		Set
			If (String.Equals(Me._Tname, value) = false) Then
				Me.SendPropertyChanging
				Me._Tname = value
				Me.SendPropertyChanged("Tname")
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

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TBL_CompiledAssemblies")>  _
Public Class TBL_CompiledAssembly
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _ID As Integer
	
	Private _CodeName As String
	
	Private _CodeDescription As String
	
	Private _ReferencedAssemblies As String
	
	Private _Code As String
	
	Private _Type As String
	
	Private _CompiledCodeAsString As String
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CodeName", DbType:="NVarChar(MAX)")>  _
	Public Property CodeName() As String
		Get
			Return Me._CodeName
		End Get
		Set
			If (String.Equals(Me._CodeName, value) = false) Then
				Me.SendPropertyChanging
				Me._CodeName = value
				Me.SendPropertyChanged("CodeName")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CodeDescription", DbType:="NVarChar(MAX)")>  _
	Public Property CodeDescription() As String
		Get
			Return Me._CodeDescription
		End Get
		Set
			If (String.Equals(Me._CodeDescription, value) = false) Then
				Me.SendPropertyChanging
				Me._CodeDescription = value
				Me.SendPropertyChanged("CodeDescription")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReferencedAssemblies", DbType:="NVarChar(MAX)")>  _
	Public Property ReferencedAssemblies() As String
		Get
			Return Me._ReferencedAssemblies
		End Get
		Set
			If (String.Equals(Me._ReferencedAssemblies, value) = false) Then
				Me.SendPropertyChanging
				Me._ReferencedAssemblies = value
				Me.SendPropertyChanged("ReferencedAssemblies")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Code", DbType:="NVarChar(MAX)")>  _
	Public Property Code() As String
		Get
			Return Me._Code
		End Get
		Set
			If (String.Equals(Me._Code, value) = false) Then
				Me.SendPropertyChanging
				Me._Code = value
				Me.SendPropertyChanged("Code")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Type", DbType:="NVarChar(MAX)")>  _
	Public Property Type() As String
		Get
			Return Me._Type
		End Get
		Set
			If (String.Equals(Me._Type, value) = false) Then
				Me.SendPropertyChanging
				Me._Type = value
				Me.SendPropertyChanged("Type")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CompiledCodeAsString", DbType:="NVarChar(MAX)")>  _
	Public Property CompiledCodeAsString() As String
		Get
			Return Me._CompiledCodeAsString
		End Get
		Set
			If (String.Equals(Me._CompiledCodeAsString, value) = false) Then
				Me.SendPropertyChanging
				Me._CompiledCodeAsString = value
				Me.SendPropertyChanged("CompiledCodeAsString")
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
