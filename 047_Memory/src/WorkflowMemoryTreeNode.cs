/*
 * Holds one workflow's data as nested string-keyed dictionaries inside a tree node, together with
 * the id and name mapping that the static parser matches path segments against. Dotted keys are
 * lowercased and split, and every segment except the last selects a nested dictionary. Writes
 * create missing levels, while reads stop early at the first non-dictionary value. The node's
 * Parent and Children come from the generic base tree type.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Collections.Specialized;

namespace Memory
{
    [Serializable]
    public class WorkflowMemoryTreeNode : GenericTreeDataStructure.GenericTreeNode<WorkflowMemoryTreeNode>
    {
        /// <summary>
        /// Leaves WorkflowData and NameMapper null; the parser indexes NameMapper during lookups,
        /// so a node built this way needs a mapper set before it is searched.
        /// </summary>
        public WorkflowMemoryTreeNode() : base()
        {
        }

        public WorkflowMemoryTreeNode(string id) : base()
        {
            WorkflowId = id;
            WorkflowData = new Dictionary<string, object>();
            NameMapper = new NameValueCollection();
        }

        /// <summary>
        /// Keeps the given dictionary and mapper objects themselves, so changes made through this
        /// node are visible to anything else holding them.
        /// </summary>
        public WorkflowMemoryTreeNode(string id, Dictionary<string, object> data, NameValueCollection mapper) : base()
        {
            WorkflowId = id;
            WorkflowData = data;
            NameMapper = mapper;
        }

        /// <summary>
        /// When set, a read that finds nothing on this node is retried by the parser on its
        /// parallel siblings.
        /// </summary>
        public bool IsParallel
        {
            get;
            set;
        }

        public NameValueCollection NameMapper
        {
            get;
            set;
        }

        public string WorkflowId
        {
            get;
            set;
        }

        public Dictionary<string, object> WorkflowData
        {
            get;
            set;
        }

        public object GetWorkflowMemoryTreeNodeData(string key)
        {
            // Lowercasing means entries put directly into WorkflowData under upper-case keys are
            // never found by this method.
            key = key.ToLower();

            return GetWorkflowMemoryTreeNodeData(WorkflowData, key);
        }
        private object GetWorkflowMemoryTreeNodeData(Dictionary<string, object> workflowData, string key)
        {
            string[] keys = key.Split('.');
            // A key with no dot is a plain lookup that gives null when the key is absent.
            if (keys.Length == 1)
            {
                object value = null;
                workflowData.TryGetValue(key, out value);
                return value;
            }

            key = key.Substring(key.IndexOf('.') + 1);

            object result;
            bool isFound = workflowData.TryGetValue(keys[0], out result);
            // If the first segment holds a non-dictionary value, that value is returned and the
            // rest of the key is ignored; e.g. {"var1": 5} with "var1.value" returns 5.
            if (result is Dictionary<string, object>)
            {
                if (isFound)
                {
                    return GetWorkflowMemoryTreeNodeData((result as Dictionary<string, object>), key);
                }
            }
            return result;
        }

        public void SetWorkflowMemoryTreeNodeData(string key, object value)
        {
            key = key.ToLower();

            SetWorkflowMemoryTreeNodeData(WorkflowData, "", key, value);
        }

        private void SetWorkflowMemoryTreeNodeData(Dictionary<string, object> data, string parentKey, string key, object value)
        {
            string[] keys = key.Split('.');
            if (keys.Length == 1)
            {
                data[key] = value;
                if (!key.Equals("value"))
                {
                    // Storing a DataTable under any key other than value also copies its first
                    // cell into the sibling "value" entry, so reads of the default ".value" path
                    // see a scalar; an empty table adds nothing extra.
                    if (value is DataTable && value is DataTable && (value as DataTable).Rows.Count > 0)
                    {
                        data["value"] = (value as DataTable).Rows[0][0];
                    }
                }
            }
            else
            {
                parentKey = key.Substring(0, key.IndexOf('.'));
                key = key.Substring(key.IndexOf('.') + 1);

                object dictionaryValue;
                bool isFound = data.TryGetValue(keys[0], out dictionaryValue);
                // Existing nested dictionaries are reused, while a missing entry or a
                // non-dictionary value under this segment is replaced by a new dictionary; e.g.
                // setting "var1.value" when var1 holds 5 turns var1 into {"value": ...}.
                if (dictionaryValue is Dictionary<string, object>)
                {
                    if (isFound)
                    {
                        SetWorkflowMemoryTreeNodeData(dictionaryValue as Dictionary<string, object>, parentKey, key, value);
                        return;
                    }
                }

                Dictionary<string, object> newDictionary = new Dictionary<string, object>();
                data[parentKey] = newDictionary;
                SetWorkflowMemoryTreeNodeData(newDictionary, parentKey, key, value);
            }
        }
    }
}
