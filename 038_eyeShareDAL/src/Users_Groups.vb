' Maps five database tables to LINQ to SQL entity classes: conditions with their child condition
' rows, user groups with their member rows, and the child rows that point at TBL_Problem. Every
' mapped property setter follows one pattern: compare with the stored field, raise
' PropertyChanging, write the field, then raise PropertyChanged with the property name, so a
' change-tracking listener sees the entity before it changes. Each parent holds an EntitySet whose
' attach and detach callbacks set the child's reference property. Each child's reference setter in
' turn adds itself to or removes itself from the parent's set and copies the parent key into its
' own foreign-key field, so both sides and the key stay consistent in memory. A foreign-key column
' cannot be changed through its own property once its reference has been loaded or assigned.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic


#Region " Condition Class "
<Table(Name:="dbo.Conditions")> _
Partial Public Class Condition
    Implements INotifyPropertyChanging


    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Identity primary key. The database assigns it and AutoSync.OnInsert reads it back after an
    ''' insert, so on a new, unsaved Condition it is still the Integer default of 0.
    ''' </summary>
    Private _Number As Integer


    Private _Name As String

    Private _Description As String

    Private _Type As System.Nullable(Of Integer)

    Private _AssignedToIncident As System.Nullable(Of Integer)

    Private _TimeFrame As System.Nullable(Of Integer)

    Private _Critical As System.Nullable(Of Integer)

    ''' <summary>
    ''' Child rows whose CCNumber equals this Number. The constructor creates this set with
    ''' callbacks that keep each child's Condition reference in step with its membership here.
    ''' </summary>
    Private _Conditions_Arrays As EntitySet(Of Conditions_Array)

#Region "Extensibility Method Definitions"

Partial Private Sub OnLoaded()

End Sub

