Imports System.Threading

''' <summary>
''' The remote-execution module's state and dispatcher: the engine's requests wait on
''' OutgoingMessageQueue, their results on IncomingMessageQueue; Engine.timer3 hands each request to
''' ProcessRequest (the user's code, Body "SourceCode") or ProcessRequestManual (the function that Body
''' names), and returns the results to the engine.
''' </summary>
Public Module EyeShareExecuteServer
    Public BuildNumber As String = "3.6"
    Public ModuleInfoDictionary As New Dictionary(Of String, String)
    Public OutgoingMessageQueue As Queue = Queue.Synchronized(New Queue)
    Public IncomingMessageQueue As Queue = Queue.Synchronized(New Queue)
    Public SendServerAcknowledgeMessageQueue As Queue = Queue.Synchronized(New Queue)
    Public ChannelLock As New Object
    Public TotalQueue As Integer = 0

    ''' <summary>
    ''' Compiles the Subject's SourceCode in its Language (VBNET or CSharp, by name or number) with the
    ''' Assemblies (comma separated), and runs its dValuate.EvalRunTime.Execute with the Subject's values
    ''' of the parameters of Execute. A compile error comes back as its result set.
    ''' </summary>
    Public Sub ProcessRequest(ByVal state As Object)
        Dim request As Dictionary(Of String, String) = state
        Try
            Dim subject As Dictionary(Of String, String) = Helpers.ConvertStringToDictionary(request("Subject"))
            Dim language As DotNetType = [Enum].Parse(GetType(DotNetType), subject("Language"), True)
            Dim assemblies As New List(Of String)
            If subject.ContainsKey("Assemblies") Then assemblies.AddRange(subject("Assemblies").Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(a) a.Trim()))
            Dim compiler As New DotNetCompiler
            Dim compiled As Object = compiler.EvaluateCode(subject("SourceCode"), language, assemblies)
            If TypeOf compiled Is Reflection.Assembly Then
                Dim values As New List(Of Object)
                For Each parameter As Params In compiler.GetParams(compiled)
                    values.Add(Convert.ChangeType(If(subject.ContainsKey(parameter.Name), subject(parameter.Name), Nothing), parameter.PType))
                Next
                request("ExecutionResult") = compiler.RunCode(compiled, values.ToArray())
            Else
                request("ExecutionResult") = compiled
            End If
        Catch ex As Exception
            writelog(2, "Unable to process request " & ex.Message)
            request("ExecutionResult") = ex.Message
        End Try
        IncomingMessageQueue.Enqueue(request)
    End Sub

    ''' <summary>
    ''' Runs the module function that the request's Body names; its result goes to IncomingMessageQueue.
    ''' </summary>
    Public Sub ProcessRequestManual(ByVal state As Object)
        Dim request As Dictionary(Of String, String) = state
        Select Case request("Body")
            Case "WriteFile" : WriteFile(request)
            Case "WriteXLS" : WriteXLS(request)
            Case "ReadFile" : ReadFile(request)
            Case "ReadContinueFile" : ReadContinueFile(request)
            Case "FileCopy" : FileCopy(request)
            Case "RegistryQuery" : RegistryQuery(request)
            Case "RegistryDelete" : RegistryDelete(request)
            Case Else
                writelog(2, "Unknown request " & request("Body"))
                request("ExecutionResult") = "Unknown request " & request("Body")
                IncomingMessageQueue.Enqueue(request)
        End Select
    End Sub

    Public Sub writelog(ByVal LogType As Integer, ByVal LogMessage As String)
        Try
            brilaVik.Logger.TextLogger.Append(LogType, LogMessage)
        Catch
        End Try
    End Sub
End Module
