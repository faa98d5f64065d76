using System;
using System.Collections.Generic;

namespace GenericTreeDataStructure
{
    /// <summary>
    /// A node of a tree whose nodes are all of type T: its parent and its children.
    /// </summary>
    [Serializable]
    public class GenericTreeNode<T> where T : GenericTreeNode<T>
    {
        public GenericTreeNode()
        {
            Children = new List<T>();
        }

        public T Parent { get; set; }

        public List<T> Children { get; private set; }
    }
}
