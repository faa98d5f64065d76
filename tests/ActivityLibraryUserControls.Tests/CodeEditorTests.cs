using System;
using System.Collections.Generic;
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
}