#End Region

    ''' <summary>
    ''' The child set is built before OnLoaded runs, and its attach and detach callbacks point back
    ''' into this instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me._Conditions_Arrays = New EntitySet(Of Conditions_Array)(AddressOf Me.attach_Conditions_Arrays, AddressOf Me.detach_Conditions_Arrays)

        ' OnLoaded runs inside the constructor, before any column field has been given a value, so
        ' an implementation of this partial method sees only default values and an empty child
        ' set.
        OnLoaded()

    End Sub

    <Column(Storage:="_Number", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property Number() As Integer
        Get

            Return Me._Number

        End Get

        Set(ByVal value As Integer)

            ' Comparing first means that assigning the value already held raises no events and is
            ' not tracked as a change; every setter in these classes uses the same guard.
            If (Me._Number <> value) Then
                Me.SendPropertyChanging()
                Me._Number = value
                Me.SendPropertyChanged("Number")
            End If

        End Set

    End Property

    <Column(Storage:="_Name", DbType:="NVarChar(MAX)")> _
    Public Property Name() As String
        Get

            Return Me._Name

        End Get

        Set(ByVal value As String)

            ' String.Equals is ordinal and case-sensitive and accepts Nothing on either side, so
            ' Nothing replaced by Nothing is no change, while "abc" replaced by "ABC" is a change.
            If (Not String.Equals(Me._Name, value)) Then
                Me.SendPropertyChanging()
                Me._Name = value
                Me.SendPropertyChanged("Name")
            End If

        End Set

    End Property

    <Column(Storage:="_Description", DbType:="NVarChar(MAX)")> _
    Public Property Description() As String
        Get

            Return Me._Description

        End Get

        Set(ByVal value As String)

            If (Not String.Equals(Me._Description, value)) Then
                Me.SendPropertyChanging()
                Me._Description = value
                Me.SendPropertyChanged("Description")
            End If

        End Set

    End Property

    <Column(Storage:="_Type", DbType:="Int")> _
    Public Property Type() As System.Nullable(Of Integer)
        Get

            Return Me._Type

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            ' Nullable Equals drives the guard: Nothing compared with Nothing is equal, and
            ' Nothing compared with 5 is unequal, so both clearing a value and setting it for the
            ' first time raise the events.
            If (Not (Me._Type.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._Type = value
                Me.SendPropertyChanged("Type")
            End If

        End Set

    End Property

    <Column(Storage:="_AssignedToIncident", DbType:="Int")> _
    Public Property AssignedToIncident() As System.Nullable(Of Integer)
        Get

            Return Me._AssignedToIncident

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._AssignedToIncident.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._AssignedToIncident = value
                Me.SendPropertyChanged("AssignedToIncident")
            End If

        End Set

    End Property

    <Column(Storage:="_TimeFrame", DbType:="Int")> _
    Public Property TimeFrame() As System.Nullable(Of Integer)
        Get

            Return Me._TimeFrame

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._TimeFrame.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._TimeFrame = value
                Me.SendPropertyChanged("TimeFrame")
            End If

        End Set

    End Property

    <Column(Storage:="_Critical", DbType:="Int")> _
    Public Property Critical() As System.Nullable(Of Integer)
        Get

            Return Me._Critical

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._Critical.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._Critical = value
                Me.SendPropertyChanged("Critical")
            End If

        End Set

    End Property

    ''' <summary>
    ''' Paired by name with Conditions_Array.Condition. A child belongs to this condition when its
    ''' CCNumber equals this Number.
    ''' </summary>
    <Association(Name:="Condition_Conditions_Array", Storage:="_Conditions_Arrays", ThisKey:="Number", OtherKey:="CCNumber")> _
    Public Property Conditions_Arrays() As EntitySet(Of Conditions_Array)
        Get

            Return Me._Conditions_Arrays

        End Get

        Set(ByVal value As EntitySet(Of Conditions_Array))

            ' Assign replaces the contents of the existing set, not the set itself, so the attach
            ' and detach callbacks still run for each child added or removed.
            Me._Conditions_Arrays.Assign(value)

        End Set

    End Property


    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' One args object is shared by every property and every instance, so no object is allocated
    ''' per change. Listeners learn that this entity is about to change, but not which member.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Must be called before a field is written, because a listener needs to see the entity as it
    ''' was. It is Overridable, so a subclass can extend it.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    ''' <summary>
    ''' A new args object is created on each call to carry the property name. This is raised only
    ''' after the field holds its new value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

    End Sub

    ''' <summary>
    ''' Runs when a child joins Conditions_Arrays, including through Assign. Setting the child's
    ''' Condition links the child to this instance and copies this Number into the child's CCNumber.
    ''' </summary>
    Private Sub attach_Conditions_Arrays(ByVal entity As Conditions_Array)
        Me.SendPropertyChanging()
        entity.Condition = Me
    End Sub

    ''' <summary>
    ''' Runs when a child leaves the set. Clearing the child's reference also sets its CCNumber to
    ''' Nothing, so the child is left with no parent key.
    ''' </summary>
    Private Sub detach_Conditions_Arrays(ByVal entity As Conditions_Array)
        Me.SendPropertyChanging()
        entity.Condition = Nothing
    End Sub

End Class

#End Region
#Region " Conditions_Array Class "
<Table(Name:="dbo.Conditions_Array")> _
Partial Public Class Conditions_Array
    Implements INotifyPropertyChanging

    Implements INotifyPropertyChanged
    Private _Number As Integer


    ''' <summary>
    ''' Foreign key to Condition.Number, where Nothing means no parent. The Condition setter writes
    ''' this field directly to keep the key matched with the reference.
    ''' </summary>
    Private _CCNumber As System.Nullable(Of Integer)

    Private _Type As System.Nullable(Of Integer)

    Private _Object As System.Nullable(Of Integer)

    Private _Operator As System.Nullable(Of Integer)

    Private _Value As String

    ''' <summary>
    ''' Reference to the parent Condition. Once it has been loaded or assigned,
    ''' HasLoadedOrAssignedValue is true and the CCNumber setter refuses changes.
    ''' </summary>
    Private _Condition As EntityRef(Of Condition)

#Region "Extensibility Method Definitions"

