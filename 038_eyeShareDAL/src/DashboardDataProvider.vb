' Provides LINQ to SQL helpers for a dashboard data context. One helper looks up a row of any
' mapped entity by its single primary key. Another duplicates a row under a unique name.
' CopyAndInsertObject fetches the row through GetByPk, deep-copies it with Clone, then tests
' candidate names with generated equality predicates until none matches, and finally inserts and
' submits the copy. The shared ConnectionString must be set before GetDashBoardData builds a
' context.
Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.IO
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Runtime.Serialization

Public Class DashboardDataProvider

    Public Shared Property ConnectionString() As String


#Region "DataObjects Methods"


    Public Shared Function GetDashBoardData() As DashboardDataAccessContext
        Return New DashboardDataAccessContext(ConnectionString)
    End Function

    Public Shared Function GetByPk(Of T As Class)(context As DataContext, pk As Object) As T
        Dim table As Table(Of T) = context.GetTable(Of T)()
        Dim mTable = context.Mapping.GetTable(GetType(T))

        ' SingleOrDefault throws when the mapped row type has more than one primary-key member, so
        ' composite keys cannot be looked up here.
        Dim primKey As MetaDataMember = (From p In mTable.RowType.DataMembers Where p.IsPrimaryKey).SingleOrDefault()
        If primKey Is Nothing Then
            Throw New Exception(String.Format("Table {0} does not contain a Primary Key field", mTable.TableName))
        End If

        Dim e = Expression.Parameter(GetType(T), "e")
        ' Expression.Constant takes the runtime type of pk, and Expression.Equal needs it to match
        ' the key property's type, so an Integer key needs an Integer argument.
        Dim eq = Expression.Equal(Expression.Property(e, primKey.Name), Expression.Constant(pk))
        Dim ex = Expression.Lambda(Of Func(Of T, Boolean))(eq, New ParameterExpression() {e})
        Return table.SingleOrDefault(ex)
    End Function

    Public Shared Function CopyAndInsertObject(Of T As Class)(context As DataContext, pk As Object, nameColName As String, Optional suffix As String = " Copy") As T
        ' The key is parsed to Int32 here, so this path works only for integer keys.
        Dim obj = GetByPk(Of T)(context, Int32.Parse(CStr(pk)))

        Dim newObj = Clone(obj)
        Dim pi = newObj.[GetType]().GetProperty(nameColName)
        Dim firstName As String = pi.GetValue(newObj, Nothing).ToString()

        Dim table As Table(Of T) = context.GetTable(Of T)()
        Dim mTable = context.Mapping.GetTable(GetType(T))

        Dim nameCol As MetaDataMember = (From p In mTable.RowType.DataMembers Where p.Name = nameColName).SingleOrDefault()

        Dim e = Expression.Parameter(GetType(T), "e")

        Dim isUnique As Boolean = False
        Dim counter As Integer = 0
        Dim testName As String = firstName
        ' Example: copying "Sales" when "Sales" and "Sales Copy1" exist yields "Sales Copy2". Each
        ' candidate is built from the original name, so suffixes never stack.
        While Not isUnique
            Dim eq = Expression.Equal(Expression.Property(e, nameCol.Name), Expression.Constant(testName))
            Dim ex = Expression.Lambda(Of Func(Of T, Boolean))(eq, New ParameterExpression() {e})

            If Not table.Any(ex) Then
                isUnique = True
            Else
                counter += 1
                testName = String.Concat(firstName, suffix, counter.ToString())
            End If
        End While

        pi.SetValue(newObj, testName, Nothing)
        table.InsertOnSubmit(newObj)
        context.SubmitChanges()

        Return newObj
    End Function

    Public Shared Function Clone(Of T As Class)(ByVal source As T) As T
        Dim dcs As New DataContractSerializer(GetType(T))
        Using ms As New MemoryStream()
            dcs.WriteObject(ms, source)
            ' The stream must be rewound so that ReadObject reads from the start of what
            ' WriteObject just wrote.
            ms.Seek(0, SeekOrigin.Begin)
            Return CType(dcs.ReadObject(ms), T)
        End Using
    End Function
#End Region
End Class
