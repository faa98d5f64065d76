/*
 * Resolves dotted keys against a static tree of workflow memory nodes that Init sets, and reads or
 * writes values in the node the key leads to. A key is split on dots. Leading segments that name
 * nodes walk the tree, and "parent" steps up a level. The remaining segments address data inside
 * the node that was found. Keys without a ".value" part get one appended, and a read from a
 * parallel node that finds nothing falls back to that node's parallel siblings.
 */
using System.Text;

namespace Memory
{
    public static class Parser
    {
        /// <summary>
        /// Root shared by every caller; until Init sets it, reads return null and writes are
        /// dropped.
        /// </summary>
        private static WorkflowMemoryTreeNode workflowMemoryTree;

        public static object GetWorkflowMemoryNodeData(string key)
        {
            // Example: "wf1.var1" becomes "wf1.var1.value"; the check ignores case, so "X.VALUE"
            // is left as is.
            if (!key.ToLower().Contains(".value"))
            {
                key = key + ".value";
            }

            object requestedValue = null;
            // GetWfMemoryNode trims key to the segments left after the node names, e.g.
            // "wf1.var1.value" leaves "var1.value" when no node named var1 is found under wf1.
            WorkflowMemoryTreeNode nextNode = GetWfMemoryNode(workflowMemoryTree, ref key);

            if (nextNode != null)
            {
                requestedValue = nextNode.GetWorkflowMemoryTreeNodeData(key);

                // A parallel node that lacks the key defers to the other parallel branches under
                // the same parent.
                if (requestedValue == null && nextNode.IsParallel)
                {
                    var previousWorkflowId = nextNode.WorkflowId;
                    nextNode = nextNode.Parent;

                    if (nextNode != null)
                    {
                        // Siblings are tried in Children order with the already trimmed key; the
                        // first non-null value wins, and one sibling's walk may trim key further
                        // before the next sibling is tried.
                        foreach (WorkflowMemoryTreeNode node in nextNode.Children)
                        {
                            // The asking node is skipped by WorkflowId, so any sibling with the
                            // same id is skipped too.
                            if (node.IsParallel && !node.WorkflowId.Equals(previousWorkflowId))
                            {
                                var actualNode = GetWfMemoryNode(node, ref key);
                                if (actualNode != null)
                                {
                                    requestedValue = actualNode.GetWorkflowMemoryTreeNodeData(key);
                                }
                            }

                            if (requestedValue != null)
                            {
                                break;
                            }
                        }
                    }
                }
            }

            return requestedValue;
        }

        /// <summary>
        /// Must run before any get or set; it replaces the tree for every caller because the root
        /// is static.
        /// </summary>
        public static void Init(WorkflowMemoryTreeNode root)
        {
            workflowMemoryTree = root;
        }

        public static void SetWorkflowMemoryNodeData(string key, object value)
        {
            if (!key.ToLower().Contains(".value"))
            {
                key = key + ".value";
            }

            // The write goes to the node the path reaches, and the trimmed key then selects or
            // creates nested dictionaries inside it.
            WorkflowMemoryTreeNode nextNode = GetWfMemoryNode(workflowMemoryTree, ref key);

            if (nextNode != null)
            {
                nextNode.SetWorkflowMemoryTreeNodeData(key, value);
            }
        }

        /// <summary>
        /// Rebuilds a dotted key, replacing each segment with its entry in currentNode.NameMapper
        /// when one exists; e.g. mapper {a: x} turns "a.b" into "x.b". Empty segments are dropped,
        /// and null or empty input gives an empty string.
        /// </summary>
        private static string GenerateKey(string key, WorkflowMemoryTreeNode currentNode)
        {
            StringBuilder actualKeyPath = new StringBuilder();

            if (!string.IsNullOrEmpty(key))
            {
                string[] keyArray = key.Split(new string[] { "." }, System.StringSplitOptions.RemoveEmptyEntries);
                for (int index = 0; index < keyArray.Length; index++)
                {
                    string transformedKey = string.Empty;

                    if (currentNode != null)
                    {
                        transformedKey = currentNode.NameMapper[keyArray[index]];
                    }

                    if (!string.IsNullOrEmpty(transformedKey))
                    {
                        actualKeyPath.Append(transformedKey);
                    }
                    else
                    {
                        actualKeyPath.Append(keyArray[index]);
                    }

                    if (index < keyArray.Length - 1)
                    {
                        actualKeyPath.Append(".");
                    }
                }
            }

            return actualKeyPath.ToString();
        }

        /// <summary>
        /// Walks path segment by segment from currNode: "parent" moves up, and any other segment
        /// searches the current node's subtree for a matching node. At the first segment that names
        /// no node, path is cut to the segments from there on. If that is the very first segment,
        /// path stays whole and the start node is returned. Stepping above the root yields null.
        /// </summary>
        private static WorkflowMemoryTreeNode GetWfMemoryNode(WorkflowMemoryTreeNode currNode, ref string path)
        {
            WorkflowMemoryTreeNode nextNode = null;

            if (currNode != null)
            {
                string[] array = path.Split(new string[] { "." }, System.StringSplitOptions.RemoveEmptyEntries);
                for (int index = 0; index < array.Length && currNode != null; index++)
                {
                    // Node names are compared case-sensitively, unlike data keys, which the node
                    // lowercases.
                    if (array[index].Equals("parent"))
                    {
                        if (currNode != null)
                        {
                            currNode = currNode.Parent;
                        }
                    }
                    else
                    {
                        nextNode = GetWfMemoryNode(currNode, array[index]);
                        if (nextNode != null)
                        {
                            currNode = nextNode;
                        }
                        else if (index > 0)
                        {
                            path = string.Join(".", array, index, array.Length - index);
                            break;
                        }
                        else
                        {
                            break;
                        }
                    }

                }
            }

            return currNode;
        }

        /// <summary>
        /// Depth-first, pre-order search of currentNode and its descendants for the first node
        /// whose WorkflowId equals the name; each node's NameMapper may rename the name before its
        /// own check, and the renamed name is carried down to the children.
        /// </summary>
        private static WorkflowMemoryTreeNode GetWfMemoryNode(WorkflowMemoryTreeNode currentNode, string memoryUnitName)
        {
            // NameValueCollection returns null for a missing key, so an unmapped name is kept.
            string transformedName = currentNode.NameMapper[memoryUnitName];
            if (!string.IsNullOrEmpty(transformedName))
            {
                memoryUnitName = transformedName;
            }

            if (currentNode.WorkflowId == memoryUnitName)
            {
                return currentNode;
            }

            if (currentNode.Children.Count == 0)
            {
                return null;
            }

            foreach (WorkflowMemoryTreeNode childNode in currentNode.Children)
            {
                WorkflowMemoryTreeNode node = GetWfMemoryNode(childNode, memoryUnitName);
                if (node != null)
                {
                    return node;
                }
            }

            return null;
        }
    }
}
