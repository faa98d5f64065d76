Imports System.Collections.Generic
Imports System.Drawing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


''' <summary>
''' Per-column settings. ColumnItem.ColumnName is the text DataRetriever puts in its select list and
''' the name Cache.GetColumIndexByName matches.
''' </summary>
Public Class ColumnInfo
    Public ColumnItem As New DataColumn
    Public MaxWidth As Integer
    Public MinWidth As Integer
    Public Filter As Boolean = True
    Public FilterValues As Boolean = True
    Public Sortable As Boolean = True
    Public Searchable As Boolean = False

End Class


''' <summary>
''' Orders image cells by their bitmap's Tag rather than by the pixels. Each argument must be an
''' UltraGridCell whose OriginalValue is a Bitmap, otherwise the DirectCast throws.
''' </summary>
Public Class ImageComparer
    Implements System.Collections.IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' If both arguments are null, return 0
        If x Is Nothing AndAlso y Is Nothing Then Return 0
        ' The arguments are not both null.
        ' Any non-null argument is greater than any null argument.
        If x Is Nothing Then
            Return -1
        ElseIf y Is Nothing Then
            Return 1
        End If

        ' Compare the images using their Tag values as the sort key
        Dim xImage As Bitmap = DirectCast(DirectCast(x, UltraGridCell).OriginalValue, Bitmap)
        Dim yImage As Bitmap = DirectCast(DirectCast(y, UltraGridCell).OriginalValue, Bitmap)

        Dim xValue As Object = xImage.Tag
        Dim yValue As Object = yImage.Tag

        ' Cells with a null Tag sort before those with one; two null Tags count as equal.
        If xValue Is Nothing AndAlso yValue Is Nothing Then Return 0
        If xValue Is Nothing Then Return -1
        If yValue Is Nothing Then Return 1

        ' Compares the Tags as strings, so Tags "10" and "9" sort as "10" before "9".
        Return xValue.ToString().CompareTo(yValue.ToString())
    End Function 'Compare 
End Class
''' <summary>
''' Filters image cells by comparing the bitmap's Tag with CompareValue. Every operator other than
''' NotEquals behaves as Equals, and a null Tag makes the Equals call throw.
''' </summary>
Public Class BitmapFilterCondition
    Inherits FilterCondition

    Public Overrides Function MeetsCriteria(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        Select Case MyBase.ComparisionOperator
            Case FilterComparisionOperator.Equals
                Return DirectCast(row.Cells(MyBase.Column).OriginalValue, Bitmap).Tag.Equals(MyBase.CompareValue)

            Case FilterComparisionOperator.NotEquals
                Return Not DirectCast(row.Cells(MyBase.Column).OriginalValue, Bitmap).Tag.Equals(MyBase.CompareValue)

            Case Else
                Return DirectCast(row.Cells(MyBase.Column).OriginalValue, Bitmap).Tag.Equals(MyBase.CompareValue)

        End Select
    End Function
End Class

''' <summary>
''' Carries the index of the clicked cell's column to event handlers.
''' </summary>
Public Class CellClickedEventArgs
    Inherits EventArgs
    Private _ClickedColumnIndex As Integer
    Public Property ClickedColumnIndex() As Integer
        Get
            Return _ClickedColumnIndex
        End Get
        Set(ByVal value As Integer)
            _ClickedColumnIndex = value
        End Set
    End Property

    Public Sub New(ByVal colIndex As Integer)
        ClickedColumnIndex = colIndex
    End Sub

End Class
