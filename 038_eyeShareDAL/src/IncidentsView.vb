' Maps each row of dbo.IncidentsView onto a plain LINQ to SQL entity. Every column attribute names
' a private field as its Storage, so when a query materializes rows the values are written
' straight into those fields and the setters are skipped. No member is marked IsPrimaryKey and the
' class raises no change notifications, so a DataContext cannot insert, update or delete through
' these objects. The setters only take effect when code fills an instance by hand.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' The Name must match the database object exactly, because LINQ to SQL uses it as written in every
''' query it generates for this class.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.IncidentsView")>  _
Public Class IncidentsView
    
#Region "Private Fields"

	''' <summary>
	''' These fields are the targets of the Storage names below. Renaming one without changing the
	''' matching Storage string makes the mapping fail at runtime.
	''' </summary>
	Private _Number As Integer

	''' <summary>
	''' Fields for columns that allow NULL are Nullable. Reading a NULL into a plain Integer field
	''' such as _Number would throw during materialization, which is why only the NOT NULL column
	''' uses Integer.
	''' </summary>
	Private _DateOpen As Nullable(Of Date)

	Private _Eventnumber As String

	Private _Theevent As String

	Private _Severity As Nullable(Of Integer)

	Private _State1 As Nullable(Of Integer)

	Private _Last_update_date As Nullable(Of Date)

	Private _IsProblem As Nullable(Of Integer)

	Private _TTRAVG As Nullable(Of Integer)

	Private _Object_Name As String

	Private _Class_Name As String

	Private _Object_Type As Nullable(Of Integer)

	Private _Site As Nullable(Of Integer)

	Private _CurrentHistoryID As Nullable(Of Integer)

	Private _RemarkNumber As Nullable(Of Integer)

#End Region
    
    ''' <summary>
    ''' The parameterless constructor lets LINQ to SQL create an instance before it fills the
    ''' fields.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
#Region "Database Columns"

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Number", DbType:="Int NOT NULL")> _
    Public Property Number() As Integer
        Get
            Return Me._Number
        End Get
        Set
            ' The value is compared before it is assigned. Since this class sends no
            ' notifications, an equal value just leaves the field as it was.
            If ((Me._Number = value) _
                        = false) Then
                Me._Number = value
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DateOpen", DbType:="DateTime")>  _
    Public Property DateOpen() As Nullable(Of Date)
        Get
            Return Me._DateOpen
        End Get
        Set
            ' Nullable(Of Date).Equals treats two Nothing values as equal and Nothing versus a
            ' date as different. Setting Nothing over Nothing therefore does nothing, while a date
            ' over Nothing is stored.
            If (Me._DateOpen.Equals(value) = false) Then
                Me._DateOpen = value
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Eventnumber", DbType:="NVarChar(30)")>  _
    Public Property Eventnumber() As String
        Get
            Return Me._Eventnumber
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side without throwing. Its
            ' comparison is ordinal and case-sensitive, so "ab" over "AB" is stored.
            If (String.Equals(Me._Eventnumber, value) = false) Then
                Me._Eventnumber = value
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
                Me._Theevent = value
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Severity", DbType:="Int")>  _
    Public Property Severity() As Nullable(Of Integer)
        Get
            Return Me._Severity
        End Get
        Set
            ' With _Severity at Nothing and value 3, Equals returns False and 3 is stored. Setting
            ' 3 again finds the two equal and skips the assignment.
            If (Me._Severity.Equals(value) = false) Then
                Me._Severity = value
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
                Me._State1 = value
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
                Me._Last_update_date = value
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
                Me._IsProblem = value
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
                Me._TTRAVG = value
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
                Me._Object_Name = value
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
                Me._Class_Name = value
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
                Me._Object_Type = value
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
                Me._Site = value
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
                Me._CurrentHistoryID = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A new column needs a field, a Storage string that names it, and a Nullable type if the
    ''' column allows NULL.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RemarkNumber", DbType:="Int")>  _
    Public Property RemarkNumber() As Nullable(Of Integer)
        Get
            Return Me._RemarkNumber
        End Get
        Set
            If (Me._RemarkNumber.Equals(value) = false) Then
                Me._RemarkNumber = value
            End If
        End Set
    End Property

#End Region

End Class
