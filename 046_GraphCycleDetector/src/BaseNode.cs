/*
 * A graph node with an integer id that is used only by ToString, so nodes are still compared by
 * reference.
 */
namespace GraphCycleDetector {
  
  public class BaseNode: TarjanNode {
    private int m_id;
    
    // A simple node with an identifier.
    public BaseNode() {
      // Graph's new() constraint needs this constructor, and IsCyclic builds its extra root node
      // with it.
      m_id = -1;
    }
    
    public BaseNode(int id) {    
      m_id = id;
    }
    
    override public string ToString() {
      return "Node " + m_id;
    }
  }
}
