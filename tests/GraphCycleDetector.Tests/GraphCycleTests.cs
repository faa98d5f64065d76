using System.Linq;
using GraphCycleDetector;
using Xunit;

public class GraphCycleTests
{
    [Fact]
    public void ReportsEachCycleOfTheGraph()
    {
        BaseNode a = new BaseNode(1), b = new BaseNode(2), c = new BaseNode(3), d = new BaseNode(4);
        var graph = new Graph<BaseNode>();
        graph.AddEdge(a, b);
        graph.AddEdge(b, c);
        Assert.False(graph.IsCyclic());

        graph.AddEdge(c, a);
        graph.AddEdge(d, d);
        Assert.True(graph.IsCyclic());
        var cycles = graph.GetCyclesFound().Select(k => k.Select(n => n.ToString()).OrderBy(s => s).ToArray()).ToList();
        Assert.Equal(2, cycles.Count);
        Assert.Contains(new[] { "Node 1", "Node 2", "Node 3" }, cycles);
        Assert.Contains(new[] { "Node 4" }, cycles);
    }
}
