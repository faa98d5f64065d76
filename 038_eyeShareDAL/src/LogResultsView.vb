' Maps rows of the database view dbo.LogResultsView to objects for LINQ to SQL queries. Each
' Column attribute points Storage at a private field. When a DataContext materializes a row, it
' fills those fields directly, so the public setters run only when application code assigns a
' value. No member is marked IsPrimaryKey and the class raises no change notifications, so
' instances serve as read results rather than tracked, updatable entities. Nullable value types
' and String fields mirror columns that may be NULL; only Number is declared NOT NULL.
Imports System.Data
Imports System.Data.Linq.Mapping
Imports System.Data.Linq
''' <summary>
''' No Column attribute in this class gives a Name, so each property name doubles as the view's
''' column name. Renaming a property breaks queries against the view unless Name:= is added to keep
''' the old column spelling.
''' </summary>
<Table(Name:="dbo.LogResultsView")>
Public Class LogResultsView
    ''' <summary>
    ''' _Number is a plain Integer, not Nullable, matching the NOT NULL column mapped below. A fresh
    ''' instance starts at 0, and a NULL coming from the view could not be stored in this field.
    ''' </summary>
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

    ''' <summary>
    ''' _Result uses the Binary type from System.Data.Linq, which is why that namespace is imported
    ''' alongside the mapping attributes.
    ''' </summary>
    Private _Result As System.Data.Linq.Binary

    Private _FName As String

    Private _LName As String

    Private _Dname As String

    Private _Mname As String

    Private _Ugname As String

    Private _Expr1 As System.Nullable(Of Integer)

    ''' <summary>
    ''' Number is the only column declared NOT NULL. The DbType text describes the column to LINQ to
    ''' SQL and adds no check inside this setter.
    ''' </summary>
    <Column(Storage:="_Number", DbType:="Int NOT NULL")>
    Public Property Number() As Integer
        Get
            Return Me._Number
        End Get
        Set(ByVal value As Integer)
            ' The guard only skips assigning an identical value. Because nothing observes changes,
            ' the setter behaves like a plain assignment, and assigning Nothing to this Integer
            ' stores 0.
            If (Me._Number <> value) Then
                Me._Number = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' NVarChar(32) is one of only two sized string columns here, the other being ActivityGuid. The
    ''' setter accepts any length, so a longer value is only rejected if it ever reaches the
    ''' database.
    ''' </summary>
    <Column(Storage:="_Eventnumber", DbType:="NVarChar(32)")>
    Public Property Eventnumber() As String
        Get
            Return Me._Eventnumber
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals returns True when both sides are Nothing and compares
            ' ordinally and case-sensitively. Changing only letter case therefore counts as a
            ' change, and Nothing versus an empty string also differs.
            If (String.Equals(Me._Eventnumber, value) = False) Then
                Me._Eventnumber = value
            End If
        End Set
    End Property

    <Column(Storage:="_Linenumber", DbType:="Int")>
    Public Property Linenumber() As System.Nullable(Of Integer)
        Get
            Return Me._Linenumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' Nullable.Equals treats two empty values as equal and an empty value as different
            ' from any number. For example, a current Nothing and an incoming 0 are unequal, so 0
            ' is stored.
            If (Me._Linenumber.Equals(value) = False) Then
                Me._Linenumber = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date1 and Time1 map to two separate DateTime columns. Each arrives as a full date-and-time
    ''' value, and nothing in this class combines them.
    ''' </summary>
    <Column(Storage:="_Date1", DbType:="DateTime")>
    Public Property Date1() As System.Nullable(Of Date)
        Get
            Return Me._Date1
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' The comparison uses the full DateTime ticks. Two values that differ by one
            ' millisecond are unequal, so the newer one is stored.
            If (Me._Date1.Equals(value) = False) Then
                Me._Date1 = value
            End If
        End Set
    End Property

    <Column(Storage:="_Time1", DbType:="DateTime")>
    Public Property Time1() As System.Nullable(Of Date)
        Get
            Return Me._Time1
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._Time1.Equals(value) = False) Then
                Me._Time1 = value
            End If
        End Set
    End Property

    <Column(Storage:="_Eventtype", DbType:="Int")>
    Public Property Eventtype() As System.Nullable(Of Integer)
        Get
            Return Me._Eventtype
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Eventtype.Equals(value) = False) Then
                Me._Eventtype = value
            End If
        End Set
    End Property

    <Column(Storage:="_Sourcemodule", DbType:="Int")>
    Public Property Sourcemodule() As System.Nullable(Of Integer)
        Get
            Return Me._Sourcemodule
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Sourcemodule.Equals(value) = False) Then
                Me._Sourcemodule = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The NVarChar(MAX) columns from here through Emailbody are unbounded text. These properties
    ''' keep whatever string the row holds, including Nothing for NULL.
    ''' </summary>
    <Column(Storage:="_Emailfrom", DbType:="NVarChar(MAX)")>
    Public Property Emailfrom() As String
        Get
            Return Me._Emailfrom
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Emailfrom, value) = False) Then
                Me._Emailfrom = value
            End If
        End Set
    End Property

    <Column(Storage:="_Emailto", DbType:="NVarChar(MAX)")>
    Public Property Emailto() As String
        Get
            Return Me._Emailto
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Emailto, value) = False) Then
                Me._Emailto = value
            End If
        End Set
    End Property

    <Column(Storage:="_Emailsubject", DbType:="NVarChar(MAX)")>
    Public Property Emailsubject() As String
        Get
            Return Me._Emailsubject
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Emailsubject, value) = False) Then
                Me._Emailsubject = value
            End If
        End Set
    End Property

    <Column(Storage:="_Emailbody", DbType:="NVarChar(MAX)")>
    Public Property Emailbody() As String
        Get
            Return Me._Emailbody
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Emailbody, value) = False) Then
                Me._Emailbody = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Status and the Int columns after it use the same Nullable guard. Callers must check HasValue
    ''' before reading Value, because a NULL column leaves the property empty.
    ''' </summary>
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

    <Column(Storage:="_Targetmodule", DbType:="Int")>
    Public Property Targetmodule() As System.Nullable(Of Integer)
        Get
            Return Me._Targetmodule
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Targetmodule.Equals(value) = False) Then
                Me._Targetmodule = value
            End If
        End Set
    End Property

    <Column(Storage:="_Remark1", DbType:="NVarChar(MAX)")>
    Public Property Remark1() As String
        Get
            Return Me._Remark1
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Remark1, value) = False) Then
                Me._Remark1 = value
            End If
        End Set
    End Property

    <Column(Storage:="_Rulenumber", DbType:="NVarChar(MAX)")>
    Public Property Rulenumber() As String
        Get
            Return Me._Rulenumber
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Rulenumber, value) = False) Then
                Me._Rulenumber = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unumber through Dnumber are five nullable Int columns mapped purely by name, so the view
    ''' must expose columns spelled exactly this way.
    ''' </summary>
    <Column(Storage:="_Unumber", DbType:="Int")>
    Public Property Unumber() As System.Nullable(Of Integer)
        Get
            Return Me._Unumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Unumber.Equals(value) = False) Then
                Me._Unumber = value
            End If
        End Set
    End Property

    <Column(Storage:="_Ugnumber", DbType:="Int")>
    Public Property Ugnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Ugnumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Ugnumber.Equals(value) = False) Then
                Me._Ugnumber = value
            End If
        End Set
    End Property

    <Column(Storage:="_Mnumber", DbType:="Int")>
    Public Property Mnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Mnumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Mnumber.Equals(value) = False) Then
                Me._Mnumber = value
            End If
        End Set
    End Property

    <Column(Storage:="_Mgnumber", DbType:="Int")>
    Public Property Mgnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Mgnumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Mgnumber.Equals(value) = False) Then
                Me._Mgnumber = value
            End If
        End Set
    End Property

    <Column(Storage:="_Dnumber", DbType:="Int")>
    Public Property Dnumber() As System.Nullable(Of Integer)
        Get
            Return Me._Dnumber
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Dnumber.Equals(value) = False) Then
                Me._Dnumber = value
            End If
        End Set
    End Property

    <Column(Storage:="_Showlog", DbType:="Int")>
    Public Property Showlog() As System.Nullable(Of Integer)
        Get
            Return Me._Showlog
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Showlog.Equals(value) = False) Then
                Me._Showlog = value
            End If
        End Set
    End Property

    <Column(Storage:="_Tmanswer", DbType:="NVarChar(MAX)")>
    Public Property Tmanswer() As String
        Get
            Return Me._Tmanswer
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Tmanswer, value) = False) Then
                Me._Tmanswer = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Waitforrespondtime is mapped as text, not as a number or DateTime. Callers receive the raw
    ''' string, and any conversion is theirs to do.
    ''' </summary>
    <Column(Storage:="_Waitforrespondtime", DbType:="NVarChar(MAX)")>
    Public Property Waitforrespondtime() As String
        Get
            Return Me._Waitforrespondtime
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Waitforrespondtime, value) = False) Then
                Me._Waitforrespondtime = value
            End If
        End Set
    End Property

    <Column(Storage:="_Object_Number", DbType:="Int")>
    Public Property Object_Number() As System.Nullable(Of Integer)
        Get
            Return Me._Object_Number
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Object_Number.Equals(value) = False) Then
                Me._Object_Number = value
            End If
        End Set
    End Property

    <Column(Storage:="_Incident_Number", DbType:="Int")>
    Public Property Incident_Number() As System.Nullable(Of Integer)
        Get
            Return Me._Incident_Number
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Incident_Number.Equals(value) = False) Then
                Me._Incident_Number = value
            End If
        End Set
    End Property

    <Column(Storage:="_Object_Type", DbType:="Int")>
    Public Property Object_Type() As System.Nullable(Of Integer)
        Get
            Return Me._Object_Type
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Object_Type.Equals(value) = False) Then
                Me._Object_Type = value
            End If
        End Set
    End Property

    <Column(Storage:="_Object_Name", DbType:="NVarChar(MAX)")>
    Public Property Object_Name() As String
        Get
            Return Me._Object_Name
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Object_Name, value) = False) Then
                Me._Object_Name = value
            End If
        End Set
    End Property

    <Column(Storage:="_WorkflowID", DbType:="Int")>
    Public Property WorkflowID() As System.Nullable(Of Integer)
        Get
            Return Me._WorkflowID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._WorkflowID.Equals(value) = False) Then
                Me._WorkflowID = value
            End If
        End Set
    End Property

    <Column(Storage:="_WorkflowName", DbType:="NVarChar(MAX)")>
    Public Property WorkflowName() As String
        Get
            Return Me._WorkflowName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._WorkflowName, value) = False) Then
                Me._WorkflowName = value
            End If
        End Set
    End Property

    <Column(Storage:="_BranchName", DbType:="NVarChar(MAX)")>
    Public Property BranchName() As String
        Get
            Return Me._BranchName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BranchName, value) = False) Then
                Me._BranchName = value
            End If
        End Set
    End Property

    <Column(Storage:="_ActivityName", DbType:="NVarChar(MAX)")>
    Public Property ActivityName() As String
        Get
            Return Me._ActivityName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ActivityName, value) = False) Then
                Me._ActivityName = value
            End If
        End Set
    End Property

    <Column(Storage:="_Site", DbType:="Int")>
    Public Property Site() As System.Nullable(Of Integer)
        Get
            Return Me._Site
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Site.Equals(value) = False) Then
                Me._Site = value
            End If
        End Set
    End Property

    <Column(Storage:="_ResultType", DbType:="Int")>
    Public Property ResultType() As System.Nullable(Of Integer)
        Get
            Return Me._ResultType
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._ResultType.Equals(value) = False) Then
                Me._ResultType = value
            End If
        End Set
    End Property

    <Column(Storage:="_TagName", DbType:="NVarChar(MAX)")>
    Public Property TagName() As String
        Get
            Return Me._TagName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TagName, value) = False) Then
                Me._TagName = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastModify is a nullable DateTime whose setter uses the same tick-level comparison as Date1.
    ''' </summary>
    <Column(Storage:="_LastModify", DbType:="DateTime")>
    Public Property LastModify() As System.Nullable(Of Date)
        Get
            Return Me._LastModify
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If (Me._LastModify.Equals(value) = False) Then
                Me._LastModify = value
            End If
        End Set
    End Property

    <Column(Storage:="_RecordOrder", DbType:="Int")>
    Public Property RecordOrder() As System.Nullable(Of Integer)
        Get
            Return Me._RecordOrder
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._RecordOrder.Equals(value) = False) Then
                Me._RecordOrder = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' ActivityGuid is stored as NVarChar(100) text rather than a uniqueidentifier. Comparisons in
    ''' the setter guard are therefore ordinal string comparisons and are case-sensitive.
    ''' </summary>
    <Column(Storage:="_ActivityGuid", DbType:="NVarChar(100)")>
    Public Property ActivityGuid() As String
        Get
            Return Me._ActivityGuid
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ActivityGuid, value) = False) Then
                Me._ActivityGuid = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' UpdateCheck.Never keeps Result out of the optimistic-concurrency WHERE clause, which matters
    ''' because SQL Server cannot compare image values. Every other column keeps the default check.
    ''' </summary>
    <Column(Storage:="_Result", DbType:="Image", UpdateCheck:=UpdateCheck.Never)>
    Public Property Result() As System.Data.Linq.Binary
        Get
            Return Me._Result
        End Get
        Set(ByVal value As System.Data.Linq.Binary)
            ' Object.Equals is used because Binary is a reference type. It returns True when both
            ' sides are Nothing, False when only one is, and otherwise defers to Binary's own
            ' Equals.
            If (Object.Equals(Me._Result, value) = False) Then
                Me._Result = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' FName through Ugname are unbounded text columns that use the same null-aware, case-sensitive
    ''' guard as the other strings.
    ''' </summary>
    <Column(Storage:="_FName", DbType:="NVarChar(MAX)")>
    Public Property FName() As String
        Get
            Return Me._FName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._FName, value) = False) Then
                Me._FName = value
            End If
        End Set
    End Property

    <Column(Storage:="_LName", DbType:="NVarChar(MAX)")>
    Public Property LName() As String
        Get
            Return Me._LName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._LName, value) = False) Then
                Me._LName = value
            End If
        End Set
    End Property

    <Column(Storage:="_Dname", DbType:="NVarChar(MAX)")>
    Public Property Dname() As String
        Get
            Return Me._Dname
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Dname, value) = False) Then
                Me._Dname = value
            End If
        End Set
    End Property

    <Column(Storage:="_Mname", DbType:="NVarChar(MAX)")>
    Public Property Mname() As String
        Get
            Return Me._Mname
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Mname, value) = False) Then
                Me._Mname = value
            End If
        End Set
    End Property

    <Column(Storage:="_Ugname", DbType:="NVarChar(MAX)")>
    Public Property Ugname() As String
        Get
            Return Me._Ugname
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Ugname, value) = False) Then
                Me._Ugname = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Expr1 is an Int column whose property name is used as the column name. Renaming the property
    ''' without adding Name:= would break queries against the view.
    ''' </summary>
    <Column(Storage:="_Expr1", DbType:="Int")>
    Public Property Expr1() As System.Nullable(Of Integer)
        Get
            Return Me._Expr1
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            If (Me._Expr1.Equals(value) = False) Then
                Me._Expr1 = value
            End If
        End Set
    End Property
End Class
