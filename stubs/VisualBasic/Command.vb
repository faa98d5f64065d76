' Stand-in for Microsoft.VisualBasic's Command() in normemex (034) under Mono. On Windows, Command()
' is the command line as the caller wrote it; Mono only keeps the parsed arguments, so the quotes that
' the SMS module (041) puts around the message are gone when the message is one word, and normemex, which
' takes the quoted text as the message, finds none. This rebuilds the line with the message (what follows
' "-p <number>") in its quotes, and any other argument holding a space in quotes, as Mono does.
' Compiled into the project (a module member is found before the imported Microsoft.VisualBasic one).
Module CommandLine
    Public Function Command() As String
        Dim args() As String = Environment.GetCommandLineArgs()
        Dim parts As New List(Of String)
        For i As Integer = 1 To args.Length - 1
            If i = 4 AndAlso args(2) = "-p" Then
                parts.Add(Chr(34) & String.Join(" ", args, 4, args.Length - 4) & Chr(34))
                Exit For
            End If
            parts.Add(If(args(i).Contains(" "), Chr(34) & args(i) & Chr(34), args(i)))
        Next
        Return String.Join(" ", parts)
    End Function
End Module