Partial Private Sub OnLoaded()

End Sub


#End Region

    Public Sub New()
        MyBase.New()

        ' A new EntityRef has no loaded or assigned value, so CCNumber can still be set directly
        ' until the reference is used.
        Me._Condition = New EntityRef(Of Condition)()

        OnLoaded()

    End Sub

    <Column(Storage:="_Number", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property Number() As Integer
        Get

            Return Me._Number

        End Get

        Set(ByVal value As Integer)

            If (Me._Number <> value) Then
                Me.SendPropertyChanging()
                Me._Number = value
                Me.SendPropertyChanged("Number")
            End If

        End Set

    End Property

    <Column(Storage:="_CCNumber", DbType:="Int")> _
    Public Property CCNumber() As System.Nullable(Of Integer)
        Get

            Return Me._CCNumber

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._CCNumber.Equals(value))) Then
                ' If the reference is already loaded or assigned, changing only the key would
                ' point this row at a different parent than its reference, so the change throws
                ' instead. Set Condition, which updates both.
                If (Me._Condition.HasLoadedOrAssignedValue) Then

                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._CCNumber = value
                Me.SendPropertyChanged("CCNumber")
            End If

        End Set

    End Property

    <Column(Storage:="_Type", DbType:="Int")> _
    Public Property Type() As System.Nullable(Of Integer)
        Get

            Return Me._Type

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._Type.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._Type = value
                Me.SendPropertyChanged("Type")
            End If

        End Set

    End Property

    ''' <summary>
    ''' The brackets let a VB keyword serve as the member name, and Name maps the property to the
    ''' column called Object.
    ''' </summary>
    <Column(Storage:="_Object", Name:="Object", DbType:="Int")> _
    Public Property [Object]() As System.Nullable(Of Integer)
        Get

            Return Me._Object

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._Object.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._Object = value
                Me.SendPropertyChanged("Object")
            End If

        End Set

    End Property

    ''' <summary>
    ''' Bracketed for the same reason as Object, and mapped to the column called Operator.
    ''' </summary>
    <Column(Storage:="_Operator", Name:="Operator", DbType:="Int")> _
    Public Property [Operator]() As System.Nullable(Of Integer)
        Get

            Return Me._Operator

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._Operator.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._Operator = value
                Me.SendPropertyChanged("Operator")
            End If

        End Set

    End Property

    <Column(Storage:="_Value", DbType:="NVarChar(MAX)")> _
    Public Property Value() As String
        Get

            Return Me._Value

        End Get

        Set(ByVal value As String)

            If (Not String.Equals(Me._Value, value)) Then
                Me.SendPropertyChanging()
                Me._Value = value
                Me.SendPropertyChanged("Value")
            End If

        End Set

    End Property

    ''' <summary>
    ''' The property is Friend, so code outside this assembly can link a row to its parent only
    ''' through CCNumber.
    ''' </summary>
    <Association(Name:="Condition_Conditions_Array", Storage:="_Condition", ThisKey:="CCNumber", OtherKey:="Number",  IsForeignKey:=True, DeleteRule:="CASCADE")> _
    Friend Property Condition() As Condition
        Get

            Return Me._Condition.Entity

        End Get

        Set(ByVal value As Condition)
            ' The old parent is captured before anything changes so that it can be unlinked below.
            Dim previousValue As Condition = Me._Condition.Entity

            ' The body runs on a real change, and also when the reference was never loaded or
            ' assigned. For example, a new row with CCNumber 7 that is given Condition = Nothing
            ' still enters the body, becomes assigned, and ends with CCNumber Nothing.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Condition.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()

                If (Not (previousValue) Is Nothing) Then
                    ' The reference is cleared before Remove because Remove calls the old parent's
                    ' detach callback, which sets this property to Nothing again. Since
                    ' previousValue then equals Nothing and the reference counts as assigned, that
                    ' nested call does nothing instead of recursing.
                    Me._Condition.Entity = Nothing
                    previousValue.Conditions_Arrays.Remove(Me)
                End If
                ' The reference is set before Add for the same reason: the parent's attach
                ' callback sets this property to value, finds it already equal and assigned, and
                ' returns.
                Me._Condition.Entity = value

                If (Not (value) Is Nothing) Then
                    value.Conditions_Arrays.Add(Me)
                    ' Writes the field rather than the CCNumber property, which would throw now
                    ' that the reference is assigned. No CCNumber event is raised, only the
                    ' Condition event below. A parent that has not been saved yet still has Number
                    ' 0, and that 0 is what gets copied.
                    Me._CCNumber = value.Number
                Else
                    ' With no parent, the key is cleared so that it matches the empty reference.
                    Me._CCNumber = CType(Nothing, System.Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("Condition")
            End If

        End Set

    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

    End Sub
End Class

#End Region
#Region " Users_Group Class "
<Table(Name:="dbo.Users_Groups")> _
Partial Public Class Users_Group
    Implements INotifyPropertyChanging


    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Identity key of the group. Users_Groups_Array.Ugnumber refers to it, and it is read back
    ''' from the database after an insert.
    ''' </summary>
    Private _Ugnumber As Integer


    Private _Ugname As String

    Private _Ugdescp As String

    Private _Site As System.Nullable(Of Integer)

    ''' <summary>
    ''' Member rows whose Ugnumber equals this group's Ugnumber. The callbacks keep each row's
    ''' Users_Group reference in step with its membership here.
    ''' </summary>
    Private _Users_Groups_Arrays As EntitySet(Of Users_Groups_Array)

#Region "Extensibility Method Definitions"

Partial Private Sub OnLoaded()

End Sub

#End Region

    Public Sub New()
        MyBase.New()

        ' Wired the same way as the Condition constructor: the set and its callbacks exist before
        ' OnLoaded runs.
        Me._Users_Groups_Arrays = New EntitySet(Of Users_Groups_Array)(AddressOf Me.attach_Users_Groups_Arrays, AddressOf Me.detach_Users_Groups_Arrays)

        OnLoaded()

    End Sub

    <Column(Storage:="_Ugnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property Ugnumber() As Integer
        Get

            Return Me._Ugnumber

        End Get

        Set(ByVal value As Integer)

            If (Me._Ugnumber <> value) Then
                Me.SendPropertyChanging()
                Me._Ugnumber = value
                Me.SendPropertyChanged("Ugnumber")
            End If

        End Set

    End Property

    <Column(Storage:="_Ugname", DbType:="NVarChar(MAX)")> _
    Public Property Ugname() As String
        Get

            Return Me._Ugname

        End Get

        Set(ByVal value As String)

            ' Ordinal, case-sensitive comparison, so a change in letter case alone still raises
            ' both events.
            If (Not String.Equals(Me._Ugname, value)) Then
                Me.SendPropertyChanging()
                Me._Ugname = value
                Me.SendPropertyChanged("Ugname")
            End If

        End Set

    End Property

    <Column(Storage:="_Ugdescp", DbType:="NVarChar(MAX)")> _
    Public Property Ugdescp() As String
        Get

            Return Me._Ugdescp

        End Get

        Set(ByVal value As String)

            If (Not String.Equals(Me._Ugdescp, value)) Then
                Me.SendPropertyChanging()
                Me._Ugdescp = value
                Me.SendPropertyChanged("Ugdescp")
            End If

        End Set

    End Property

    <Column(Storage:="_Site", DbType:="Int")> _
    Public Property Site() As System.Nullable(Of Integer)
        Get

            Return Me._Site

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            ' Site is a plain nullable column with no association in this class, so only the
            ' equality guard applies.
            If (Not (Me._Site.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._Site = value
                Me.SendPropertyChanged("Site")
            End If

        End Set

    End Property

    <Association(Name:="Users_Group_Users_Groups_Array", Storage:="_Users_Groups_Arrays", ThisKey:="Ugnumber", OtherKey:="Ugnumber")> _
    Public Property Users_Groups_Arrays() As EntitySet(Of Users_Groups_Array)
        Get

            Return Me._Users_Groups_Arrays

        End Get

        Set(ByVal value As EntitySet(Of Users_Groups_Array))

            ' Assign keeps this set instance, so the callbacks run for each member row added or
            ' removed.
            Me._Users_Groups_Arrays.Assign(value)

        End Set

    End Property


    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Shared across all properties and instances, so the changing event does not say which member
    ''' is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

    End Sub

    ''' <summary>
    ''' Setting the row's Users_Group adds the link from the row side and copies this group's
    ''' Ugnumber into the row's key field.
    ''' </summary>
    Private Sub attach_Users_Groups_Arrays(ByVal entity As Users_Groups_Array)
        Me.SendPropertyChanging()
        entity.Users_Group = Me
    End Sub

    ''' <summary>
    ''' Clearing the row's reference also sets its Ugnumber to Nothing.
    ''' </summary>
    Private Sub detach_Users_Groups_Arrays(ByVal entity As Users_Groups_Array)
        Me.SendPropertyChanging()
        entity.Users_Group = Nothing
    End Sub

End Class

#End Region
#Region " Users_Groups_Array Class "
<Table(Name:="dbo.Users_Groups_Array")> _
Partial Public Class Users_Groups_Array
    Implements INotifyPropertyChanging


    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Identity key of the member row itself, separate from Ugnumber, which names the row's group.
    ''' </summary>
    Private _Uganumber As Integer


    ''' <summary>
    ''' Nullable foreign key to Users_Group.Ugnumber. The Users_Group setter writes this field
    ''' directly to keep it matched with the reference.
    ''' </summary>
    Private _Ugnumber As System.Nullable(Of Integer)

    ''' <summary>
    ''' Plain column with no association in this class, so it can be changed at any time without the
    ''' foreign-key lock.
    ''' </summary>
    Private _Unumber As System.Nullable(Of Integer)

    Private _Users_Group As EntityRef(Of Users_Group)

