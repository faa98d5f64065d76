' Maps rows of the database view dbo.SchedulerView to objects for LINQ to SQL queries, following
' the same pattern as LogResultsView. Each Column attribute points Storage at a private field, so
' materialized rows fill the fields directly while the setters serve application code. Only Number
' is declared NOT NULL; every other column is a nullable Integer, a nullable Date or a String. No
' member is marked as a primary key and no change events are raised, so instances are read
' snapshots. Only System.Data.Linq.Mapping is imported because no Binary column appears.
Imports System.Data.Linq.Mapping

''' <summary>
''' Property names double as column names wherever Name is omitted, so the view's column spellings
''' must match them exactly.
''' </summary>
<Table(Name:="dbo.SchedulerView")>
Public Class SchedulerView
    ''' <summary>
    ''' _Number is a plain Integer matching the NOT NULL column; a new instance holds 0 until a row
    ''' or caller sets it.
    ''' </summary>
    Private _Number As Integer

    Private _Name As String

    Private _Description As String

    Private _PName As String

    Private _State As System.Nullable(Of Integer)

    Private _Status As System.Nullable(Of Integer)

    ''' <summary>
    ''' The DateTime columns NextRun, ValidityStartDateTime, ValidityEndDateTime,
    ''' StartActionDateTime and ExpiredTime arrive exactly as stored. This class applies no
    ''' time-zone conversion, even though a separate TimeZone column exists.
    ''' </summary>
    Private _NextRun As System.Nullable(Of Date)

    Private _ValidityStartDateTime As System.Nullable(Of Date)

    Private _ValidityEndDateTime As System.Nullable(Of Date)

    Private _PerformType As System.Nullable(Of Integer)

    Private _StartActionDateTime As System.Nullable(Of Date)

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

    Private _ExpiredTime As System.Nullable(Of Date)

    Private _TimeZone As String

    Private _Log As System.Nullable(Of Integer)

    Private _Enabled As System.Nullable(Of Integer)

    Private _WorkFlowState As System.Nullable(Of Integer)

    ''' <summary>
    ''' Number is the only NOT NULL column. Assigning Nothing to this Integer stores 0 instead of
    ''' leaving it empty.
    ''' </summary>
    <Column(Storage:="_Number", DbType:="Int NOT NULL")>
    Public Property Number() As Integer
        Get
            Return Me._Number
        End Get
        Set(ByVal value As Integer)
            ' The guard only avoids re-assigning an equal value. With no change tracking, it has
            ' no other visible effect.
            If (Me._Number <> value) Then
                Me._Number = value
            End If
        End Set
    End Property

    <Column(Storage:="_Name", DbType:="NVarChar(MAX)")>
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            ' String.Equals is null-aware and case-sensitive: Nothing equals Nothing, but "a" and
            ' "A" differ, so the second is stored.
            If (String.Equals(Me._Name, value) = False) Then
                Me._Name = value
            End If
        End Set
    End Property

    <Column(Storage:="_Description", DbType:="NVarChar(MAX)")>
    Public Property Description() As String
        Get
            Return Me._Description
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Description, value) = False) Then
                Me._Description = value
            End If
        End Set
    End Property

    <Column(Storage:="_PName", DbType:="NVarChar(MAX)")>
    Public Property PName() As String
        Get
            Return Me._PName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._PName, value) = False) Then
                Me._PName = value
            End If
        End Set
    End Property

    <Column(Storage:="_State", DbType:="Int")>
    Public Property State() As System.Nullable(Of Integer)
        Get
            Return Me._State
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' Nullable.Equals makes an empty value equal only to another empty value. A current 0
            ' and an incoming Nothing differ, so the field becomes Nothing.
            If (Me._State.Equals(value) = False) Then
                Me._State = value
            End If
        End Set
    End Property

    <Column(Storage:="_Status", DbType:="Int")>
    Public Property Status() As System.Nullable(Of Integer)
        Get
            Return Me._Status
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Status.Equals(value) = False) Then
                Me._Status = value
            End If
        End Set
    End Property

    <Column(Storage:="_NextRun", DbType:="DateTime")>
    Public Property NextRun() As System.Nullable(Of Date)
        Get
            Return Me._NextRun
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' DateTime equality compares ticks, so two values one second apart are unequal and the
            ' incoming one replaces the old.
            If (Me._NextRun.Equals(value) = False) Then
                Me._NextRun = value
            End If
        End Set
    End Property

    <Column(Storage:="_ValidityStartDateTime", DbType:="DateTime")>
    Public Property ValidityStartDateTime() As System.Nullable(Of Date)
        Get
            Return Me._ValidityStartDateTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._ValidityStartDateTime.Equals(value) = False) Then
                Me._ValidityStartDateTime = value
            End If
        End Set
    End Property

    <Column(Storage:="_ValidityEndDateTime", DbType:="DateTime")>
    Public Property ValidityEndDateTime() As System.Nullable(Of Date)
        Get
            Return Me._ValidityEndDateTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._ValidityEndDateTime.Equals(value) = False) Then
                Me._ValidityEndDateTime = value
            End If
        End Set
    End Property

    <Column(Storage:="_PerformType", DbType:="Int")>
    Public Property PerformType() As System.Nullable(Of Integer)
        Get
            Return Me._PerformType
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._PerformType.Equals(value) = False) Then
                Me._PerformType = value
            End If
        End Set
    End Property

    <Column(Storage:="_StartActionDateTime", DbType:="DateTime")>
    Public Property StartActionDateTime() As System.Nullable(Of Date)
        Get
            Return Me._StartActionDateTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._StartActionDateTime.Equals(value) = False) Then
                Me._StartActionDateTime = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Daily, Weeks and Hourly are nullable Int columns. This class does no range checking, so any
    ''' integer or Nothing is accepted.
    ''' </summary>
    <Column(Storage:="_Daily", DbType:="Int")>
    Public Property Daily() As System.Nullable(Of Integer)
        Get
            Return Me._Daily
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Daily.Equals(value) = False) Then
                Me._Daily = value
            End If
        End Set
    End Property

    <Column(Storage:="_Weeks", DbType:="Int")>
    Public Property Weeks() As System.Nullable(Of Integer)
        Get
            Return Me._Weeks
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Weeks.Equals(value) = False) Then
                Me._Weeks = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Weekdays and Months are text columns rather than integers. Any list or code format inside
    ''' them is left for callers to parse.
    ''' </summary>
    <Column(Storage:="_Weekdays", DbType:="NVarChar(MAX)")>
    Public Property Weekdays() As String
        Get
            Return Me._Weekdays
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Weekdays, value) = False) Then
                Me._Weekdays = value
            End If
        End Set
    End Property

    <Column(Storage:="_Months", DbType:="NVarChar(MAX)")>
    Public Property Months() As String
        Get
            Return Me._Months
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Months, value) = False) Then
                Me._Months = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' MonthDay, MonthType, MonthDayName and MonthRadio are all nullable Int columns mapped by
    ''' name, with no validation here.
    ''' </summary>
    <Column(Storage:="_MonthDay", DbType:="Int")>
    Public Property MonthDay() As System.Nullable(Of Integer)
        Get
            Return Me._MonthDay
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._MonthDay.Equals(value) = False) Then
                Me._MonthDay = value
            End If
        End Set
    End Property

    <Column(Storage:="_MonthType", DbType:="Int")>
    Public Property MonthType() As System.Nullable(Of Integer)
        Get
            Return Me._MonthType
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._MonthType.Equals(value) = False) Then
                Me._MonthType = value
            End If
        End Set
    End Property

    <Column(Storage:="_MonthDayName", DbType:="Int")>
    Public Property MonthDayName() As System.Nullable(Of Integer)
        Get
            Return Me._MonthDayName
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._MonthDayName.Equals(value) = False) Then
                Me._MonthDayName = value
            End If
        End Set
    End Property

    <Column(Storage:="_DeleteSchedule", DbType:="Int")>
    Public Property DeleteSchedule() As System.Nullable(Of Integer)
        Get
            Return Me._DeleteSchedule
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._DeleteSchedule.Equals(value) = False) Then
                Me._DeleteSchedule = value
            End If
        End Set
    End Property

    <Column(Storage:="_StopSchedule", DbType:="Int")>
    Public Property StopSchedule() As System.Nullable(Of Integer)
        Get
            Return Me._StopSchedule
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._StopSchedule.Equals(value) = False) Then
                Me._StopSchedule = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' StopScheduleHours and StopScheduleMinutes are separate Int columns. Nothing here combines
    ''' them into a TimeSpan or limits their ranges.
    ''' </summary>
    <Column(Storage:="_StopScheduleHours", DbType:="Int")>
    Public Property StopScheduleHours() As System.Nullable(Of Integer)
        Get
            Return Me._StopScheduleHours
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._StopScheduleHours.Equals(value) = False) Then
                Me._StopScheduleHours = value
            End If
        End Set
    End Property

    <Column(Storage:="_StopScheduleMinutes", DbType:="Int")>
    Public Property StopScheduleMinutes() As System.Nullable(Of Integer)
        Get
            Return Me._StopScheduleMinutes
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._StopScheduleMinutes.Equals(value) = False) Then
                Me._StopScheduleMinutes = value
            End If
        End Set
    End Property

    <Column(Storage:="_MonthRadio", DbType:="Int")>
    Public Property MonthRadio() As System.Nullable(Of Integer)
        Get
            Return Me._MonthRadio
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._MonthRadio.Equals(value) = False) Then
                Me._MonthRadio = value
            End If
        End Set
    End Property

    <Column(Storage:="_Hourly", DbType:="Int")>
    Public Property Hourly() As System.Nullable(Of Integer)
        Get
            Return Me._Hourly
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Hourly.Equals(value) = False) Then
                Me._Hourly = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Eventnumber is NVarChar(MAX) here but NVarChar(32) in LogResultsView. Code that copies
    ''' values between the two should expect this side to hold the wider text.
    ''' </summary>
    <Column(Storage:="_Eventnumber", DbType:="NVarChar(MAX)")>
    Public Property Eventnumber() As String
        Get
            Return Me._Eventnumber
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Eventnumber, value) = False) Then
                Me._Eventnumber = value
            End If
        End Set
    End Property

    <Column(Storage:="_ExpiredTime", DbType:="DateTime")>
    Public Property ExpiredTime() As System.Nullable(Of Date)
        Get
            Return Me._ExpiredTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._ExpiredTime.Equals(value) = False) Then
                Me._ExpiredTime = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' TimeZone is plain text of up to 100 characters per the mapping. It is not converted to a
    ''' TimeZoneInfo or applied to the dates in this class.
    ''' </summary>
    <Column(Storage:="_TimeZone", DbType:="NVarChar(100)")>
    Public Property TimeZone() As String
        Get
            Return Me._TimeZone
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TimeZone, value) = False) Then
                Me._TimeZone = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The bracketed name is emitted as a quoted identifier in generated SQL. This keeps the column
    ''' distinct from the built-in T-SQL LOG function, while the property itself stays named Log.
    ''' </summary>
    <Column(Name:="[Log]", Storage:="_Log", DbType:="Int")> _
    Public Property Log() As System.Nullable(Of Integer)
        Get
            Return Me._Log
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Log.Equals(value) = False) Then
                Me._Log = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Enabled is an Int, not a Boolean, so callers compare numbers. Nothing means the column was
    ''' NULL, which is not the same as 0.
    ''' </summary>
    <Column(Storage:="_Enabled", DbType:="Int")>
    Public Property Enabled() As System.Nullable(Of Integer)
        Get
            Return Me._Enabled
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Enabled.Equals(value) = False) Then
                Me._Enabled = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' WorkFlowState follows the same nullable Int mapping and guard as the other integer columns.
    ''' </summary>
    <Column(Storage:="_WorkFlowState", DbType:="Int")>
    Public Property WorkFlowState() As System.Nullable(Of Integer)
        Get
            Return Me._WorkFlowState
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._WorkFlowState.Equals(value) = False) Then
                Me._WorkFlowState = value
            End If
        End Set
    End Property
End Class
