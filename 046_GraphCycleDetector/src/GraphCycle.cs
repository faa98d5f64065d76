using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace GraphCycleDetector {
  
  // This is the only interface required by the node and graph classes below.
  public class TarjanNode  {
    public TarjanNode() {}
    
    public int lowlink;
    /// <summary>
    /// Minus one marks a node not yet visited in the current search.
    /// </summary>
    public int index = -1;
    
    public void reset() {
      index = -1;
      lowlink = 0;
    }
  }
  
  // The graph class takes instances of the node class as parameters in a way
  // as STL's map<> does. It uses a adjacency matrix internally that stores 
  // adjacency lists for each node.
  public class Graph<T>
  where
  T : TarjanNode, new() {
    // private vars.
    private Dictionary<T, HashSet<T>> m_matrix = new Dictionary<T, HashSet<T>>();
    
    private TarjanSCC<T> tar;
    
    // This method specifies a relation between from node and to node. 
    // This relation is directed.
    public void AddEdge(T from, T to) {
      HashSet<T> adj_list;
      
      // try to get hold of the adjacency list for the node from. 
      // If the from node isn't part of the graph, create its entry and then add to node to its 
      // adjacency list.
      if (!m_matrix.TryGetValue(from, out adj_list)) {
        adj_list = new HashSet<T>();
        m_matrix.Add(from, adj_list);
      }
      adj_list.Add(to);
    }
    
    // This method gets all the nodes in the graph.
    public IEnumerable<T> GetNodes(){
      return m_matrix.Keys;
    }
    
    // This method removes the previously set relation between the two nodes given. 
    public void RemoveEdge(T from, T to) {
      HashSet<T> adj_list;
      
      // get the adjacency list of from.
      // if it isn't part of the graph, do nothing. else
      // erase node to from its adjacency list
      if (m_matrix.TryGetValue(from, out adj_list)) {
        adj_list.Remove(to);
        
        // if the adjacency list of from becomes zero, remove
        // the node from from the graph.
        if (adj_list.Count == 0) {
          // A node with no outgoing edges left is dropped as a key, so GetNodes no longer lists
          // it.
          m_matrix.Remove(from);
        }
      }
    }
    
    // This methods gets all the node adjacent to the node given.
    public IEnumerable<T> GetAdj(T node)  {
      
      HashSet<T> adj_list;
      // try to get hold of the adjacency list for the node from, 
      // return nothing if the node isn't part of the graph, 
      // otherwise return all the nodes in the adjacency list of node.
      if (m_matrix.TryGetValue(node, out adj_list)) {
        foreach (T to in adj_list) {
          yield return to;
        }
      }     
    }
    
    // This method returns the cycles found by the last cycle check, 
    // or null if no check has been made yet.
    public List<List<T>> GetCyclesFound() {
      // Each call to IsCyclic replaces this object, so the result reflects only the latest check.
      if (tar != null) {
        return tar.GetComponents();
      }
      
      return null;
    }
    
    // This method returns true if the graph has at least one cycle in it.
    // False otherwise.
    public bool IsCyclic(){
      
      // Create an instance of the node class.
      T v = new T();
      
      // Create the fabricated node's adjacency list containing all the 
      // nodes in the graph.
      HashSet<T> adj_list = new HashSet<T>();
      foreach (T node in m_matrix.Keys) {
        adj_list.Add(node);
      }
      
      // Add the fabricated node to the graph
      m_matrix.Add(v, adj_list);
      
      // Create the tarjanSCC object specifying the graph and fabricated 
      // root as parameters.
      tar = new TarjanSCC<T>(this, v);
      
      // call tarjan's sc fiding algorithm.
      tar.tarjan(v);
      
      // Remove, the fabricated node.
      m_matrix.Remove(v);
      
      // if the list of tarjan components, that is the cycles, is empty 
      // return false, otherwise return true.
      return tar.GetComponents().Count != 0;
    }    
  }
  
  // This class implements the Strongly connected components algorithms 
  // from tarjan.
  internal class TarjanSCC<T>
  where
  T : TarjanNode, new() {
    private TarjanSCC() {}
    
    // constructor taking the graph and the root node as arguments.
    public TarjanSCC(Graph<T> graph, T root) {
      m_graph = graph;
      m_root = root;
      // Only keys are reset; a node that appears only as an edge target keeps its index from an
      // earlier check and is then treated as already visited.
      foreach (T node in graph.GetNodes()) {
        node.reset();
      }    
    }
    
    // this is the main method once the object has been created.
    public void tarjan (T v) {
      
      v.index = m_index;
      v.lowlink = m_index;
      ++m_index;
      m_stack.Push(v);
      
      foreach (T successor in m_graph.GetAdj(v)) {
        
        // unvisited successor
        if (successor.index == -1) {
          
          // Recursion depth grows with the longest path, so a very long chain can exhaust the call
          // stack.
          tarjan(successor);
          v.lowlink= Math.Min(v.lowlink, successor.lowlink);
        }
        else if (m_stack.Contains(successor)) {
          // Uses the successor's index, not its lowlink, because the successor is still on the
          // stack and belongs to the current component.
          v.lowlink= Math.Min(v.lowlink, successor.index);
        }
      }
      
      // The fabricated root reaches every key, so it would close a component holding everything
      // left on the stack; skipping it leaves those nodes unreported instead.
      if (v.lowlink == v.index && m_root != v) {
        List<T> component = new List<T>();
        
        T pop;
        
        do {
          pop = m_stack.Pop();
          component.Add(pop);
        }
        while (pop!=v);
        
        // A single node is a cycle only when it has an edge to itself.
        if(component.Count>1 || m_graph.GetAdj(v).Contains(v)) {
          m_scc.Add(component);	
        }
      }
    }
    
    // return the computed sccs.
    public List<List<T>> GetComponents() {
      // Returns the live list, not a copy; callers share it with later reads.
      return m_scc;
    }
    
    private Stack<T> m_stack = new Stack<T>();
    private List<List<T>> m_scc = new List<List<T>>(); // strongly connecteds
    
    // private vars.
    private Graph<T> m_graph;
    private int m_index;
    private T m_root;
  }
  
}
