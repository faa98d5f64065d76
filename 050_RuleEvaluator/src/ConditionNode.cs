namespace RuleEvaluator
{
    using GraphCycleDetector;

    /// <summary>
    /// This call represents a TarjanNode in the terms of Tarjan's Strongly Connected Components algorithm 
    /// </summary>
    public class ConditionNode : TarjanNode
    {
        /// <summary>
        /// Only the condition id is stored here. Graph links come from the TarjanNode base.
        /// </summary>
        int m_cond_id;
        public ConditionNode() { }
        public ConditionNode(int condId)
        {
            this.m_cond_id = condId;
        }
    }
} 
