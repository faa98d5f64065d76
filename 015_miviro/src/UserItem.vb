Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Win32
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.Misc

''' <summary>
''' Pairs a user number with a display name for drop-down lists. The combo shows ToString, so the
''' user sees the name and Number carries the key.
''' </summary>
Public Class UserItem
    '  No of items in combo are two number and name  so
    ' Declare variable to store each item
    Private m_Number As String
    Private m_Name As Object

    Public Property Name() As Object
        Get
            Name = m_Name
        End Get
        Set(ByVal Value As Object)
            m_Name = Value
        End Set
    End Property
    Public Property Number() As String
        Get
            Number = m_Number
        End Get
        Set(ByVal Value As String)
            m_Number = Value
        End Set
    End Property
    ' Constructor to set the value
    Public Sub New(ByVal Number As Integer, ByVal Name As String)
        m_Name = Name
        ' The number is stored as text, so 42 becomes "42".
        m_Number = CStr(Number)
    End Sub

    ' Text to be displayed in the combo for this item
    Public Overrides Function ToString() As String
        ToString = Me.Name
    End Function
End Class
