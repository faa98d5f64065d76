Imports System.Threading

Public Class Params
    Public Property Name As String
    Public Property PType As Type
    Public Sub New(ByVal Name As String, ByVal PType As Type)
        Me.Name = Name
        Me.PType = PType
    End Sub
End Class
Public Class DotNetCompiler

    Private m_oCompilerErrors As CodeDom.Compiler.CompilerErrorCollection

    Public Function EvaluateCode(ByVal SourceCode As String, ByVal SourceCodeLanguage As DotNetType, ByVal Assemblies As List(Of String)) As Object

        Dim oWriter As New System.IO.StringWriter
        Dim dt As New DataTable("resultSet")
        dt.Columns.Add("Result", GetType(System.String))


        Dim CodeDomProvider As System.CodeDom.Compiler.CodeDomProvider = Nothing
        Select Case SourceCodeLanguage
            Case welveVel.DotNetType.VBNET
                CodeDomProvider = System.CodeDom.Compiler.CodeDomProvider.CreateProvider("VisualBasic")
            Case welveVel.DotNetType.CSharp
                CodeDomProvider = System.CodeDom.Compiler.CodeDomProvider.CreateProvider("CSharp")
        End Select

        Dim CompilerParameters As New System.CodeDom.Compiler.CompilerParameters
        Dim assy As String

        Try
            For Each assy In Assemblies
                CompilerParameters.ReferencedAssemblies.Add(assy)
            Next
        Catch
            EyeShareExecuteServer.writelog(2, "Unable to add assembly " & Err.Description)
        End Try


        CompilerParameters.CompilerOptions = "/t:library"
        CompilerParameters.GenerateInMemory = False

        Dim Results As System.CodeDom.Compiler.CompilerResults
        Dim i As Integer
        Try

            Results = CodeDomProvider.CompileAssemblyFromSource(CompilerParameters, SourceCode)

            If (Results.Errors.HasErrors) Then
                For i = 0 To Results.Errors.Count - 1
                    dt.Rows.Add(Results.Errors.Item(i).ErrorText)
                Next
            Else
                Return Results.CompiledAssembly
            End If
        Catch ex As Exception
            EyeShareExecuteServer.writelog(2, "Error compiling code " & ex.Message)
            dt.Rows.Add("Error compiling code " & ex.Message)

        End Try

        dt.WriteXml(oWriter, XmlWriteMode.WriteSchema, False)
        Return oWriter.ToString
    End Function
    Public Function CreateInstance(ByVal oAssy As System.Reflection.Assembly) As Object

        Dim o As Object
        Try

            o = oAssy.CreateInstance("dValuate.EvalRunTime")

            Return o
        Catch
            EyeShareExecuteServer.writelog(2, "Unabl to create instance for dValuate.EvalRunTime " & Err.Description)


        End Try

        Return Nothing
    End Function



    Public Function GetParams(ByVal ComiledAssembly As System.Reflection.Assembly) As List(Of Params)

        Dim oRet As System.Reflection.MethodInfo
        Dim opi As System.Reflection.ParameterInfo
        Dim r As New List(Of Params)
        If ComiledAssembly IsNot Nothing Then
            For Each t As Type In ComiledAssembly.GetTypes()
                If t.GetMethod("Execute", CType(-1, System.Reflection.BindingFlags)) IsNot Nothing Then
                    oRet = t.GetMethod("Execute", CType(-1, System.Reflection.BindingFlags))
                    For Each opi In oRet.GetParameters
                        r.Add(New Params(opi.Name, opi.ParameterType))
                    Next

                End If
            Next
        End If
        Return r


    End Function

    Public Function RunCode(ByVal CompiledSourceCode As Object, ByVal ParametersList As Object) As String


        CompiledSourceCode = CreateInstance(CompiledSourceCode)


        Dim oWriter As New System.IO.StringWriter
        Dim dt As New DataTable("resultSet")
        dt.Columns.Add("Result", GetType(System.String))

        Try


            Dim oType As Type = CompiledSourceCode.GetType

            Dim oMethod As System.Reflection.MethodInfo = oType.GetMethod("Execute")

            Dim value As Object
            value = oMethod.Invoke(CompiledSourceCode, ParametersList)
            Return value


        Catch ex As Exception
            EyeShareExecuteServer.writelog(2, "Error executing code " & Err.Description)
            dt.Rows.Add("Error running code " & Err.Description)
            dt.WriteXml(oWriter, XmlWriteMode.WriteSchema, False)
            Return oWriter.ToString
        End Try

    End Function

End Class

Module Engine
    Public Sub timer3()
        Dim x As Dictionary(Of String, String)
        Try
            Do Until EyeShareExecuteServer.OutgoingMessageQueue.Count < 1


                EyeShareExecuteServer.TotalQueue += 1

                x = EyeShareExecuteServer.OutgoingMessageQueue.Dequeue

                If x("Body") = "SourceCode" Then
                    ThreadPool.QueueUserWorkItem(AddressOf EyeShareExecuteServer.ProcessRequest, x)
                Else
                    ThreadPool.QueueUserWorkItem(AddressOf EyeShareExecuteServer.ProcessRequestManual, x)
                End If

                EyeShareExecuteServer.SendServerAcknowledgeMessageQueue.Enqueue(x)
            Loop

        Catch
        End Try

        Dim r As String
        Try
            Do Until EyeShareExecuteServer.SendServerAcknowledgeMessageQueue.Count < 1

                r = ""
                x = EyeShareExecuteServer.SendServerAcknowledgeMessageQueue.Dequeue

                x.Item("ReplayMode") = "Executing"

                If CDate(x.Item("TimeoutDate")) > Now Then
                    Try
                        SyncLock EyeShareExecuteServer.ChannelLock
                            r = AsynchronousSocketListener.EyeShareServer.DoActionCallback(New ModuleComm.Commons.DataContracts.SerializableDictionary(x))
                        End SyncLock

                    Catch
                        EyeShareExecuteServer.writelog(2, "error 2 processing result on " & x.Item("LineNumber") & " response is " & r)
                    End Try

                    If r = "ok" Then

                    Else
                        EyeShareExecuteServer.SendServerAcknowledgeMessageQueue.Enqueue(x)
                        EyeShareExecuteServer.writelog(2, "error Sending process result on " & x.Item("LineNumber") & " response is " & r)
                        Exit Do

                    End If
                End If

            Loop

        Catch
        End Try
        Try
            Do Until EyeShareExecuteServer.IncomingMessageQueue.Count < 1
                EyeShareExecuteServer.TotalQueue -= 1
                If EyeShareExecuteServer.TotalQueue < 0 Then EyeShareExecuteServer.TotalQueue = 0
                x = EyeShareExecuteServer.IncomingMessageQueue.Dequeue
                r = ""

                x.Item("ReplayMode") = "ExecutorResults"

                x.Item("Monitor") = x.Item("LineNumber")


                Try


                    SyncLock EyeShareExecuteServer.ChannelLock
                        r = AsynchronousSocketListener.EyeShareServer.DoActionCallback(New ModuleComm.Commons.DataContracts.SerializableDictionary(x))
                    End SyncLock

                Catch

                End Try

                If r = "ok" Then

                Else
                    If x.ContainsKey("ReplyCounter") Then
                        x("ReplyCounter") = CStr(CDbl(x("ReplyCounter")) + 1)
                    Else
                        x("ReplyCounter") = CStr(1)
                    End If
                    If CDbl(x("ReplyCounter")) < 4 Then
                        EyeShareExecuteServer.IncomingMessageQueue.Enqueue(x)
                    End If
                End If

            Loop
        Catch

        End Try


    End Sub


End Module
