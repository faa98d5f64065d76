''' <summary>
''' Holds one column's display name, size, position, hidden, filter and sort flags, database field
''' name and custom field record number in public fields; the constructor copies each argument
''' unchecked, taking Sort before DBField, and fields stay writable afterwards.
''' </summary>
Public Class ColumnItem
    Public DisplayName As String
    Public Size As Integer
    Public Position As Integer
    Public Hidden As Boolean
    Public Filter As Boolean
    Public DBField As String
    Public Sort As Boolean
    Public CustomFieldRecordNumber As Integer
    Public Sub New(ByVal DisplayName As String, ByVal Size As Integer, ByVal Position As Integer, ByVal Hidden As Boolean, ByVal Filter As Boolean, ByVal Sort As Boolean, ByVal DBField As String, ByVal CustomFieldRecordNumber As Integer)
        Me.DisplayName = DisplayName
        Me.Size = Size
        Me.Position = Position
        Me.Hidden = Hidden
        Me.Filter = Filter
        Me.DBField = DBField
        Me.Sort = Sort
        Me.CustomFieldRecordNumber = CustomFieldRecordNumber
    End Sub

End Class
