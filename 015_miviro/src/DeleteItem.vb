''' <summary>
''' Holds one item's index, name, remark and flags, with Checked and Enabled starting true.
''' </summary>
Public Class DeleteItem

    Public Index As Integer
    Public Name As String
    Public [Checked] As Boolean = True
    Public Remark As String

    Public Enabled As Boolean = True

    '返回工作流的个数
    Public WorkflowCount As Integer = 0


End Class
