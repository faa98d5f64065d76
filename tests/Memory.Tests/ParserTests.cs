using System.Collections.Generic;
using System.Data;
using Memory;
using Xunit;

public class ParserTests
{
    static WorkflowMemoryTreeNode Child(WorkflowMemoryTreeNode parent, string id)
    {
        var node = new WorkflowMemoryTreeNode(id) { Parent = parent };
        parent.Children.Add(node);
        return node;
    }

    [Fact]
    public void WritesAndReadsThroughDottedKeysNamesAndParent()
    {
        var root = new WorkflowMemoryTreeNode("main");
        var sub = Child(root, "sub");
        root.NameMapper["called"] = "sub";
        Parser.Init(root);

        Parser.SetWorkflowMemoryNodeData("called.Ping1", 42);
        Assert.Equal(42, Parser.GetWorkflowMemoryNodeData("sub.ping1"));
        Assert.Equal(42, Parser.GetWorkflowMemoryNodeData("sub.ping1.value"));
        Assert.Equal(42, sub.GetWorkflowMemoryTreeNodeData("ping1.value"));

        Parser.SetWorkflowMemoryNodeData("main.x", "root value");
        Assert.Equal("root value", Parser.GetWorkflowMemoryNodeData("sub.parent.x"));
        Assert.Null(Parser.GetWorkflowMemoryNodeData("main.parent.x"));
    }

    [Fact]
    public void RemainderKeepsSegmentsThatRepeatThePreviousName()
    {
        var root = new WorkflowMemoryTreeNode("wf1");
        Parser.Init(root);
        Parser.SetWorkflowMemoryNodeData("wf1.wf1x", "v");
        Assert.Equal("v", root.WorkflowData["wf1x"] is Dictionary<string, object> d ? d["value"] : null);
    }

    [Fact]
    public void TableSetsFirstCellAsValueAndParallelSiblingsAreSearched()
    {
        var root = new WorkflowMemoryTreeNode("main");
        var left = Child(root, "left");
        var right = Child(root, "right");
        left.IsParallel = right.IsParallel = true;
        Parser.Init(root);

        var table = new DataTable();
        table.Columns.Add("c");
        table.Rows.Add("first");
        Parser.SetWorkflowMemoryNodeData("right.q.value.table", table);
        Assert.Same(table, Parser.GetWorkflowMemoryNodeData("right.q.value.table"));
        Assert.Equal("first", Parser.GetWorkflowMemoryNodeData("right.q.value.value"));
        Assert.Equal("first", Parser.GetWorkflowMemoryNodeData("left.q.value.value"));
        Assert.Null(Parser.GetWorkflowMemoryNodeData("main.q"));
    }
}
