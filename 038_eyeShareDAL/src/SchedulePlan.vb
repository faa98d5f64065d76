' Maps each row of the dbo.SchedulePlans table to one object through LINQ to SQL attributes, with
' one property per column plus a collection of related TBL_ScheduleCategories_Relation rows. Every
' column setter follows the same path: it compares the new value with the backing field and
' returns silently if they are equal; otherwise it raises PropertyChanging, stores the value, and
' then raises PropertyChanged with the property's name. A DataContext tracking the object uses
' these events to learn what changed and what to write back. The related-rows collection is built
' in the constructor with attach and detach callbacks, so adding or removing a child also sets or
' clears that child's link back to this plan.
Imports System
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' The Table attribute binds the class to dbo.SchedulePlans, and each Column attribute binds one
''' property to one column. Storage names the backing field, so LINQ to SQL reads and writes that
''' field directly when loading rows, without running the setters or raising their events.
''' </summary>
<Table(Name:="dbo.SchedulePlans")>  _
Public Class SchedulePlan
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared instance with an empty property name serves every changing notification for every
    ''' plan. The changing event only signals that some change is about to happen, so it needs no
    ''' per-property data and allocates nothing per call.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' Backing field for the identity key. It stays 0 on a new object until the database assigns a
    ''' value.
    ''' </summary>
    Private _Number As Integer
    
    Private _Name As String
    
    Private _Description As String
    
    ''' <summary>
    ''' Columns without NOT NULL use Nullable fields, so a database NULL loads as Nothing rather
    ''' than 0 or a default date.
    ''' </summary>
    Private _PNumber As System.Nullable(Of Integer)
    
    Private _State As System.Nullable(Of Integer)
    
    Private _Status As System.Nullable(Of Integer)
    
    Private _NextRun As System.Nullable(Of DateTime)
    
    Private _ValidityStartDateTime As System.Nullable(Of DateTime)
    
    Private _ValidityEndDateTime As System.Nullable(Of DateTime)
    
    Private _PerformType As System.Nullable(Of Integer)
    
    Private _StartActionDateTime As System.Nullable(Of DateTime)
    
    Private _Daily As System.Nullable(Of Integer)
    
    Private _Weeks As System.Nullable(Of Integer)
    
    Private _Weekdays As String
    
    Private _Months As String
    
    Private _MonthDay As System.Nullable(Of Integer)
    
    Private _MonthType As System.Nullable(Of Integer)
    
    Private _MonthDayName As System.Nullable(Of Integer)
    
    Private _DeleteSchedule As System.Nullable(Of Integer)
    
    Private _StopSchedule As System.Nullable(Of Integer)
    
    Private _StopScheduleHours As System.Nullable(Of Integer)
    
    Private _StopScheduleMinutes As System.Nullable(Of Integer)
    
    Private _MonthRadio As System.Nullable(Of Integer)
    
    Private _Hourly As System.Nullable(Of Integer)
    
    Private _Eventnumber As String
    
    Private _ExpiredTime As System.Nullable(Of DateTime)
    
    Private _TimeZone As String
    
    Private _Log As System.Nullable(Of Integer)
    
    Private _Enabled As System.Nullable(Of Integer)
    
    Private _WeeklyType As System.Nullable(Of Integer)
    
    Private _WeeklyEndTime As System.Nullable(Of DateTime)
    
    Private _WeeklyMinutes As System.Nullable(Of Integer)
    
    ''' <summary>
    ''' Holds the child rows whose ScheduleNumber matches this plan's Number. It is created once in
    ''' the constructor and is never replaced afterwards.
    ''' </summary>
    Private _TBL_ScheduleCategories_Relations As EntitySet(Of TBL_ScheduleCategories_Relation)
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        ' The collection must exist before the property getter is used, because the getter returns
        ' the field without a null check. The two callbacks make every add call attach and every
        ' remove call detach.
        Me._TBL_ScheduleCategories_Relations = New EntitySet(Of TBL_ScheduleCategories_Relation)(AddressOf Me.attach_TBL_ScheduleCategories_Relations, AddressOf Me.detach_TBL_ScheduleCategories_Relations)
    End Sub
    
    ''' <summary>
    ''' IsDbGenerated means the database supplies the value on insert. AutoSync OnInsert reads the
    ''' generated value back into _Number after the insert, so Number holds the real key once the
    ''' changes are submitted.
    ''' </summary>
    <Column(Storage:="_Number", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property Number() As Integer
        Get
            Return Me._Number
        End Get
        Set
            ' Integer equality is used here, so assigning the value the field already holds raises
            ' no events and does not mark the object as modified.
            If ((Me._Number = value)  _
                        = false) Then
                ' Changing must be raised before the field is overwritten, because a tracker
                ' listening to it captures the original values at that moment. If the order were
                ' reversed, the new value would be captured as the original and the update could
                ' be lost.
                Me.SendPropertyChanging
                Me._Number = value
                ' The string passed here must match the property name exactly. If the property is
                ' renamed and this string is not, listeners bound by name stop updating.
                Me.SendPropertyChanged("Number")
            End If
        End Set
    End Property
    
    <Column(Storage:="_Name", DbType:="NVarChar(MAX)")>  _
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set
            ' The shared String.Equals handles Nothing on either side and compares ordinally.
            ' Nothing equals Nothing, Nothing does not equal "", and "abc" does not equal "ABC",
            ' so a change of case or a switch between empty and Nothing raises both events.
            If (String.Equals(Me._Name, value) = false) Then
                Me.SendPropertyChanging
                Me._Name = value
                Me.SendPropertyChanged("Name")
            End If
        End Set
    End Property
    
    <Column(Storage:="_Description", DbType:="NVarChar(MAX)")>  _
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
    
    <Column(Storage:="_PNumber", DbType:="Int")>  _
    Public Property PNumber() As System.Nullable(Of Integer)
        Get
            Return Me._PNumber
        End Get
        Set
            ' Nullable Equals treats two Nothing values as equal and Nothing as unequal to any
            ' value. For example, setting 0 over Nothing raises both events, while setting Nothing
            ' over Nothing raises none. The doubled comparison with false and then true simply
            ' means "not equal".
            If ((Me._PNumber.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._PNumber = value
                Me.SendPropertyChanged("PNumber")
            End If
        End Set
    End Property
    
    <Column(Storage:="_State", DbType:="Int")>  _
    Public Property State() As System.Nullable(Of Integer)
        Get
            Return Me._State
        End Get
        Set
            If ((Me._State.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._State = value
                Me.SendPropertyChanged("State")
            End If
        End Set
    End Property
    
    <Column(Storage:="_Status", DbType:="Int")>  _
    Public Property Status() As System.Nullable(Of Integer)
        Get
            Return Me._Status
        End Get
        Set
            If ((Me._Status.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._Status = value
                Me.SendPropertyChanged("Status")
            End If
        End Set
    End Property
    
    <Column(Storage:="_NextRun", DbType:="DateTime")>  _
    Public Property NextRun() As System.Nullable(Of DateTime)
        Get
            Return Me._NextRun
        End Get
        Set
            ' DateTime equality compares ticks only and ignores Kind. A new value for the same
            ' instant with a different Kind therefore counts as unchanged, raises no events, and
            ' is not stored.
            If ((Me._NextRun.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._NextRun = value
                Me.SendPropertyChanged("NextRun")
            End If
        End Set
    End Property
    
    <Column(Storage:="_ValidityStartDateTime", DbType:="DateTime")>  _
    Public Property ValidityStartDateTime() As System.Nullable(Of DateTime)
        Get
            Return Me._ValidityStartDateTime
        End Get
        Set
            If ((Me._ValidityStartDateTime.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._ValidityStartDateTime = value
                Me.SendPropertyChanged("ValidityStartDateTime")
            End If
        End Set
    End Property
    
    <Column(Storage:="_ValidityEndDateTime", DbType:="DateTime")>  _
    Public Property ValidityEndDateTime() As System.Nullable(Of DateTime)
        Get
            Return Me._ValidityEndDateTime
        End Get
        Set
            If ((Me._ValidityEndDateTime.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._ValidityEndDateTime = value
                Me.SendPropertyChanged("ValidityEndDateTime")
            End If
        End Set
    End Property
    
    <Column(Storage:="_PerformType", DbType:="Int")>  _
    Public Property PerformType() As System.Nullable(Of Integer)
        Get
            Return Me._PerformType
        End Get
        Set
            If ((Me._PerformType.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._PerformType = value
                Me.SendPropertyChanged("PerformType")
            End If
        End Set
    End Property
    
    <Column(Storage:="_StartActionDateTime", DbType:="DateTime")>  _
    Public Property StartActionDateTime() As System.Nullable(Of DateTime)
        Get
            Return Me._StartActionDateTime
        End Get
        Set
            If ((Me._StartActionDateTime.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._StartActionDateTime = value
                Me.SendPropertyChanged("StartActionDateTime")
            End If
        End Set
    End Property
    
    <Column(Storage:="_Daily", DbType:="Int")>  _
    Public Property Daily() As System.Nullable(Of Integer)
        Get
            Return Me._Daily
        End Get
        Set
            If ((Me._Daily.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._Daily = value
                Me.SendPropertyChanged("Daily")
            End If
        End Set
    End Property
    
    <Column(Storage:="_Weeks", DbType:="Int")>  _
    Public Property Weeks() As System.Nullable(Of Integer)
        Get
            Return Me._Weeks
        End Get
        Set
            If ((Me._Weeks.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._Weeks = value
                Me.SendPropertyChanged("Weeks")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The string columns accept any text. The setter performs no parsing or validation of its
    ''' contents.
    ''' </summary>
    <Column(Storage:="_Weekdays", DbType:="NVarChar(MAX)")>  _
    Public Property Weekdays() As String
        Get
            Return Me._Weekdays
        End Get
        Set
            If (String.Equals(Me._Weekdays, value) = false) Then
                Me.SendPropertyChanging
                Me._Weekdays = value
                Me.SendPropertyChanged("Weekdays")
            End If
        End Set
    End Property
    
    <Column(Storage:="_Months", DbType:="NVarChar(MAX)")>  _
    Public Property Months() As String
        Get
            Return Me._Months
        End Get
        Set
            If (String.Equals(Me._Months, value) = false) Then
                Me.SendPropertyChanging
                Me._Months = value
                Me.SendPropertyChanged("Months")
            End If
        End Set
    End Property
    
    <Column(Storage:="_MonthDay", DbType:="Int")>  _
    Public Property MonthDay() As System.Nullable(Of Integer)
        Get
            Return Me._MonthDay
        End Get
        Set
            If ((Me._MonthDay.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._MonthDay = value
                Me.SendPropertyChanged("MonthDay")
            End If
        End Set
    End Property
    
    <Column(Storage:="_MonthType", DbType:="Int")>  _
    Public Property MonthType() As System.Nullable(Of Integer)
        Get
            Return Me._MonthType
        End Get
        Set
            If ((Me._MonthType.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._MonthType = value
                Me.SendPropertyChanged("MonthType")
            End If
        End Set
    End Property
    
    <Column(Storage:="_MonthDayName", DbType:="Int")>  _
    Public Property MonthDayName() As System.Nullable(Of Integer)
        Get
            Return Me._MonthDayName
        End Get
        Set
            If ((Me._MonthDayName.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._MonthDayName = value
                Me.SendPropertyChanged("MonthDayName")
            End If
        End Set
    End Property
    
    <Column(Storage:="_DeleteSchedule", DbType:="Int")>  _
    Public Property DeleteSchedule() As System.Nullable(Of Integer)
        Get
            Return Me._DeleteSchedule
        End Get
        Set
            If ((Me._DeleteSchedule.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._DeleteSchedule = value
                Me.SendPropertyChanged("DeleteSchedule")
            End If
        End Set
    End Property
    
    <Column(Storage:="_StopSchedule", DbType:="Int")>  _
    Public Property StopSchedule() As System.Nullable(Of Integer)
        Get
            Return Me._StopSchedule
        End Get
        Set
            If ((Me._StopSchedule.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._StopSchedule = value
                Me.SendPropertyChanged("StopSchedule")
            End If
        End Set
    End Property
    
    <Column(Storage:="_StopScheduleHours", DbType:="Int")>  _
    Public Property StopScheduleHours() As System.Nullable(Of Integer)
        Get
            Return Me._StopScheduleHours
        End Get
        Set
            If ((Me._StopScheduleHours.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._StopScheduleHours = value
                Me.SendPropertyChanged("StopScheduleHours")
            End If
        End Set
    End Property
    
    <Column(Storage:="_StopScheduleMinutes", DbType:="Int")>  _
    Public Property StopScheduleMinutes() As System.Nullable(Of Integer)
        Get
            Return Me._StopScheduleMinutes
        End Get
        Set
            If ((Me._StopScheduleMinutes.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._StopScheduleMinutes = value
                Me.SendPropertyChanged("StopScheduleMinutes")
            End If
        End Set
    End Property
    
    <Column(Storage:="_MonthRadio", DbType:="Int")>  _
    Public Property MonthRadio() As System.Nullable(Of Integer)
        Get
            Return Me._MonthRadio
        End Get
        Set
            If ((Me._MonthRadio.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._MonthRadio = value
                Me.SendPropertyChanged("MonthRadio")
            End If
        End Set
    End Property
    
    <Column(Storage:="_Hourly", DbType:="Int")>  _
    Public Property Hourly() As System.Nullable(Of Integer)
        Get
            Return Me._Hourly
        End Get
        Set
            If ((Me._Hourly.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._Hourly = value
                Me.SendPropertyChanged("Hourly")
            End If
        End Set
    End Property
    
    <Column(Storage:="_Eventnumber", DbType:="NVarChar(MAX)")>  _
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
    
    <Column(Storage:="_ExpiredTime", DbType:="DateTime")>  _
    Public Property ExpiredTime() As System.Nullable(Of DateTime)
        Get
            Return Me._ExpiredTime
        End Get
        Set
            If ((Me._ExpiredTime.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._ExpiredTime = value
                Me.SendPropertyChanged("ExpiredTime")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Unlike the other text columns, this one is declared with a maximum length of 100 characters
    ''' instead of MAX.
    ''' </summary>
    <Column(Storage:="_TimeZone", DbType:="NVarChar(100)")>  _
    Public Property TimeZone() As String
        Get
            Return Me._TimeZone
        End Get
        Set
            If (String.Equals(Me._TimeZone, value) = false) Then
                Me.SendPropertyChanging
                Me._TimeZone = value
                Me.SendPropertyChanged("TimeZone")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Name gives the column name wrapped in brackets so that the generated SQL quotes it as an
    ''' identifier, while the property keeps the plain name Log.
    ''' </summary>
    <Column(Name:="[Log]", Storage:="_Log", DbType:="Int")>  _
    Public Property Log() As System.Nullable(Of Integer)
        Get
            Return Me._Log
        End Get
        Set
            ' The comparison follows the same Nullable rule as the other integer columns, so
            ' switching between Nothing and 0 counts as a change.
            If ((Me._Log.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._Log = value
                Me.SendPropertyChanged("Log")
            End If
        End Set
    End Property
    
    <Column(Storage:="_Enabled", DbType:="Int")>  _
    Public Property Enabled() As System.Nullable(Of Integer)
        Get
            Return Me._Enabled
        End Get
        Set
            If ((Me._Enabled.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._Enabled = value
                Me.SendPropertyChanged("Enabled")
            End If
        End Set
    End Property
    
    <Column(Storage:="_WeeklyType", DbType:="Int")>  _
    Public Property WeeklyType() As System.Nullable(Of Integer)
        Get
            Return Me._WeeklyType
        End Get
        Set
            If ((Me._WeeklyType.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._WeeklyType = value
                Me.SendPropertyChanged("WeeklyType")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Nullable date, compared by ticks like the other DateTime columns.
    ''' </summary>
    <Column(Storage:="_WeeklyEndTime", DbType:="DateTime")>  _
    Public Property WeeklyEndTime() As System.Nullable(Of DateTime)
        Get
            Return Me._WeeklyEndTime
        End Get
        Set
            If ((Me._WeeklyEndTime.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._WeeklyEndTime = value
                Me.SendPropertyChanged("WeeklyEndTime")
            End If
        End Set
    End Property
    
    <Column(Storage:="_WeeklyMinutes", DbType:="Int")>  _
    Public Property WeeklyMinutes() As System.Nullable(Of Integer)
        Get
            Return Me._WeeklyMinutes
        End Get
        Set
            ' This is the last column setter. It follows the same compare, changing, store,
            ' changed order as every column above it.
            If ((Me._WeeklyMinutes.Equals(value) = false) _
                        = true) Then
                Me.SendPropertyChanging
                Me._WeeklyMinutes = value
                Me.SendPropertyChanged("WeeklyMinutes")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The one-to-many link joins this plan's Number to the ScheduleNumber of each relation row.
    ''' LINQ to SQL fills the set from that join when it is read.
    ''' </summary>
    <Association(Name:="SchedulePlan_TBL_ScheduleCategories_Relation", Storage:="_TBL_ScheduleCategories_Relations", ThisKey:="Number", OtherKey:="ScheduleNumber")>  _
    Public Property TBL_ScheduleCategories_Relations() As EntitySet(Of TBL_ScheduleCategories_Relation)
        Get
            Return Me._TBL_ScheduleCategories_Relations
        End Get
        Set
            ' Assign replaces the contents of the existing set instead of swapping in the caller's
            ' collection. The instance built in the constructor, with its attach and detach
            ' callbacks, therefore stays in place.
            Me._TBL_ScheduleCategories_Relations.Assign(value)
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raising the event is skipped when nothing has subscribed. The method is Overridable, so a
    ''' subclass can add its own work before or instead of the notification.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' A new argument object is created for each call so that it can carry the name of the property
    ''' that changed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    ''' <summary>
    ''' The set calls this when a child is added. Raising changing first lets a tracker record this
    ''' plan's state. Pointing the child's SchedulePlan property at this object then keeps both
    ''' sides of the association in agreement.
    ''' </summary>
    Private Sub attach_TBL_ScheduleCategories_Relations(ByVal entity As TBL_ScheduleCategories_Relation)
        Me.SendPropertyChanging
        entity.SchedulePlan = Me
    End Sub
    
    ''' <summary>
    ''' The set calls this when a child is removed. It raises changing on this plan and then clears
    ''' the child's SchedulePlan, leaving the child with no parent reference on its side.
    ''' </summary>
    Private Sub detach_TBL_ScheduleCategories_Relations(ByVal entity As TBL_ScheduleCategories_Relation)
        Me.SendPropertyChanging
        entity.SchedulePlan = Nothing
    End Sub
End Class