#Region "Extensibility Method Definitions"

Partial Private Sub OnLoaded()

End Sub


#End Region

    Public Sub New()
        MyBase.New()

        ' Starts unassigned, so Ugnumber stays writable until the group reference is loaded or
        ' assigned.
        Me._Users_Group = New EntityRef(Of Users_Group)()

        OnLoaded()

    End Sub

    <Column(Storage:="_Uganumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property Uganumber() As Integer
        Get

            Return Me._Uganumber

        End Get

        Set(ByVal value As Integer)

            If (Me._Uganumber <> value) Then
                Me.SendPropertyChanging()
                Me._Uganumber = value
                Me.SendPropertyChanged("Uganumber")
            End If

        End Set

    End Property

    <Column(Storage:="_Ugnumber", DbType:="Int")> _
    Public Property Ugnumber() As System.Nullable(Of Integer)
        Get

            Return Me._Ugnumber

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._Ugnumber.Equals(value))) Then
                ' Same lock as in Conditions_Array: once the group reference is loaded or
                ' assigned, move the row by setting Users_Group instead.
                If (Me._Users_Group.HasLoadedOrAssignedValue) Then

                    Throw New ForeignKeyReferenceAlreadyHasValueException()

                End If
                    Me.SendPropertyChanging()
                    Me._Ugnumber = value
                    Me.SendPropertyChanged("Ugnumber")
            End If

        End Set

    End Property

    <Column(Storage:="_Unumber", DbType:="Int")> _
    Public Property Unumber() As System.Nullable(Of Integer)
        Get

            Return Me._Unumber

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._Unumber.Equals(value))) Then

                Me.SendPropertyChanging()
                Me._Unumber = value
                Me.SendPropertyChanged("Unumber")
            End If

        End Set

    End Property

    ''' <summary>
    ''' ThisKey and OtherKey are both named Ugnumber: this row's nullable Ugnumber joins the group's
    ''' identity Ugnumber.
    ''' </summary>
    <Association(Name:="Users_Group_Users_Groups_Array", Storage:="_Users_Group", ThisKey:="Ugnumber", OtherKey:="Ugnumber",  IsForeignKey:=true, DeleteRule:="CASCADE")> _
    Friend Property Users_Group() As Users_Group
        Get

            Return Me._Users_Group.Entity

        End Get

        Set(ByVal value As Users_Group)
            Dim previousValue As Users_Group = Me._Users_Group.Entity

            ' For example, a row in group 3 that is moved to group 8 is removed from group 3's
            ' set, added to group 8's set, and ends with Ugnumber 8.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Users_Group.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()

                If (Not (previousValue) Is Nothing) Then
                    ' Cleared before Remove so that the detach callback's nested assignment of
                    ' Nothing finds nothing to do.
                    Me._Users_Group.Entity = Nothing
                    previousValue.Users_Groups_Arrays.Remove(Me)
                End If
                ' Set before Add so that the attach callback finds the reference already equal and
                ' returns.
                Me._Users_Group.Entity = value

                If (Not (value) Is Nothing) Then
                    value.Users_Groups_Arrays.Add(Me)
                    ' The field is written directly, because the Ugnumber property would throw
                    ' once the reference is assigned.
                    Me._Ugnumber = value.Ugnumber
                Else
                    Me._Ugnumber = CType(Nothing, System.Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("Users_Group")
            End If

        End Set

    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Shared args: the changing event is raised without naming the member that is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

    End Sub
End Class

#End Region

#Region " TBL_Problems_Array Class "
<Table(Name:="dbo.TBL_Problems_Array")> _
Partial Public Class TBL_Problems_Array
    Implements INotifyPropertyChanging

    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Identity key of this row, assigned by the database and read back after an insert.
    ''' </summary>
    Private _pcnumber As Integer


    ''' <summary>
    ''' Foreign key matched against the pnumber member of TBL_Problem. Like the other foreign keys,
    ''' it is locked once the reference is loaded or assigned.
    ''' </summary>
    Private _Pnumber As System.Nullable(Of Integer)

    Private _Incident_Number As System.Nullable(Of Integer)

    Private _State As System.Nullable(Of Integer)

    Private _EventNumber As String

    Private _IncidentStatus As System.Nullable(Of Integer)

    Private _ReleaseTime As System.Nullable(Of Date)

    ''' <summary>
    ''' Reference to the parent TBL_Problem. Its HasLoadedOrAssignedValue flag decides whether
    ''' Pnumber may still be set directly.
    ''' </summary>
    Private _TBL_Problem As EntityRef(Of TBL_Problem)

#Region "Extensibility Method Definitions"

Partial Private Sub OnLoaded()

End Sub
#End Region

    Public Sub New()
        MyBase.New()

        Me._TBL_Problem = New EntityRef(Of TBL_Problem)()

        OnLoaded()

    End Sub

    <Column(Storage:="_pcnumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property pcnumber() As Integer
        Get

            Return Me._pcnumber

        End Get

        Set(ByVal value As Integer)

            If (Me._pcnumber <> value) Then
                Me.SendPropertyChanging()
                Me._pcnumber = value
                Me.SendPropertyChanged("pcnumber")
            End If

        End Set

    End Property

    <Column(Storage:="_Pnumber", DbType:="Int")> _
    Public Property Pnumber() As System.Nullable(Of Integer)
        Get

            Return Me._Pnumber

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._Pnumber.Equals(value))) Then
                ' Changing the key alone would split it from the loaded or assigned parent
                ' reference, so the change throws; set TBL_Problem instead.
                If (Me._TBL_Problem.HasLoadedOrAssignedValue) Then

                    Throw New ForeignKeyReferenceAlreadyHasValueException()

                End If
                Me.SendPropertyChanging()
                Me._Pnumber = value
                Me.SendPropertyChanged("Pnumber")
            End If

        End Set

    End Property

    <Column(Storage:="_Incident_Number", DbType:="Int")> _
    Public Property Incident_Number() As System.Nullable(Of Integer)
        Get

            Return Me._Incident_Number

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._Incident_Number.Equals(value))) Then

                Me.SendPropertyChanging()
                Me._Incident_Number = value
                Me.SendPropertyChanged("Incident_Number")
            End If

        End Set

    End Property

    <Column(Storage:="_State", DbType:="Int")> _
    Public Property State() As System.Nullable(Of Integer)
        Get

            Return Me._State

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._State.Equals(value))) Then

                Me.SendPropertyChanging()
                Me._State = value
                Me.SendPropertyChanged("State")
            End If

        End Set

    End Property

    ''' <summary>
    ''' The setter does not check length, so the 30-character limit is enforced only by the column.
    ''' </summary>
    <Column(Storage:="_EventNumber", DbType:="NVarChar(30)")> _
    Public Property EventNumber() As String
        Get

            Return Me._EventNumber

        End Get

        Set(ByVal value As String)

            If (Not String.Equals(Me._EventNumber, value)) Then

                Me.SendPropertyChanging()
                Me._EventNumber = value
                Me.SendPropertyChanged("EventNumber")
            End If

        End Set

    End Property

    <Column(Storage:="_IncidentStatus", DbType:="Int")> _
    Public Property IncidentStatus() As System.Nullable(Of Integer)
        Get

            Return Me._IncidentStatus

        End Get

        Set(ByVal value As System.Nullable(Of Integer))

            If (Not (Me._IncidentStatus.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._IncidentStatus = value
                Me.SendPropertyChanged("IncidentStatus")
            End If

        End Set

    End Property

    ''' <summary>
    ''' The nullable Date maps to a DateTime column. Nothing here stands for a database NULL.
    ''' </summary>
    <Column(Storage:="_ReleaseTime", DbType:="DateTime")> _
    Public Property ReleaseTime() As System.Nullable(Of Date)
        Get

            Return Me._ReleaseTime

        End Get

        Set(ByVal value As System.Nullable(Of Date))

            ' DateTime equality compares ticks only, so two values with the same ticks but a
            ' different Kind count as unchanged and raise no events.
            If (Not (Me._ReleaseTime.Equals(value))) Then
                Me.SendPropertyChanging()
                Me._ReleaseTime = value
                Me.SendPropertyChanged("ReleaseTime")
            End If

        End Set

    End Property

    ''' <summary>
    ''' OtherKey is the lower-case pnumber member of TBL_Problem, while ThisKey is this class's
    ''' Pnumber.
    ''' </summary>
    <Association(Name:="TBL_Problem_TBL_Problems_Array", Storage:="_TBL_Problem", ThisKey:="Pnumber", OtherKey:="pnumber",  IsForeignKey:=true, DeleteRule:="CASCADE")> _
    Friend Property TBL_Problem() As TBL_Problem
        Get

            Return Me._TBL_Problem.Entity

        End Get

        Set(ByVal value As TBL_Problem)
            Dim previousValue As TBL_Problem = Me._TBL_Problem.Entity

            ' As in the other reference setters, the body also runs when the reference has never
            ' been assigned, so assigning Nothing to a fresh row clears Pnumber.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._TBL_Problem.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()

                If (Not (previousValue) Is Nothing) Then
                    ' Cleared before Remove so that any nested reassignment from the old parent's
                    ' side sees an equal, assigned reference and stops.
                    Me._TBL_Problem.Entity = Nothing
                    previousValue.TBL_Problems_Arrays.Remove(Me)
                End If
                ' Set before Add so that the parent's collection sees this row already pointing at
                ' it.
                Me._TBL_Problem.Entity = value

                If (Not (value) Is Nothing) Then
                    value.TBL_Problems_Arrays.Add(Me)
                    ' Copies the parent's pnumber into the field directly, skipping the Pnumber
                    ' setter and its lock; only the TBL_Problem event is raised.
                    Me._Pnumber = value.pnumber
                Else
                    Me._Pnumber = CType(Nothing, System.Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("TBL_Problem")
            End If

        End Set

    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' One shared args object; listeners are told that the row is changing but not which member.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

    End Sub

End Class

#End Region
