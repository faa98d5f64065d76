' Stand-in for WMI scripting ("winmgmts:" through GetObject), which Mono has no COM nor WMI for. The
' process list (Win32_Process) is read from this machine's /proc; a program run by Mono is named by the
' executable it runs, as Windows names its image. Compiled into the project that calls GetObject (015,
' 042): a module member is found before the imported Microsoft.VisualBasic one, so the call is unchanged.
Module WmiGetObject
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts", StringComparison.OrdinalIgnoreCase) Then Return New WmiServices()
        Return Interaction.GetObject(PathName, [Class])
    End Function
End Module

''' <summary>The WMI services of this machine: the instances of Win32_Process.</summary>
Public Class WmiServices
    Public Function InstancesOf(ByVal className As String) As List(Of WmiProcess)
        If Not String.Equals(className, "win32_process", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException(className)
        Dim processes As New List(Of WmiProcess)
        For Each folder As String In IO.Directory.GetDirectories("/proc")
            Dim id As Integer
            If Not Integer.TryParse(IO.Path.GetFileName(folder), id) Then Continue For
            Dim args() As String
            Try
                args = IO.File.ReadAllText(IO.Path.Combine(folder, "cmdline")).Split(ChrW(0))
            Catch
                Continue For
            End Try
            If args.Length = 0 OrElse args(0) = "" Then Continue For
            Dim image As String = IO.Path.GetFileName(args(0))
            If image.StartsWith("mono", StringComparison.Ordinal) Then
                For Each arg As String In args.Skip(1)
                    If arg.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                        image = IO.Path.GetFileName(arg)
                        Exit For
                    End If
                Next
            End If
            processes.Add(New WmiProcess With {.Name = image, .ProcessId = id})
        Next
        Return processes
    End Function
End Class

''' <summary>A Win32_Process instance: its image name and id.</summary>
Public Class WmiProcess
    Public Property Name As String
    Public Property ProcessId As Integer
End Class
