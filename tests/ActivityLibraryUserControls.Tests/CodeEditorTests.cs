using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using ActivityLibraryUserControls;
using Xunit;

public class CodeEditorTests
{
    const string UserCode = @"using System.Collections.Generic;
public class Doubler : BaseCodeExecuter
{
    public override Dictionary<string, object> Execute()
    {
        int count = (int)GetWorkflowMemoryNodeData(""main.count"");
        SetWorkflowMemoryNodeData(""main.doubled"", count * 2);
        return new Dictionary<string, object> { { ""result"", count * 2 } };
    }
}";

    [Fact]
    public void CompiledSnippetReadsAndWritesWorkflowMemory()
    {
        var editor = new UserControlCSharpCodeEditor { AssemblyList = "System.dll", Code = UserCode };
        byte[] compiled = editor.Compile();

        Assembly assembly = Assembly.Load(compiled);
        dynamic executer = Activator.CreateInstance(assembly.GetType("Doubler"));
        // The merged assembly carries its own copy of Memory, so the tree is made of its type.
        dynamic root = Activator.CreateInstance(assembly.GetType("Memory.WorkflowMemoryTreeNode"), "main");
        root.WorkflowData["count"] = new Dictionary<string, object> { { "value", 21 } };
        executer.InitMemoryCollection(root);

        Dictionary<string, object> result = executer.Execute();
        Assert.Equal(42, result["result"]);
        Assert.Equal(42, ((Dictionary<string, object>)root.WorkflowData["doubled"])["value"]);
    }

    [Fact]
    public void CompileErrorsAreThrown()
    {
        var editor = new UserControlCSharpCodeEditor { AssemblyList = "System.dll", Code = "public class Broken : BaseCodeExecuter { }" };
        var error = Assert.Throws<Exception>(() => editor.Compile());
        Assert.StartsWith("Compilation Errors", error.Message);
    }

    [Fact]
    public void CodeWithOnlyWarningsCompiles()
    {
        // An unused local draws a warning, not an error.
        Assert.NotNull(new UserControlCSharpCodeEditor { AssemblyList = "System.dll", Code = UserCode.Replace("int count", "int unused; int count") }.Compile());
    }

    const string VBUserCode = @"Public Class Doubler
    Inherits BaseCodeExecuter
    Public Overrides Function Execute() As Dictionary(Of String, Object)
        Dim count As Integer = CInt(GetWorkflowMemoryNodeData(""main.count""))
        SetWorkflowMemoryNodeData(""main.doubled"", count * 2)
        Return New Dictionary(Of String, Object) From {{""result"", count * 2}}
    End Function
End Class";

    // Mono's VB provider runs vbnc from the PATH: the stand-in of stubs/VBCompiler, as a program's start puts it there.
    static CodeEditorTests()
    {
        string dir = AppDomain.CurrentDomain.BaseDirectory;
        while (!Directory.Exists(Path.Combine(dir, "stubs", "VBCompiler"))) dir = Path.GetDirectoryName(dir);
        Environment.SetEnvironmentVariable("PATH", Path.Combine(dir, "stubs", "VBCompiler") + Path.PathSeparator + Environment.GetEnvironmentVariable("PATH"));
    }

    [Fact]
    public void CompiledVBSnippetReadsAndWritesWorkflowMemory()
    {
        var editor = new UserControlVBNETCodeEditor { AssemblyList = "System.dll", Code = VBUserCode };
        Assembly assembly = Assembly.Load(editor.Compile());
        Type doubler = assembly.GetType("Doubler");
        object executer = Activator.CreateInstance(doubler);
        dynamic root = Activator.CreateInstance(assembly.GetType("Memory.WorkflowMemoryTreeNode"), "main");
        root.WorkflowData["count"] = new Dictionary<string, object> { { "value", 21 } };
        doubler.GetMethod("InitMemoryCollection").Invoke(executer, new object[] { root });

        var result = (Dictionary<string, object>)doubler.GetMethod("Execute").Invoke(executer, null);
        Assert.Equal(42, result["result"]);
        Assert.Equal(42, ((Dictionary<string, object>)root.WorkflowData["doubled"])["value"]);
    }

    [Fact]
    public void VBCompileErrorsAreThrown()
    {
        var editor = new UserControlVBNETCodeEditor { AssemblyList = "System.dll", Code = VBUserCode.Replace("count * 2)", "counted * 2)") };
        var error = Assert.Throws<Exception>(() => editor.Compile());
        Assert.StartsWith("Compilation Errors", error.Message);
        Assert.Contains("'counted' is not declared", error.Message);
    }
}
