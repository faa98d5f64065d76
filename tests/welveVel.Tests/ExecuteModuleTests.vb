Imports System.IO
Imports ModuleComm.Commons.DataContracts
Imports Xunit

''' <summary>
''' The remote-execution module as the engine drives it (048 ModuleProxy), hosted in the test process:
''' a request goes out with DoAction, Engine.timer3 dispatches it and, once its job is done, returns its
''' result to the engine.
''' </summary>
Public Class ExecuteModuleTests
    Implements IClassFixture(Of EngineSide)

    Private ReadOnly engine As EngineSide

    Public Sub New(ByVal engine As EngineSide)
        Me.engine = engine
        engine.Received.Clear()
    End Sub

    ''' <summary>
    ''' Sends the request and returns its result, as the engine receives it.
    ''' </summary>
    Private Function Run(ByVal body As String, ByVal subject As Dictionary(Of String, String)) As SerializableDictionary
        Dim line As String = Guid.NewGuid().ToString("N")
        engine.Module.DoAction(New SerializableDictionary From {
            {"Body", body}, {"LineNumber", line}, {"TimeoutDate", Now.AddMinutes(5).ToString()},
            {"Subject", String.Join("<CBCRLF>", subject.Select(Function(p) p.Key & "<Value>" & p.Value))}})
        Dim until As Date = Now.AddSeconds(60)
        Do
            welveVel.Engine.timer3()
            Dim result = engine.Received.FirstOrDefault(Function(m) m("LineNumber") = line AndAlso m("ReplayMode") = "ExecutorResults")
            If result IsNot Nothing Then Return result
            Threading.Thread.Sleep(100)
        Loop While Now < until
        Throw New TimeoutException(body & " gave no result")
    End Function

    <Theory>
    <InlineData("CSharp", "namespace dValuate { public class EvalRunTime { public string Execute(int a, int b) { return ""sum "" + (a + b); } } }")>
    <InlineData("VBNET", "Namespace dValuate" & vbLf & "Public Class EvalRunTime" & vbLf & "Public Function Execute(ByVal a As Integer, ByVal b As Integer) As String" & vbLf &
        "Return ""sum "" & (a + b)" & vbLf & "End Function" & vbLf & "End Class" & vbLf & "End Namespace")>
    Public Sub UserCodeRunsWithItsParameters(ByVal language As String, ByVal source As String)
        Dim result = Run("SourceCode", New Dictionary(Of String, String) From {{"Language", language}, {"a", "2"}, {"b", "40"}, {"SourceCode", source}})
        Assert.Equal("sum 42", result("ExecutionResult"))
        Assert.Contains(engine.Received, Function(m) m("LineNumber") = result("LineNumber") AndAlso m("ReplayMode") = "Executing")
    End Sub

    <Fact>
    Public Sub CompileErrorComesBackAsTheResult()
        Dim result = Run("SourceCode", New Dictionary(Of String, String) From {
            {"Language", "CSharp"}, {"SourceCode", "namespace dValuate { public class EvalRunTime { public string Execute() { return undefinedName; } } }"}})
        Assert.Contains("undefinedName", result("ExecutionResult"))
    End Sub

    <Fact>
    Public Sub ReadingAFileAgainGivesOnlyItsNewLines()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "welvevel-" & Guid.NewGuid().ToString("N") & ".log")
        File.WriteAllText(path, "first line of the application log, longer than its hashed head" & vbCrLf & "second line" & vbCrLf)
        Dim first = Run("ReadContinueFile", New Dictionary(Of String, String) From {{"HostName", "localhost"}, {"Path", path}})
        Assert.Contains("second line", first("ExecutionResult"))
        File.AppendAllText(path, "third line" & vbCrLf)
        Dim second = Run("ReadContinueFile", New Dictionary(Of String, String) From {
            {"HostName", "localhost"}, {"Path", path}, {"LastPosition", first("LastPosition")}, {"HashString", first("HashString")}})
        Assert.Contains("third line", second("ExecutionResult"))
        Assert.DoesNotContain("second line", second("ExecutionResult"))
    End Sub

    <Fact>
    Public Sub AWrittenSheetReadsBack()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "welvevel-" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim table As New DataTable("disks")
        table.Columns.Add("Drive")
        table.Columns.Add("Free")
        table.Rows.Add("C:", "12%")
        Dim xml As New StringWriter
        table.WriteXml(xml, XmlWriteMode.WriteSchema)
        Dim written = Run("WriteXLS", New Dictionary(Of String, String) From {{"HostName", "localhost"}, {"Path", path}, {"Value", xml.ToString()}})
        Assert.Contains("Success", written("ExecutionResult"))
        Dim read = Run("ReadFile", New Dictionary(Of String, String) From {{"HostName", "localhost"}, {"Path", path}})
        Assert.Contains("<Drive>C:</Drive>", read("ExecutionResult"))
        Assert.Contains("<Free>12%</Free>", read("ExecutionResult"))
    End Sub

    <Fact>
    Public Sub ReadsACsvWithWindowsLineEndingsAndFiltersLinesByAPath()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "welvevel-" & Guid.NewGuid().ToString("N"))
        File.WriteAllText(path & ".csv", "Drive,Free" & vbCrLf & "C:,12%" & vbCrLf)
        Assert.Contains("<Free>12%</Free>", Run("ReadFile", New Dictionary(Of String, String) From {{"HostName", "localhost"}, {"Path", path & ".csv"}})("ExecutionResult"))
        File.WriteAllText(path & ".log", "profile C:\Users\admin is full" & vbCrLf & "backup done" & vbCrLf)
        Dim read = Run("ReadFile", New Dictionary(Of String, String) From {{"HostName", "localhost"}, {"Path", path & ".log"}, {"LineFilter", "C:\Users"}})
        Assert.Equal("profile C:\Users\admin is full" & vbCrLf, read("ExecutionResultPlain"))
    End Sub

    <Fact>
    Public Sub AStepTheEngineRefusesWaitsForTheNextTick()
        engine.Module.DoAction(New SerializableDictionary From {
            {"Body", "ReadFile"}, {"LineNumber", "refused"}, {"TimeoutDate", Now.AddMinutes(5).ToString()}, {"Subject", "HostName<Value>localhost<CBCRLF>Path<Value>/tmp/welvevel-none.txt"}})
        engine.Answer = "busy"
        Try
            Assert.True(Threading.Tasks.Task.Run(AddressOf welveVel.Engine.timer3).Wait(10000))
        Finally
            engine.Answer = "ok"
        End Try
        welveVel.Engine.timer3()
        Assert.Equal(2, engine.Received.Where(Function(m) m("LineNumber") = "refused" AndAlso m("ReplayMode") = "Executing").Count())
    End Sub

    <Fact>
    Public Sub ARegistryValueIsQueriedAndDeleted()
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik\Tests").SetValue("Owner", "operations")
        Dim value As New Dictionary(Of String, String) From {{"HostName", "localhost"}, {"RegistryKey", "HKEY_LOCAL_MACHINE"}, {"Path", "SOFTWARE\brilaVik\Tests\Owner"}}
        Assert.Contains("<Result>operations</Result>", Run("RegistryQuery", value)("ExecutionResult"))
        Run("RegistryDelete", value)
        Assert.Contains("<Error>No such key</Error>", Run("RegistryQuery", value)("ExecutionResult"))
    End Sub

    <Fact>
    Public Sub AMissingFileIsAnError()
        Dim result = Run("ReadFile", New Dictionary(Of String, String) From {{"HostName", "localhost"}, {"Path", "/tmp/welvevel-none.txt"}})
        Assert.Contains("<Error>", result("ExecutionResult"))
    End Sub
End Class

''' <summary>
''' The engine's side, inited with the console's row of an executor module.
''' </summary>
Partial Public Class EngineSide

    Public Sub New()
        ' Mono's VB provider runs vbnc from the PATH: the stand-in of stubs/VBCompiler, as the module's start puts it there.
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(root, "stubs", "VBCompiler"))
            root = Path.GetDirectoryName(root)
        End While
        Environment.SetEnvironmentVariable("PATH", Path.Combine(root, "stubs", "VBCompiler") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        welveVel.AsynchronousSocketListener.StartListening()
        Open("11106", New Dictionary(Of String, String) From {{"ModuleNumber", "6"}, {"GAASIPAddress", "127.0.0.1"}, {"ModuleNotActive", "0"}})
    End Sub
End Class
