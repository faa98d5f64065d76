''' <summary>
''' The module's helpers: a request's Subject as its parameters, whether a host is this machine, and the
''' volume of a path.
''' </summary>
Public Module Helpers
    ''' <summary>
    ''' "name&lt;Value&gt;value" pairs separated by &lt;CBCRLF&gt;, as the engine's dictionaries travel.
    ''' </summary>
    Public Function ConvertStringToDictionary(ByVal TheString As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For Each line As String In Split(TheString, "<CBCRLF>")
            Dim pair() As String = Split(line, "<Value>", 2)
            If pair.Length = 2 Then result(pair(0)) = pair(1)
        Next
        Return result
    End Function

    Public Function ISRunnningLocal(ByVal HostName As String) As Boolean
        Dim host As String = LCase(Trim(HostName))
        Return host = "" OrElse host = "." OrElse host = "localhost" OrElse host = "127.0.0.1" OrElse host = LCase(Environment.MachineName)
    End Function

    ''' <summary>
    ''' The drive of a path ("C:" of "C:\Logs\app.log"); "" when it names none.
    ''' </summary>
    Public Function GetVolume(ByVal Path As String) As String
        If Path IsNot Nothing AndAlso Path.Length >= 2 AndAlso Char.IsLetter(Path(0)) AndAlso Path(1) = ":"c Then Return Path.Substring(0, 2)
        Return ""
    End Function
End Module

''' <summary>
''' Access to the module's folder share on a host: only this machine can be reached here.
''' </summary>
Public Class Executions
    Public Shared Function SharebrilaVikFolder(ByVal HostName As String, ByVal UserName As String, ByVal Password As String) As Boolean
        Return Helpers.ISRunnningLocal(HostName)
    End Function
End Class

